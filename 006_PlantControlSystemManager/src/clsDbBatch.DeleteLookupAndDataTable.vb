' Deletes rows from the SQL Server table Batch, filters rows already loaded in memory, and builds
' the SqlParameter objects both of these use; it also declares clsDtBatch, the typed DataTable
' that holds Batch rows. The Param and LikeParam functions give each parameter a name that, minus
' its leading '@', is the column name. The Delete overloads turn a list of these parameters into
' an AND-joined WHERE clause that runs on the server. The two Lookup functions render the same
' list as literal values in a DataTable.Select filter over a clsDtBatch. Each Delete and Lookup
' routine rethrows a thread abort unchanged and wraps any other failure in an ApplicationException
' that names the routine.
#Region " clsDbBatch "

Partial Friend NotInheritable Class clsDbBatch

    ' ******************************************************************************************************************************
    ' Delete: table "Batch"
    ' ******************************************************************************************************************************
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' This Try covers the name check as well as the delete. A missing '@' is therefore caught
        ' by the general Catch and wrapped a second time, so the caller sees "clsDbBatch.Delete:
        ' Error deleting data from table "Batch": Parameter name missing leading '@'. Parameter:
        ' ...".
        Try

            ' Initialise variables
            Dim aspConditions As New Generic.List(Of String)
            Dim aspParam As System.Data.SqlClient.SqlParameter

            ' Build the SQL
            Dim strSql As String = "DELETE FROM [Batch]"

            ' Open SQL database connection
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' This overload opens its own connection from
                ' modGlobals.Connection.PcsConnectionString, and the Using disposes it even when
                ' the delete throws. The delete therefore always commits on its own and can't join
                ' a caller's transaction.
                scConnection.Open()

                ' Build the SQL WHERE clause and parameters
                For Each aspParam In aspParams
                    ' The column named in the WHERE clause comes from the parameter name, so every
                    ' name has to carry the '@' prefix that SQL Server expects for a variable.
                    If Not aspParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    Else
                        ' Trim removes '@' from both ends, and the rest becomes the bracketed
                        ' column name. The parameter name must therefore equal the column name:
                        ' "@fldBatchNo" gives "[fldBatchNo] = @fldBatchNo".
                        aspConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                    End If
                Next

                ' The conditions are joined with AND, so a row is deleted only when every field
                ' matches. With no parameters there is no WHERE clause, and every row of [Batch]
                ' is removed. For example, ParamfldBatchNo(7) and ParamfldSpecieCode(3) give
                ' "DELETE FROM [Batch] WHERE [fldBatchNo] = @fldBatchNo AND [fldSpecieCode] =
                ' @fldSpecieCode".
                If aspConditions.Count > 0 Then strSql &= " WHERE " & Join(aspConditions.ToArray(), " AND ")

                ' Execute the SQL
                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                    ' The timeout is in seconds. A timeout raises a SqlException, which reaches
                    ' the caller wrapped by the Catch below.
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command, so the
                    ' SqlDbType each Param function set is the type the server receives. A
                    ' SqlParameter can be in only one command's collection at a time, so call the
                    ' Param functions again to get fresh objects for the next call.
                    scCommand.Parameters.AddRange(aspParams)
                    ' The count of rows affected is discarded. Deleting zero rows is not an error.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch err As System.Threading.ThreadAbortException

            ' Pass thread abort exceptions on unchanged
            Throw
        Catch exp As Exception

            ' Oops
            Throw New ApplicationException("clsDbBatch.Delete: Error deleting data from table ""Batch"": " & exp.Message, exp)

        End Try
    End Sub

    ' ******************************************************************************************************************************
    ' Delete Record: table "Batch"
    '
    ' fldBatchID - Primary Key
    ' ******************************************************************************************************************************
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                             ByVal lngfldBatchID As System.Int64)

        ' The caller owns this connection. It must already be open, and it is left open
        ' afterwards.
        Try

            ' Build the SQL
            Dim strSql As String = "DELETE FROM [Batch] WHERE [fldBatchID] = @fldBatchID"
            ' No transaction is given to this command. If the connection has a pending local
            ' transaction, ExecuteNonQuery throws, so use the overload that takes stTransaction in
            ' that case.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                ' The AddWithValue call below infers BigInt from the Int64 argument, which is the
                ' same type ParamfldBatchID sets explicitly.
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)

                ' Only the row whose fldBatchID equals the argument is removed. If no row has that
                ' value, nothing changes and no error is raised.
                scCommand.ExecuteNonQuery()

            End Using

        Catch err As System.Threading.ThreadAbortException

            ' Pass thread abort exceptions on unchanged
            Throw
        Catch exp As Exception

            ' Oops
            Throw New ApplicationException("clsDbBatch.Delete: Error deleting data from table ""Batch"": " & exp.Message, exp)

        End Try
    End Sub

    ' ******************************************************************************************************************************
    ' Delete: table "Batch"
    ' ******************************************************************************************************************************
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                             ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        ' The WHERE clause is built the same way as in the first overload, but the command runs on
        ' the caller's connection, which must be open and stays open.
        Try

            ' Initialise variables
            Dim aspConditions As New Generic.List(Of String)
            Dim aspParam As System.Data.SqlClient.SqlParameter

            ' Build the SQL
            Dim strSql As String = "DELETE FROM [Batch]"

            ' Build the SQL WHERE clause and parameters
            For Each aspParam In aspParams
                ' This check runs before any SQL is sent, so one bad name stops the whole delete.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' For example, "@fldBatchActive" becomes "[fldBatchActive] = @fldBatchActive".
                    ' Two parameters with the same name would give the same condition twice.
                    aspConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' An empty parameter list leaves out the WHERE clause, so the whole table is cleared
            ' on the caller's connection.
            If aspConditions.Count > 0 Then strSql &= " WHERE " & Join(aspConditions.ToArray(), " AND ")

            ' Execute the SQL
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Zero rows affected passes silently here as well.
                scCommand.ExecuteNonQuery()

            End Using

        Catch err As System.Threading.ThreadAbortException

            ' Pass thread abort exceptions on unchanged
            Throw
        Catch exp As Exception

            ' Oops
            Throw New ApplicationException("clsDbBatch.Delete: Error deleting data from table ""Batch"": " & exp.Message, exp)

        End Try
    End Sub

    ' ******************************************************************************************************************************
    ' Delete Record: table "Batch"
    '
    ' fldBatchID - Primary Key
    ' ******************************************************************************************************************************
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                ByVal lngfldBatchID As System.Int64)

        ' This form takes both the connection and its transaction, so the delete of a single ID
        ' can be part of a larger unit of work.
        Try

            ' Build the SQL
            Dim strSql As String = "DELETE FROM [Batch] WHERE [fldBatchID] = @fldBatchID"
            ' Passing stTransaction enlists the command in it. The transaction must belong to
            ' scConnection, and the delete is undone if the caller rolls back.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)

                ' Nothing is committed here. Committing or rolling back is left to the owner of
                ' stTransaction.
                scCommand.ExecuteNonQuery()

            End Using

        Catch err As System.Threading.ThreadAbortException

            ' Pass thread abort exceptions on unchanged
            Throw
        Catch exp As Exception

            ' Oops
            Throw New ApplicationException("clsDbBatch.Delete: Error deleting data from table ""Batch"": " & exp.Message, exp)

        End Try
    End Sub

    ' ******************************************************************************************************************************
    ' Delete: table "Batch"
    ' ******************************************************************************************************************************
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                             ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                             ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        ' This combines the parameter-built WHERE clause with the caller's transaction. The
        ' connection and transaction must both be open and must belong together.
        Try

            ' Initialise variables
            Dim aspConditions As New Generic.List(Of String)
            Dim aspParam As System.Data.SqlClient.SqlParameter

            ' Build the SQL
            Dim strSql As String = "DELETE FROM [Batch]"

            ' Build the SQL WHERE clause and parameters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    aspConditions.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' With no parameters this becomes "DELETE FROM [Batch]" inside the transaction, which
            ' removes every row unless the caller rolls back.
            If aspConditions.Count > 0 Then strSql &= " WHERE " & Join(aspConditions.ToArray(), " AND ")

            ' Execute the SQL
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' The parameters are added once the SQL text is final. Each @name in the text
                ' needs a parameter with that same name, and the loop above guarantees that.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()

            End Using

        Catch err As System.Threading.ThreadAbortException

            ' Pass thread abort exceptions on unchanged
            Throw
        Catch exp As Exception

            ' Oops
            Throw New ApplicationException("clsDbBatch.Delete: Error deleting data from table ""Batch"": " & exp.Message, exp)

        End Try
    End Sub

    ' ******************************************************************************************************************************
    ' LookupDataRowFromTable
    '
    '
    ' Returns: clsDrBatch: The requested data row, else <Nothing> if no match found.
    ' ******************************************************************************************************************************
    Friend Shared Function LookupDataRowFromTable( _
                            ByVal dtTable As clsDtBatch, _
                            ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrBatch

        ' Initialise variables
        Dim aspConditions As New Generic.List(Of String)

        ' No database is used here. The parameter values are written as literals into a DataColumn
        ' expression for dtTable.Select, not bound, so only rows already loaded into dtTable can
        ' be found.
        Try

            Dim aspParam As System.Data.SqlClient.SqlParameter

            ' Build the SQL WHERE clause and parameters
            For Each aspParam In aspParams
                ' The leading '@' is required because Substring(1) below drops exactly one
                ' character to get the column name.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' The order of the type tests matters. Strings are tested before IsNumeric so
                    ' that text such as "123" is compared as text. Booleans are tested before
                    ' IsNumeric because IsNumeric returns True for a Boolean.
                    If TypeOf aspParam.Value Is String Then
                        ' Single quotes are doubled so the literal stays closed: it's becomes
                        ' 'it''s'. The column name goes in unbracketed.
                        aspConditions.Add(aspParam.ParameterName.Substring(1) & " = " & "'" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                    ElseIf TypeOf aspParam.Value Is Boolean Then
                        ' String concatenation renders the value as True or False, which the
                        ' expression syntax reads as a Boolean, giving "fldBatchService = True".
                        aspConditions.Add(aspParam.ParameterName.Substring(1) & " = " & CBool(aspParam.Value))
                    ElseIf TypeOf aspParam.Value Is DateTime Then
                        ' Dates go between # signs, month first, with seven fractional-second
                        ' digits. Invariant culture keeps the machine's regional settings from
                        ' swapping day and month or changing the separators.
                        aspConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                    ElseIf IsNumeric(aspParam.Value) Then
                        ' Invariant culture keeps '.' as the decimal separator, so 12.5D gives
                        ' "fldBatchWeight = 12.5" even where the local separator is a comma. The
                        ' nullable Param functions, when they have a value, store the plain
                        ' number, so they also land here.
                        aspConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                    ElseIf TypeOf aspParam.Value Is System.Guid Then
                        ' A Guid is written in its default hyphenated form inside quotes.
                        aspConditions.Add(aspParam.ParameterName.Substring(1) & " = " & "'" & aspParam.Value.ToString() & "'")
                    Else
                        ' Any other type ends here. That includes DBNull.Value, which the nullable
                        ' Param functions store when they have no value. A Nothing value fails
                        ' earlier, on GetType. Either way the caller receives the wrapped
                        ' ApplicationException.
                        Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                    End If
                End If
            Next

            ' Joining an empty list gives an empty filter, and Select with an empty filter returns
            ' every row. Calling with no parameters therefore returns the table's first row.
            Dim adrRows() As clsDrBatch = dtTable.Select(String.Join(" AND ", aspConditions.ToArray()))

            ' Was a row found?
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                ' Nothing means no row matched, so callers must test for it before using the
                ' result.
                Return Nothing
            Else
                ' Only the first match is returned, in the order Select gives. Any further matches
                ' are ignored.
                Return adrRows(0)
            End If

        Catch err As System.Threading.ThreadAbortException

            ' Pass thread abort exceptions on unchanged
            Throw
        Catch exp As Exception

            ' Oops
            Throw New ApplicationException("clsDbBatch.LookupDataRowFromTable: Error filtering data in table ""Batch"": " & exp.Message, exp)

        End Try
    End Function

    ' ******************************************************************************************************************************
    ' LookupDataTableFromTable
    '
    '
    ' Returns: clsDtBatch: The requested data rows, else empty table if no matches found.
    ' ******************************************************************************************************************************
    Friend Shared Function LookupDataTableFromTable( _
                            ByVal dtTable As clsDtBatch, _
                            ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtBatch

        ' Initialise variables
        Dim aspConditions As New Generic.List(Of String)
        Dim aspParam As System.Data.SqlClient.SqlParameter
        Dim adrRows() As clsDrBatch
        Dim drRow As clsDrBatch
        Dim dtMatchedTable As clsDtBatch

        ' The filter rules are the same as in LookupDataRowFromTable, but every match is returned
        ' as a copy in a new clsDtBatch.
        Try

            ' Initialise variables
            dtMatchedTable = New clsDtBatch

            ' Build the SQL WHERE clause and parameters
            For Each aspParam In aspParams

                ' As in the other routines, a missing '@' throws, and the Catch below wraps that
                ' exception again.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    If TypeOf aspParam.Value Is String Then
                        ' For example, a value of it's gives "fldBatchDescription = 'it''s'".
                        ' LikeParam values keep their '%' and bracket characters here and are
                        ' compared as plain text.
                        aspConditions.Add(aspParam.ParameterName.Substring(1) & " = " & "'" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                    ElseIf TypeOf aspParam.Value Is Boolean Then
                        aspConditions.Add(aspParam.ParameterName.Substring(1) & " = " & CBool(aspParam.Value))
                    ElseIf TypeOf aspParam.Value Is DateTime Then
                        aspConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                    ElseIf IsNumeric(aspParam.Value) Then
                        ' Int16, Int32, Int64 and Decimal values from the Param functions all take
                        ' this branch.
                        aspConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                    ElseIf TypeOf aspParam.Value Is System.Guid Then
                        aspConditions.Add(aspParam.ParameterName.Substring(1) & " = " & "'" & aspParam.Value.ToString() & "'")
                    Else
                        Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                    End If
                End If
            Next

            ' With no parameters the filter is empty, so every row of dtTable is copied.
            adrRows = dtTable.Select(String.Join(" AND ", aspConditions.ToArray()))

            ' Copy the data to the matched table
            If Not adrRows Is Nothing Then
                For Each drRow In adrRows
                    ' ImportRow copies each row's values and row state into dtMatchedTable. The
                    ' result is separate from dtTable: editing it leaves the source rows
                    ' unchanged.
                    dtMatchedTable.ImportRow(drRow)
                Next
            End If

        Catch err As System.Threading.ThreadAbortException

            ' Pass thread abort exceptions on unchanged
            Throw
        Catch exp As Exception

            ' Oops
            Throw New ApplicationException("clsDbBatch.LookupDataTableFromTable: Error filtering data in table ""Batch"": " & exp.Message, exp)

        End Try

        ' If the filtering fails, the exception propagates and a partly filled table never reaches
        ' the caller. When nothing matches, the result is an empty clsDtBatch, never Nothing.
        Return dtMatchedTable

    End Function

    Friend Shared Function ParamfldBatchID(ByVal lngfldBatchID As System.Int64) As System.Data.SqlClient.SqlParameter
        ' The name doubles as the column name for Delete and the Lookups. SqlDbType is set
        ' explicitly, so the server type does not depend on inference from the value.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchID", .SqlDbType = System.Data.SqlDbType.BigInt, .Value = lngfldBatchID}
    End Function

    Friend Shared Function ParamfldBatchNo(ByVal lngfldBatchNo As System.Int64) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchNo", .SqlDbType = System.Data.SqlDbType.BigInt, .Value = lngfldBatchNo}
    End Function

    Friend Shared Function ParamfldBatchDate(ByVal dtfldBatchDate As System.DateTime) As System.Data.SqlClient.SqlParameter
        ' Held as a DateTime, this value takes the # date branch in the Lookups and is sent as
        ' DateTime to SQL Server.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchDate", .SqlDbType = System.Data.SqlDbType.DateTime, .Value = dtfldBatchDate}
    End Function

    Friend Shared Function ParamfldBatchDescription(ByVal strfldBatchDescription As System.String) As System.Data.SqlClient.SqlParameter
        ' No Size is set. SqlClient then works out the VarChar length from the value itself.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchDescription", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strfldBatchDescription}
    End Function
    Friend Shared Function LikeParamfldBatchDescription(ByVal strfldBatchDescription As System.String) As System.Data.SqlClient.SqlParameter
        ' The text is wrapped as %text% and each '%', '_' or '[' is escaped as [%], [_] or [[],
        ' so "10%" gives "%10[%]%". The wildcards act only in SQL that compares with LIKE. Delete
        ' and the Lookup functions use '=', where the pattern is matched as literal text. A
        ' Nothing argument throws on Replace.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchDescription", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldBatchDescription) & "%"}
    End Function

    Friend Shared Function ParamfldBatchComment(ByVal strfldBatchComment As System.String) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchComment", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strfldBatchComment}
    End Function
    Friend Shared Function LikeParamfldBatchComment(ByVal strfldBatchComment As System.String) As System.Data.SqlClient.SqlParameter
        ' This uses the same parameter name as ParamfldBatchComment, so Delete and the Lookups
        ' read it as a condition on the fldBatchComment column.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchComment", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldBatchComment) & "%"}
    End Function

    Friend Shared Function ParamfldBatchService(ByVal blnfldBatchService As System.Boolean) As System.Data.SqlClient.SqlParameter
        ' Held as a Boolean, this value takes the True/False branch in the Lookups and is sent as
        ' Bit to the server.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchService", .SqlDbType = System.Data.SqlDbType.Bit, .Value = blnfldBatchService}
    End Function

    Friend Shared Function ParamfldSpecieCode(ByVal shtfldSpecieCode As System.Int16) As System.Data.SqlClient.SqlParameter
        ' The Int16 is sent as SmallInt. In the Lookups it takes the numeric branch.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldSpecieCode", .SqlDbType = System.Data.SqlDbType.SmallInt, .Value = shtfldSpecieCode}
    End Function

    Friend Shared Function ParamfldBatchCount(ByVal intfldBatchCount As System.Int32) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchCount", .SqlDbType = System.Data.SqlDbType.Int, .Value = intfldBatchCount}
    End Function

    Friend Shared Function ParamfldBatchWeight(ByVal decfldBatchWeight As System.Decimal) As System.Data.SqlClient.SqlParameter
        ' The Decimal is sent as Money, whereas ParamfldBatchFreight sends its Decimal as Decimal.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchWeight", .SqlDbType = System.Data.SqlDbType.Money, .Value = decfldBatchWeight}
    End Function

    Friend Shared Function ParamfldBatchProcessed(ByVal blnfldBatchProcessed As System.Boolean) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchProcessed", .SqlDbType = System.Data.SqlDbType.Bit, .Value = blnfldBatchProcessed}
    End Function

    Friend Shared Function ParamfldBatchFreight(ByVal decfldBatchFreight As System.Decimal) As System.Data.SqlClient.SqlParameter
        ' No Precision or Scale is set on this parameter.
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchFreight", .SqlDbType = System.Data.SqlDbType.Decimal, .Value = decfldBatchFreight}
    End Function

    Friend Shared Function ParamfldBatchLocationID(ByVal lngfldBatchLocationID As System.Nullable(Of System.Int64)) As System.Data.SqlClient.SqlParameter
        Dim spReturn As New System.Data.SqlClient.SqlParameter
        spReturn.ParameterName = "@fldBatchLocationID"
        spReturn.SqlDbType = System.Data.SqlDbType.BigInt
        ' A Nullable with no value becomes DBNull.Value, which is how SqlClient sends SQL NULL. A
        ' Nothing Value would count as a parameter that was not supplied.
        If Not lngfldBatchLocationID.HasValue Then
            spReturn.Value = System.DBNull.Value
        Else
            ' Boxing a Nullable that has a value stores a plain Long. A Lookup then takes the
            ' numeric branch instead of rejecting the type.
            spReturn.Value = lngfldBatchLocationID
        End If
        Return spReturn
    End Function

    Friend Shared Function ParamfldBatchColour(ByVal intfldBatchColour As System.Nullable(Of System.Int32)) As System.Data.SqlClient.SqlParameter
        Dim spReturn As New System.Data.SqlClient.SqlParameter
        spReturn.ParameterName = "@fldBatchColour"
        spReturn.SqlDbType = System.Data.SqlDbType.Int
        ' This follows the same rule as ParamfldBatchLocationID: no value becomes DBNull.Value,
        ' and the Lookups reject DBNull.
        If Not intfldBatchColour.HasValue Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = intfldBatchColour
        End If
        Return spReturn
    End Function

    Friend Shared Function ParamfldBatchActive(ByVal blnfldBatchActive As System.Nullable(Of System.Boolean)) As System.Data.SqlClient.SqlParameter
        Dim spReturn As New System.Data.SqlClient.SqlParameter
        spReturn.ParameterName = "@fldBatchActive"
        spReturn.SqlDbType = System.Data.SqlDbType.Bit
        ' A Nullable Boolean with a value is stored as a plain Boolean, so the Lookups render it
        ' as True or False.
        If Not blnfldBatchActive.HasValue Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = blnfldBatchActive
        End If
        Return spReturn
    End Function

    Friend Shared Function ParamfldBatchOperator(ByVal strfldBatchOperator As System.String) As System.Data.SqlClient.SqlParameter
        Dim spReturn As New System.Data.SqlClient.SqlParameter
        spReturn.ParameterName = "@fldBatchOperator"
        spReturn.SqlDbType = System.Data.SqlDbType.VarChar
        ' Here a Nothing string maps to DBNull.Value, so the server receives NULL instead of a
        ' missing parameter.
        If strfldBatchOperator Is Nothing Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = strfldBatchOperator
        End If
        Return spReturn
    End Function
    Friend Shared Function LikeParamfldBatchOperator(ByVal strfldBatchOperator As System.String) As System.Data.SqlClient.SqlParameter
        Return New System.Data.SqlClient.SqlParameter With {.ParameterName = "@fldBatchOperator", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldBatchOperator) & "%"}
    End Function

    Friend Shared Function ParamfldBatchOverheads(ByVal decfldBatchOverheads As System.Nullable(Of System.Decimal)) As System.Data.SqlClient.SqlParameter
        Dim spReturn As New System.Data.SqlClient.SqlParameter
        spReturn.ParameterName = "@fldBatchOverheads"
        spReturn.SqlDbType = System.Data.SqlDbType.Decimal
        ' Same pattern as the other nullable parameters: no value becomes DBNull.Value, and any
        ' other value is stored as a plain Decimal.
        If Not decfldBatchOverheads.HasValue Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = decfldBatchOverheads
        End If
        Return spReturn
    End Function

#Region " TypedTableBase "

    ''' <summary>
    ''' Represents a strongly typed in-memory cache of data.
    ''' </summary>
    Partial Friend Class clsDtBatch
        Inherits System.Data.TypedTableBase(Of clsDrBatch)

        ''' <summary>
        ''' Each field holds one DataColumn of the Batch table, exposed read-only by the matching
        ''' ...Column property. A property returns Nothing until its field has been set.
        ''' </summary>
        Private m_dcfldBatchID As DataColumn
        Private m_dcfldBatchNo As DataColumn
        Private m_dcfldBatchDate As DataColumn
        Private m_dcfldBatchDescription As DataColumn
        Private m_dcfldBatchComment As DataColumn
        Private m_dcfldBatchService As DataColumn
        Private m_dcfldSpecieCode As DataColumn
        Private m_dcfldBatchCount As DataColumn
        Private m_dcfldBatchWeight As DataColumn
        Private m_dcfldBatchProcessed As DataColumn
        Private m_dcfldBatchFreight As DataColumn
        Private m_dcfldBatchLocationID As DataColumn
        Private m_dcfldBatchColour As DataColumn
        Private m_dcfldBatchActive As DataColumn
        Private m_dcfldBatchOperator As DataColumn
        Private m_dcfldBatchOverheads As DataColumn

        ' ***************************************************************************
        ' Public constructor
        ' ***************************************************************************
        Public Sub New()
            MyBase.New()
            ' TableName is set before InitClass runs, so the table is named "Batch" from the
            ' start.
            TableName = "Batch"

            ' BeginInit and EndInit bracket InitClass so the DataTable defers its initialisation
            ' work until the column setup is complete.
            BeginInit()
            InitClass()
            EndInit()
        End Sub

        ' ***************************************************************************
        ' Internal constructor
        ' ***************************************************************************
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            ' This constructor copies the settings of an existing table but calls neither
            ' InitClass nor InitVars.
            TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only where they differ from the
            ' owning DataSet, so a value inherited from the DataSet stays inherited. The source
            ' table must belong to a DataSet, or these lines throw.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then [Namespace] = table.Namespace
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub

        ' ***************************************************************************
        ' Serialization constructor
        ' ***************************************************************************
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' The base constructor rebuilds the table from the serialized data first, and InitVars
            ' then runs on that result.
            InitVars()
        End Sub

        ' ***************************************************************************
        ' Public properties
        ' ***************************************************************************
        Public ReadOnly Property fldBatchIDColumn() As DataColumn
            Get
                Return m_dcfldBatchID
            End Get
        End Property
        Public ReadOnly Property fldBatchNoColumn() As DataColumn
            Get
                Return m_dcfldBatchNo
            End Get
        End Property
        Public ReadOnly Property fldBatchDateColumn() As DataColumn
            Get
                Return m_dcfldBatchDate
            End Get
        End Property
        Public ReadOnly Property fldBatchDescriptionColumn() As DataColumn
            Get
                Return m_dcfldBatchDescription
            End Get
        End Property
        Public ReadOnly Property fldBatchCommentColumn() As DataColumn
            Get
                Return m_dcfldBatchComment
            End Get
        End Property
        Public ReadOnly Property fldBatchServiceColumn() As DataColumn
            Get
                Return m_dcfldBatchService
            End Get
        End Property
        Public ReadOnly Property fldSpecieCodeColumn() As DataColumn
            Get
                Return m_dcfldSpecieCode
            End Get
        End Property
        Public ReadOnly Property fldBatchCountColumn() As DataColumn
            Get
                Return m_dcfldBatchCount
            End Get
        End Property
        Public ReadOnly Property fldBatchWeightColumn() As DataColumn
            Get
                Return m_dcfldBatchWeight
            End Get
        End Property
        Public ReadOnly Property fldBatchProcessedColumn() As DataColumn
            Get
                Return m_dcfldBatchProcessed
            End Get
        End Property
        Public ReadOnly Property fldBatchFreightColumn() As DataColumn
            Get
                Return m_dcfldBatchFreight
            End Get
        End Property
        Public ReadOnly Property fldBatchLocationIDColumn() As DataColumn
            Get
                Return m_dcfldBatchLocationID
            End Get
        End Property
        Public ReadOnly Property fldBatchColourColumn() As DataColumn
            Get
                Return m_dcfldBatchColour
            End Get
        End Property
        Public ReadOnly Property fldBatchActiveColumn() As DataColumn
            Get
                Return m_dcfldBatchActive
            End Get
        End Property
        Public ReadOnly Property fldBatchOperatorColumn() As DataColumn
            Get
                Return m_dcfldBatchOperator
            End Get
        End Property
        Public ReadOnly Property fldBatchOverheadsColumn() As DataColumn
            Get
                Return m_dcfldBatchOverheads
            End Get
        End Property

        ''' <summary>
        ''' This returns the number of rows currently in Rows, including rows marked as deleted but
        ''' not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ' ***************************************************************************
        ' Default indexer
        ' ***************************************************************************
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrBatch
            Get
                ' The cast requires the row at that index to be a clsDrBatch. An index outside 0
                ' to Count - 1 throws from Rows.
                Return CType(Rows(index), clsDrBatch)
            End Get
        End Property

        ' ***************************************************************************
        ' Events
        ' ***************************************************************************
        Public Event BatchRowChanging As BatchRowChangeEventHandler
        ''' <summary>
        ''' All four events share the BatchRowChangeEventHandler delegate type.
        ''' </summary>
        Public Event BatchRowChanged As BatchRowChangeEventHandler
        Public Event BatchRowDeleting As BatchRowChangeEventHandler
        Public Event BatchRowDeleted As BatchRowChangeEventHandler

    End Class

#End Region

End Class

#End Region
