' Builds and runs SQL against the Sex table, with columns fldSexCode, fldSexDescription and
' fldSexActive, and filters rows already loaded into a typed clsDtSex table. Callers build
' SqlParameters with the Param factories, and each parameter name, minus its leading '@', also
' serves as the column name. The Fill and Delete variants turn each parameter into a bracketed
' column predicate, join the predicates with AND and bind the same parameter objects to the
' command. The Lookup functions accept the same parameters but write their values into a
' DataTable.Select expression, so they filter in memory and never touch the database. Each Fill,
' Delete and Lookup method rethrows ThreadAbortException unchanged and wraps any other failure in
' an ApplicationException that names the method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSex

#Region "Table: Sex"

#Region "Public SubProcedures"

    ''' <summary>
    ''' Fills the Sex table in the supplied data set, populated based on the supplied parameters, using the supplied database connection and transaction.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to fill. The table will be referred to within the data set as "Sex".</param>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use for the fill.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use for the fill.</param>
    ''' <param name="aspParams">An array of zero or more SqlParameters, used to populate the data set.</param>
    ''' <remarks>The fill does not open or close the given connection.</remarks>
    Friend Shared Sub Fill( _
                ByVal dsDataSet As System.Data.DataSet, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim lstrSQL As String
            Dim lparamCur As SqlParameter
            Dim lalstrFilters As New List(Of String)

            ' This is the unfiltered select. A WHERE clause is appended only when parameters are
            ' supplied, so an empty aspParams array returns every row of Sex.
            lstrSQL = _
                        "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                        "FROM [Sex]"

            For Each lparamCur In aspParams
                ' A name without '@' is rejected before any SQL runs, because the name minus '@'
                ' becomes the column name in the predicate.
                If Not lparamCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & lparamCur.ParameterName)
                End If
                ' For example, a parameter named @fldSexCode yields [fldSexCode] = @fldSexCode.
                ' Trim("@"c) strips '@' from both ends of the name, not just the first character.
                lalstrFilters.Add("[" & lparamCur.ParameterName.Trim("@"c) & "] = " & lparamCur.ParameterName)
            Next
            If lalstrFilters.Count > 0 Then
                ' With two parameters this gives, for example, WHERE [fldSexCode] = @fldSexCode
                ' AND [fldSexActive] = @fldSexActive, so a row must match every predicate.
                lstrSQL &= " WHERE " & Join(lalstrFilters.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(lstrSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' These are the same parameter objects that produced the predicates, so each
                ' placeholder in the WHERE clause gets a bound value.
                sqlCmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(sqlCmd)
                    ' The result rows are added to the DataSet table named "Sex", and the adapter
                    ' creates that table if it does not already exist.
                    sda.Fill(dsDataSet, "Sex")
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            ' The abort is rethrown as is so that it is not hidden inside the ApplicationException
            ' wrapper below.
            Throw
        Catch e As Exception
            ' Every other failure is wrapped with the table name and the original message,
            ' including the missing-'@' check above. The inner exception keeps the original stack
            ' trace.
            Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Filters the same way as the ParamArray Fill, then sorts by the term that OrderByTerm returns
    ''' for strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort( _
                ByVal dsDataSet As System.Data.DataSet, _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim lstrSQL As String
            Dim lparamCur As SqlParameter
            Dim lalstrFilters As New List(Of String)

            lstrSQL = _
                        "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                        "FROM [Sex]"

            For Each lparamCur In aspParams
                If Not lparamCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & lparamCur.ParameterName)
                End If
                lalstrFilters.Add("[" & lparamCur.ParameterName.Trim("@"c) & "] = " & lparamCur.ParameterName)
            Next
            If lalstrFilters.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lalstrFilters.ToArray, " AND ")
            End If

            ' ORDER BY must follow the WHERE clause. The sort term becomes part of the statement
            ' text, because a column order cannot be supplied as a SqlParameter value.
            lstrSQL = lstrSQL & " ORDER BY " & OrderByTerm(strOrderBy)
            Using sqlCmd As New SqlCommand(lstrSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(sqlCmd)
                    sda.Fill(dsDataSet, "Sex")
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the ParamArray Fill, except that string-valued parameters are compared with LIKE,
    ''' so the '%'-wrapped values from the LikeParam factories match anywhere in the column.
    ''' </summary>
    Friend Shared Sub FillLike( _
                ByVal dsDataSet As System.Data.DataSet, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim lstrSQL As String
            Dim lparamCur As SqlParameter
            Dim lalstrFilters As New List(Of String)

            lstrSQL = _
                        "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                        "FROM [Sex]"

            For Each lparamCur In aspParams
                If Not lparamCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & lparamCur.ParameterName)
                End If
                ' The choice rests on the runtime type of Value, not on SqlDbType. For example,
                ' ParamfldSexActive(True) holds a Boolean and gives [fldSexActive] =
                ' @fldSexActive. A plain ParamfldSexCode value is still a String and gets LIKE, so
                ' it is matched as a pattern. A parameter whose Value is Nothing is not a String
                ' and falls to '='.
                If TypeOf lparamCur.Value Is String Then
                    lalstrFilters.Add("[" & lparamCur.ParameterName.Trim("@"c) & "] LIKE " & lparamCur.ParameterName)
                Else
                    lalstrFilters.Add("[" & lparamCur.ParameterName.Trim("@"c) & "] = " & lparamCur.ParameterName)
                End If
            Next
            If lalstrFilters.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lalstrFilters.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(lstrSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(sqlCmd)
                    sda.Fill(dsDataSet, "Sex")
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the LIKE-or-equals predicate choice of FillLike with the ORDER BY that FillSort
    ''' appends.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
                ByVal dsDataSet As System.Data.DataSet, _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim lstrSQL As String
            Dim lparamCur As SqlParameter
            Dim lalstrFilters As New List(Of String)

            lstrSQL = _
                        "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                        "FROM [Sex]"

            For Each lparamCur In aspParams
                If Not lparamCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & lparamCur.ParameterName)
                End If
                If TypeOf lparamCur.Value Is String Then
                    lalstrFilters.Add("[" & lparamCur.ParameterName.Trim("@"c) & "] LIKE " & lparamCur.ParameterName)
                Else
                    lalstrFilters.Add("[" & lparamCur.ParameterName.Trim("@"c) & "] = " & lparamCur.ParameterName)
                End If
            Next
            If lalstrFilters.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lalstrFilters.ToArray, " AND ")
            End If

            ' The sort term is appended after the LIKE/equals WHERE clause, just as in FillSort.
            lstrSQL = lstrSQL & " ORDER BY " & OrderByTerm(strOrderBy)
            Using sqlCmd As New SqlCommand(lstrSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)
                Using sda As New SqlDataAdapter(sqlCmd)
                    sda.Fill(dsDataSet, "Sex")
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & e.Message, e)
        End Try
    End Sub


    ''' <summary>
    ''' Fills the Sex table in the supplied data set, populated based on the supplied parameters, using the supplied database connection and transaction.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to fill. The table will be referred to within the data set as "Sex".</param>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use for the fill.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use for the fill.</param>
    ''' <param name="strfldSexCode">Key of the record to fill.</param>
    ''' <remarks>The fill does not open or close the given connection.</remarks>
    Friend Shared Sub Fill( _
                ByVal dsDataSet As System.Data.DataSet, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldSexCode As String)
        Try

            Dim lstrSQL As String

            ' This key overload is picked whenever the fourth argument is a String, because a
            ' String cannot bind to the SqlParameter ParamArray.
            lstrSQL = _
                        "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                        "FROM [Sex] WHERE [fldSexCode] = @fldSexCode"

            Using sqlCmd As New SqlCommand(lstrSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET String, which gives NVarChar,
                ' whereas ParamfldSexCode declares VarChar. If the key is Nothing, the parameter
                ' has no value and the command fails, which surfaces as the ApplicationException
                ' below.
                sqlCmd.Parameters.AddWithValue("@fldSexCode", strfldSexCode)
                Using sda As New SqlDataAdapter(sqlCmd)
                    sda.Fill(dsDataSet, "Sex")
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the specified record from the Sex table.
    ''' </summary>
    ''' <param name="strfldSexCode">Key of the record to delete.</param>
    Friend Shared Sub Delete(ByVal strfldSexCode As String)

        Try

            Dim lstrSQL As String

            ' This overload deletes on its own connection, opened from
            ' Connection.PcsConnectionString and disposed when the Using block ends, so it never
            ' joins a caller's transaction.
            lstrSQL = _
                "DELETE FROM [Sex]" & _
                " WHERE [fldSexCode] = @fldSexCode"

            Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(lstrSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@fldSexCode", strfldSexCode)
                    ' The affected-row count is discarded, so deleting a key that does not exist
                    ' completes without error.
                    cmd.ExecuteNonQuery()
                End Using
                cn.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbSex.Delete: Error deleting data from table ""Sex"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the same equality predicates as Fill, but with no parameters the WHERE clause is
    ''' omitted and the statement deletes every row in Sex.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim lstrSQL As String
            Dim lparamCur As SqlParameter
            Dim lalstrFilters As New List(Of String)

            lstrSQL = _
                "DELETE FROM [Sex]"

            Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                ' The '@' check runs after the connection has opened, so a bad name still opens a
                ' connection, and the Using block disposes it as the exception leaves.
                For Each lparamCur In aspParams
                    If Not lparamCur.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & lparamCur.ParameterName)
                    End If
                    lalstrFilters.Add("[" & lparamCur.ParameterName.Trim("@"c) & "] = " & lparamCur.ParameterName)
                Next
                If lalstrFilters.Count > 0 Then
                    lstrSQL &= " WHERE " & Join(lalstrFilters.ToArray, " AND ")
                End If

                Using cmd As New SqlCommand(lstrSQL, cn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    ' This runs on the private connection opened above, so the deletion is not
                    ' part of any caller's transaction.
                    cmd.ExecuteNonQuery()
                End Using
                cn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbSex.Delete: Error deleting data from table ""Sex"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' This overload uses the caller's connection, which must already be open because it is neither
    ''' opened nor closed here. No transaction is attached, so SqlClient refuses to execute if the
    ''' connection has a pending local transaction.
    ''' </summary>
    Friend Shared Sub Delete( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal strfldSexCode As String)

        Try

            Dim lstrSQL As String

            lstrSQL = _
                "DELETE FROM [Sex]" & _
                " WHERE [fldSexCode] = @fldSexCode"

                Using cmd As New SqlCommand(lstrSQL, scConnection)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@fldSexCode", strfldSexCode)
                    cmd.ExecuteNonQuery()
                End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbSex.Delete: Error deleting data from table ""Sex"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Filters like the ParamArray Delete on the caller's open connection, again without a
    ''' transaction. An empty aspParams array deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim lstrSQL As String
            Dim lparamCur As SqlParameter
            Dim lalstrFilters As New List(Of String)

            lstrSQL = _
                "DELETE FROM [Sex]"

            For Each lparamCur In aspParams
                If Not lparamCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & lparamCur.ParameterName)
                End If
                lalstrFilters.Add("[" & lparamCur.ParameterName.Trim("@"c) & "] = " & lparamCur.ParameterName)
            Next
            If lalstrFilters.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lalstrFilters.ToArray, " AND ")
            End If

                ' The command is created without a transaction, so the connection must not be
                ' inside one.
                Using cmd As New SqlCommand(lstrSQL, scConnection)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    cmd.ExecuteNonQuery()
                End Using


        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbSex.Delete: Error deleting data from table ""Sex"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' The delete belongs to stTransaction, so it commits or rolls back with it. The transaction
    ''' must belong to scConnection or SqlClient rejects the command.
    ''' </summary>
    Friend Shared Sub Delete( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal strfldSexCode As String)

        Try

            Dim lstrSQL As String

            lstrSQL = _
                "DELETE FROM [Sex]" & _
                " WHERE [fldSexCode] = @fldSexCode"

                Using cmd As New SqlCommand(lstrSQL, scConnection, stTransaction)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@fldSexCode", strfldSexCode)
                    cmd.ExecuteNonQuery()
                End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbSex.Delete: Error deleting data from table ""Sex"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' This is the transactional form of the ParamArray Delete. With no parameters it removes all
    ''' rows inside stTransaction, and a rollback can still undo that.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim lstrSQL As String
            Dim lparamCur As SqlParameter
            Dim lalstrFilters As New List(Of String)

            lstrSQL = _
                "DELETE FROM [Sex]"

            For Each lparamCur In aspParams
                If Not lparamCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & lparamCur.ParameterName)
                End If
                lalstrFilters.Add("[" & lparamCur.ParameterName.Trim("@"c) & "] = " & lparamCur.ParameterName)
            Next
            If lalstrFilters.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lalstrFilters.ToArray, " AND ")
            End If

                Using cmd As New SqlCommand(lstrSQL, scConnection, stTransaction)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    cmd.ExecuteNonQuery()
                End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbSex.Delete: Error deleting data from table ""Sex"": " & e.Message, e)
        End Try

    End Sub

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Searches rows already held in dtTable and never queries the database. It returns the first
    ''' row matching all parameters, or Nothing when none match.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtSex, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDrSex

        Dim lalstrFilters As New List(Of String)

        Try

            Dim lparamCur As SqlParameter

            For Each lparamCur In aspParams
                If Not lparamCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparamCur.ParameterName)
                End If
                ' DataTable.Select cannot take SqlParameters, so each value is written into the
                ' expression as a literal. The runtime type of Value picks the literal form, and
                ' column names appear without brackets.
                If TypeOf lparamCur.Value Is String Then
                    ' Substring(1) drops only the '@'. Single quotes are doubled, so the value a'b
                    ' is written as fldSexCode = 'a''b'.
                    lalstrFilters.Add(lparamCur.ParameterName.Substring(1) & " = '" & CType(lparamCur.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf lparamCur.Value Is Boolean Then
                    ' Concatenating a Boolean writes True or False, which the Select expression
                    ' syntax reads as a boolean literal.
                    lalstrFilters.Add(lparamCur.ParameterName.Substring(1) & " = " & CType(lparamCur.Value, Boolean))
                ElseIf TypeOf lparamCur.Value Is DateTime Then
                    ' Dates are written between # delimiters in a fixed month-first invariant
                    ' format with seven fractional-second digits, so the result does not depend on
                    ' the current culture.
                    lalstrFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        lparamCur.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", lparamCur.Value))
                ElseIf IsNumeric(lparamCur.Value) Then
                    ' Numeric strings never reach this branch because the String test comes first.
                    ' Invariant formatting keeps '.' as the decimal separator, so 2.5 is written
                    ' as 2.5 in any culture.
                    lalstrFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        lparamCur.ParameterName.Substring(1) & " = {0}", lparamCur.Value))
                ElseIf TypeOf lparamCur.Value Is Guid Then
                    ' A Guid is compared through its quoted string form.
                    lalstrFilters.Add(lparamCur.ParameterName.Substring(1) & " = '" & lparamCur.Value.ToString & "'")
                Else
                    ' Any other value type, DBNull included, is rejected with a message naming the
                    ' type and field, and that message is then wrapped by the outer catch.
                    Throw New ApplicationException("Cannot select by data type '" & _
                        lparamCur.Value.GetType.ToString & _
                        "' on field [" & lparamCur.ParameterName.Substring(1) & "]")
                End If
            Next

            ' When no parameters are given, the joined filter is an empty string, and Select then
            ' returns all rows, so the table's first row comes back.
            Dim lardrTemp As clsDrSex() = dtTable.Select(String.Join(" AND ", lalstrFilters.ToArray))
            If lardrTemp Is Nothing OrElse lardrTemp.Length = 0 Then
                ' No match is reported by returning Nothing, not by throwing an exception.
                Return Nothing
            End If
            ' Only the first row in Select's result order is returned, and any further matches are
            ' ignored.
            Return lardrTemp(0)

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbSex.LookupDataRowFromTable: Error filtering data in table ""Sex"": " & e.Message, e)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same filter building as LookupDataRowFromTable but returns every matching row as a
    ''' new clsDtSex.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtSex, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDtSex

        Dim lalstrFilters As New List(Of String)

        Try

            Dim lparamCur As SqlParameter

            For Each lparamCur In aspParams
                If Not lparamCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparamCur.ParameterName)
                End If
                If TypeOf lparamCur.Value Is String Then
                    lalstrFilters.Add(lparamCur.ParameterName.Substring(1) & " = '" & CType(lparamCur.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf lparamCur.Value Is Boolean Then
                    lalstrFilters.Add(lparamCur.ParameterName.Substring(1) & " = " & CType(lparamCur.Value, Boolean))
                ElseIf TypeOf lparamCur.Value Is DateTime Then
                    lalstrFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        lparamCur.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", lparamCur.Value))
                ElseIf IsNumeric(lparamCur.Value) Then
                    lalstrFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        lparamCur.ParameterName.Substring(1) & " = {0}", lparamCur.Value))
                ElseIf TypeOf lparamCur.Value Is Guid Then
                    lalstrFilters.Add(lparamCur.ParameterName.Substring(1) & " = '" & lparamCur.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & _
                        lparamCur.Value.GetType.ToString & _
                        "' on field [" & lparamCur.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim lardrTemp As clsDrSex() = dtTable.Select(String.Join(" AND ", lalstrFilters.ToArray))

            ' The new table is returned even when nothing matches, so callers receive an empty
            ' table rather than Nothing.
            Dim ldtNew As New clsDtSex
            If Not lardrTemp Is Nothing Then
                For Each drCur As clsDrSex In lardrTemp
                    ' ImportRow copies each row's values and row state into ldtNew, which leaves
                    ' dtTable and its rows unchanged.
                    ldtNew.ImportRow(drCur)
                Next
            End If
            Return ldtNew

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbSex.LookupDataTableFromTable: Error filtering data in table ""Sex"": " & e.Message, e)
        End Try

    End Function

#End Region

#End Region

#Region "Parameter Factories"

    Friend Shared Function ParamfldSexCode( _
                    ByVal strfldSexCode As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSexCode", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = strfldSexCode}
    End Function

    ''' <summary>
    ''' Wraps the text in '%' on both sides for a contains match under FillLike. The plain Fill
    ''' would instead compare with '=' and treat the '%' characters as literal text.
    ''' </summary>
    Friend Shared Function LikeParamfldSexCode( _
                    ByVal strfldSexCode As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSexCode", _
               .SqlDbType = SqlDbType.VarChar, _
                .Value = "%" & EscapeLikeWildcards(strfldSexCode) & "%"}
    End Function

    Friend Shared Function ParamfldSexDescription( _
                    ByVal strfldSexDescription As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSexDescription", _
                .SqlDbType = SqlDbType.VarChar, _
                .Value = strfldSexDescription}
    End Function

    ''' <summary>
    ''' Produces a contains pattern for fldSexDescription, meant for FillLike or FillLikeSort.
    ''' </summary>
    Friend Shared Function LikeParamfldSexDescription( _
                    ByVal strfldSexDescription As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSexDescription", _
               .SqlDbType = SqlDbType.VarChar, _
                .Value = "%" & EscapeLikeWildcards(strfldSexDescription) & "%"}
    End Function

    ''' <summary>
    ''' The value is sent as Bit. Because Value is a Boolean rather than a String, FillLike still
    ''' compares it with '=', and the Lookup functions write it as True or False.
    ''' </summary>
    Friend Shared Function ParamfldSexActive( _
                    ByVal blnfldSexActive As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldSexActive", _
                .SqlDbType = SqlDbType.Bit, _
                .Value = blnfldSexActive}
    End Function


#End Region

#Region "Public Types"

    Partial Friend Class clsDtSex
        Inherits TypedTableBase(Of clsDrSex)

        ''' <summary>
        ''' These fields hold the table's columns and are exposed through the read-only Column
        ''' properties below.
        ''' </summary>
        Private m_dcfldSexCode As DataColumn
        Private m_dcfldSexDescription As DataColumn
        Private m_dcfldSexActive As DataColumn

        ''' <summary>
        ''' BeginInit and EndInit bracket InitClass, so the table's setup is treated as a single
        ''' initialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Sex"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies case sensitivity, locale and namespace only where they differ from those of the
        ''' source table's DataSet, then copies prefix and capacity. table.DataSet must not be
        ''' Nothing, or the comparisons throw.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' This constructor runs when a serialized table is rebuilt. The base restores the
        ''' contents, and InitVars runs afterwards.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldSexCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldSexCode
            End Get
        End Property

        Public ReadOnly Property fldSexDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldSexDescription
            End Get
        End Property

        Public ReadOnly Property fldSexActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldSexActive
            End Get
        End Property

        ''' <summary>
        ''' Reads Rows.Count directly, so rows marked Deleted but not yet accepted are still
        ''' counted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at index to clsDrSex. An index outside 0 to Count - 1 throws from the Rows
        ''' collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrSex
            Get
                Return CType(Me.Rows(index), clsDrSex)
            End Get
        End Property

        Public Event SexRowChanging As SexRowChangeEventHandler

    End Class

#End Region

End Class
