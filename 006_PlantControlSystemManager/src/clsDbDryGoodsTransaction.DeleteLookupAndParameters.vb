' Deletes rows from the DryGoodsTransaction table in SQL Server, filters rows already loaded into
' a clsDtDryGoodsTransaction table in memory, and builds typed SqlParameter objects for the
' table's columns. The Param and LikeParam functions name each parameter '@' plus the column name.
' The Delete and Lookup methods depend on that naming: they strip the '@' to find the column to
' compare, so a parameter's name chooses the column and its value supplies the comparison. Delete
' either opens its own connection or runs on a connection the caller has opened, optionally inside
' the caller's transaction. Any failure in a Delete or Lookup method other than a thread abort is
' rethrown as an ApplicationException that names the method and keeps the original exception as
' InnerException.
Partial Friend NotInheritable Class clsDbDryGoodsTransaction

    ''' <summary>
    ''' Deletes data from table "DryGoodsTransaction" based on the SQL WHERE clause passed in.
    ''' </summary>
    ''' <param name="aspParams">Parameters passed to SQL statement.</param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Holds one equality condition per parameter, and these are joined with AND to form
            ' the WHERE clause.
            Dim lstrParts As New System.Collections.Generic.List(Of String)
            Dim lstrSQL As String
            lstrSQL = "DELETE FROM [DryGoodsTransaction]"

            ' This overload owns its connection, which the Using block closes even when the delete
            ' fails. The statement therefore runs outside any transaction the caller may hold.
            Using lscn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                lscn.Open()
                For Each lprmParam As SqlClient.SqlParameter In aspParams
                    ' The '@' prefix is required because the column name is taken from the
                    ' parameter name. A name without it fails here before any SQL is sent, and the
                    ' Catch below wraps that error.
                    If Not lprmParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lprmParam.ParameterName)
                    End If
                    ' Trim removes the '@', so the parameter '@fldDryGoodCode' yields the
                    ' condition "[fldDryGoodCode] = @fldDryGoodCode".
                    lstrParts.Add("[" & lprmParam.ParameterName.Trim("@"c) & "] = " & lprmParam.ParameterName)
                Next lprmParam
                ' With no parameters, no WHERE clause is added and the statement deletes every row
                ' in the table.
                If lstrParts.Count > 0 Then
                    lstrSQL &= " WHERE " & String.Join(" AND ", lstrParts.ToArray)
                End If
                Using lcmdCommand As New SqlClient.SqlCommand(lstrSQL, lscn)
                    ' The timeout is in seconds. A delete that runs longer raises a SqlException,
                    ' which is wrapped below.
                    lcmdCommand.CommandTimeout = 30
                    ' The same parameter objects that named the columns also supply the values, so
                    ' each placeholder in the WHERE clause has a matching parameter.
                    lcmdCommand.Parameters.AddRange(aspParams)
                    lcmdCommand.ExecuteNonQuery()
                End Using
                lscn.Close()
            End Using

        Catch eException As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so the general handler below does not wrap it.
            Throw
        Catch eException As Exception
            ' Any other error becomes an ApplicationException that starts with the method name and
            ' keeps the original as InnerException. This includes the '@' check above.
            Throw New ApplicationException("clsDbDryGoodsTransaction.Delete: Error deleting data from table ""DryGoodsTransaction"": " & eException.Message, eException)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes records from table "DryGoodsTransaction" by its primary key.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="lngfldDryGoodTransactionID">Key: bigint</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                       ByVal lngfldDryGoodTransactionID As Long)
        Try
            ' The caller's connection must already be open, because this overload neither opens
            ' nor closes it.
            Dim strSQL As String = "DELETE FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = " _
             & "@fldDryGoodTransactionID"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
                scmCommand.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.Delete: Error deleting data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes data from table "DryGoodsTransaction" based on the SQL WHERE clause passed in.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="aspParams">Parameters passed to SQL statement.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Builds the WHERE clause in the same way as the self-connecting overload. It runs on
            ' the caller's connection, which must be open and is left open.
            Dim lstrParts As New System.Collections.Generic.List(Of String)
            Dim lstrSQL As String
            lstrSQL = "DELETE FROM [DryGoodsTransaction]"

            For Each lprmParam As SqlClient.SqlParameter In aspParams
                If Not lprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lprmParam.ParameterName)
                End If
                lstrParts.Add("[" & lprmParam.ParameterName.Trim("@"c) & "] = " & lprmParam.ParameterName)
            Next lprmParam
            If lstrParts.Count > 0 Then
                lstrSQL &= " WHERE " & String.Join(" AND ", lstrParts.ToArray)
            End If
            ' No transaction is attached here. If the caller's connection has a pending local
            ' transaction, SqlClient refuses to execute this command, and the transaction
            ' overloads must be used instead.
            Using lcmdCommand As New SqlClient.SqlCommand(lstrSQL, scConnection)
                lcmdCommand.CommandTimeout = 30
                lcmdCommand.Parameters.AddRange(aspParams)
                lcmdCommand.ExecuteNonQuery()
            End Using

        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.Delete: Error deleting data from table ""DryGoodsTransaction"": " & eException.Message, eException)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes records from table "DryGoodsTransaction" by its primary key.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="stTransaction">SqlTransaction object.</param>
    ''' <param name="lngfldDryGoodTransactionID">Key: bigint</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                       ByVal lngfldDryGoodTransactionID As Long)
        Try
            Dim strSQL As String = "DELETE FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = " _
             & "@fldDryGoodTransactionID"
            ' Passing the transaction enlists the delete in it, so a rollback by the caller undoes
            ' the delete. The transaction must belong to scConnection.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.Delete: Error deleting data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes data from table "DryGoodsTransaction" based on the SQL WHERE clause passed in.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object.</param>
    ''' <param name="stTransaction">SqlTransaction object.</param>
    ''' <param name="aspParams">Parameters passed to SQL statement.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim lstrParts As New System.Collections.Generic.List(Of String)
            Dim lstrSQL As String
            lstrSQL = "DELETE FROM [DryGoodsTransaction]"

            ' Same condition building as the other ParamArray overloads. With no parameters, every
            ' row is deleted inside the caller's transaction.
            For Each lprmParam As SqlClient.SqlParameter In aspParams
                If Not lprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lprmParam.ParameterName)
                End If
                lstrParts.Add("[" & lprmParam.ParameterName.Trim("@"c) & "] = " & lprmParam.ParameterName)
            Next lprmParam
            If lstrParts.Count > 0 Then
                lstrSQL &= " WHERE " & String.Join(" AND ", lstrParts.ToArray)
            End If
            ' Enlisting in stTransaction lets this delete commit or roll back together with the
            ' caller's other statements.
            Using lcmdCommand As New SqlClient.SqlCommand(lstrSQL, scConnection, stTransaction)
                lcmdCommand.CommandTimeout = 30
                lcmdCommand.Parameters.AddRange(aspParams)
                lcmdCommand.ExecuteNonQuery()
            End Using

        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.Delete: Error deleting data from table ""DryGoodsTransaction"": " & eException.Message, eException)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a single clsDrDryGoodsTransaction record from the passed datatable that
    ''' satisfies the condition.
    ''' </summary>
    ''' <param name="dtTable">clsDtDryGoodsTransaction datatable.</param>
    ''' <param name="aspParams">Parameters passed to SQL statement which are used for 
    ''' returning a single clsDrDryGoodsTransaction object.</param>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtDryGoodsTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrDryGoodsTransaction
        ' Builds a DataTable.Select filter expression that is evaluated in memory, not SQL. Each
        ' value is therefore written into the text as a literal rather than passed as a parameter.
        Dim lstrParts As New System.Collections.Generic.List(Of String)
        Try
            For Each lparam As SqlClient.SqlParameter In aspParams
                ' Substring(1) below relies on this leading '@'. The rest of the name must match a
                ' column name in dtTable.
                If Not lparam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparam.ParameterName)
                End If
                ' Strings are quoted and embedded single quotes are doubled, so '@fldDryGoodCode'
                ' with the value A'B gives "fldDryGoodCode = 'A''B'".
                If TypeOf lparam.Value Is String Then
                    lstrParts.Add(lparam.ParameterName.Substring(1) & " = '" & CStr(lparam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf lparam.Value Is Boolean Then
                    ' Concatenating a Boolean produces True or False, which the filter expression
                    ' reads as Boolean literals.
                    lstrParts.Add(lparam.ParameterName.Substring(1) & " = " & CBool(lparam.Value))
                ElseIf TypeOf lparam.Value Is Date Then
                    ' Dates are written between # signs in invariant month/day/year order. The
                    ' seven fractional digits keep the full tick precision of the DateTime.
                    lstrParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, lparam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", lparam.Value))
                ElseIf IsNumeric(lparam.Value) Then
                    ' Strings were handled above, so this branch takes the numeric types.
                    ' Invariant formatting keeps '.' as the decimal separator, so 12.5 gives
                    ' "fldDryGoodTransactionQty = 12.5" whatever the current culture.
                    lstrParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, lparam.ParameterName.Substring(1) & " = {0}", lparam.Value))
                ElseIf TypeOf lparam.Value Is Guid Then
                    ' A Guid is written in its quoted string form.
                    lstrParts.Add(lparam.ParameterName.Substring(1) & " = '" & lparam.Value.ToString & "'")
                Else
                    ' Any other type is rejected with this message. An example is the DBNull
                    ' produced by ParamfldDryGoodsTransactionOrderNo(Nothing).
                    Throw New ApplicationException("Cannot select by data type '" & lparam.Value.GetType.ToString & "' on field [" & lparam.ParameterName.Substring(1) & "]")
                End If
            Next lparam

            ' With no parameters the filter is empty and Select returns every row, so the first
            ' row of the table is returned.
            Dim larrResults() As clsDrDryGoodsTransaction = dtTable.Select(String.Join(" AND ", lstrParts.ToArray))
            If larrResults Is Nothing OrElse larrResults.Length = 0 Then
                Return Nothing
            Else
                ' Only the first match is returned, in the order Select yields the rows, and
                ' further matches are ignored. No match returns Nothing, so callers must check for
                ' it.
                Return larrResults(0)
            End If

        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.LookupDataRowFromTable: Error filtering data in table ""DryGoodsTransaction"": " & eException.Message, eException)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new datatable based on the clsDtDryGoodsTransaction datatable having records 
    ''' that satisfy the passed condition.
    ''' </summary>
    ''' <param name="dtTable">clsDtDryGoodsTransaction datatable.</param>
    ''' <param name="aspParams">Parameters passed to SQL statement used for filtering.</param>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtDryGoodsTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDryGoodsTransaction
        Dim lstrParts As New System.Collections.Generic.List(Of String)
        Try
            ' The result is a new, separate table, so the filtered rows are copied and dtTable
            ' itself is not changed.
            Dim ldtReturn As clsDtDryGoodsTransaction = New clsDtDryGoodsTransaction
            Dim lparam As SqlClient.SqlParameter
            For Each lparam In aspParams
                If Not lparam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparam.ParameterName)
                End If
                If TypeOf lparam.Value Is String Then
                    lstrParts.Add(lparam.ParameterName.Substring(1) & " = '" & CStr(lparam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf lparam.Value Is Boolean Then
                    lstrParts.Add(lparam.ParameterName.Substring(1) & " = " & CBool(lparam.Value))
                ElseIf TypeOf lparam.Value Is Date Then
                    lstrParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, lparam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", lparam.Value))
                ElseIf IsNumeric(lparam.Value) Then
                    lstrParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, lparam.ParameterName.Substring(1) & " = {0}", lparam.Value))
                ElseIf TypeOf lparam.Value Is Guid Then
                    lstrParts.Add(lparam.ParameterName.Substring(1) & " = '" & lparam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & lparam.Value.GetType.ToString & "' on field [" & lparam.ParameterName.Substring(1) & "]")
                End If
            Next lparam
            ' Uses the same filter text as LookupDataRowFromTable but keeps every match, and an
            ' empty filter copies all rows.
            Dim larrResults() As clsDrDryGoodsTransaction = dtTable.Select(String.Join(" AND ", lstrParts.ToArray))
            If larrResults IsNot Nothing Then
                Dim lrowData As clsDrDryGoodsTransaction
                For Each lrowData In larrResults
                    ' ImportRow copies each row's values and RowState into the new table, so later
                    ' edits to the result do not affect the source rows.
                    ldtReturn.ImportRow(lrowData)
                Next lrowData
            End If
            Return ldtReturn

        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.LookupDataTableFromTable: Error filtering data in table ""DryGoodsTransaction"": " & eException.Message, eException)
        End Try
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Static methods for parameters
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    

    ''' <summary>
    ''' Returns the parameter for column "DryGoodsTransaction.fldDryGoodTransactionID".
    ''' </summary>
    Friend Shared Function ParamfldDryGoodTransactionID(ByVal lngfldDryGoodTransactionID As Long) As System.Data.SqlClient.SqlParameter
        ' Each Param function names its parameter '@' plus the column, which is the form Delete
        ' and the Lookup methods need. It sets the SqlDbType explicitly instead of leaving it to
        ' be inferred from the value.
        Dim prmParam As New SqlClient.SqlParameter
        prmParam.ParameterName = "@fldDryGoodTransactionID"
        prmParam.SqlDbType = SqlDbType.BigInt
        prmParam.Value = lngfldDryGoodTransactionID
        Return prmParam
    End Function

    ''' <summary>
    ''' Returns the parameter for column "DryGoodsTransaction.fldDryGoodCode".
    ''' </summary>
    Friend Shared Function ParamfldDryGoodCode(ByVal strfldDryGoodCode As String) As System.Data.SqlClient.SqlParameter
        Dim prmParam As New SqlClient.SqlParameter
        prmParam.ParameterName = "@fldDryGoodCode"
        prmParam.SqlDbType = SqlDbType.VarChar
        prmParam.Value = strfldDryGoodCode
        Return prmParam
    End Function
    ''' <summary>
    ''' Returns the parameter for column "DryGoodsTransaction.fldDryGoodCode".
    ''' </summary>
    Friend Shared Function LikeParamfldDryGoodCode(ByVal strfldDryGoodCode As String) As System.Data.SqlClient.SqlParameter
        Dim prmParam As New SqlClient.SqlParameter
        prmParam.ParameterName = "@fldDryGoodCode"
        prmParam.SqlDbType = SqlDbType.VarChar
        ' The text is passed through EscapeLikeWildcards and wrapped in %, so the value "AB"
        ' becomes "%" plus the escaped text plus "%". The parameter has the same name as the one
        ' from ParamfldDryGoodCode.
        prmParam.Value = "%" & EscapeLikeWildcards(strfldDryGoodCode) & "%"
        Return prmParam
    End Function

    ''' <summary>
    ''' Returns the parameter for column "DryGoodsTransaction.fldOperatorCode".
    ''' </summary>
    Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Short) As System.Data.SqlClient.SqlParameter
        Dim prmParam As New SqlClient.SqlParameter
        prmParam.ParameterName = "@fldOperatorCode"
        ' Short and SmallInt share the range -32768 to 32767, so any value passed in fits the
        ' column type.
        prmParam.SqlDbType = SqlDbType.SmallInt
        prmParam.Value = shtfldOperatorCode
        Return prmParam
    End Function

    ''' <summary>
    ''' Returns the parameter for column "DryGoodsTransaction.fldDryGoodTransactionDateTime".
    ''' </summary>
    Friend Shared Function ParamfldDryGoodTransactionDateTime(ByVal dtfldDryGoodTransactionDateTime As System.DateTime) As System.Data.SqlClient.SqlParameter
        Dim prmParam As New SqlClient.SqlParameter
        prmParam.ParameterName = "@fldDryGoodTransactionDateTime"
        ' SqlDbType.DateTime uses SQL Server's datetime type. That type has a narrower range and
        ' coarser precision than .NET DateTime, so a stored value may differ slightly from the one
        ' passed.
        prmParam.SqlDbType = SqlDbType.DateTime
        prmParam.Value = dtfldDryGoodTransactionDateTime
        Return prmParam
    End Function

    ''' <summary>
    ''' Returns the parameter for column "DryGoodsTransaction.fldDryGoodTransactionQty".
    ''' </summary>
    Friend Shared Function ParamfldDryGoodTransactionQty(ByVal decfldDryGoodTransactionQty As Decimal) As System.Data.SqlClient.SqlParameter
        Dim prmParam As New SqlClient.SqlParameter
        prmParam.ParameterName = "@fldDryGoodTransactionQty"
        ' The Decimal is sent as Money, which SQL Server stores with four decimal places.
        prmParam.SqlDbType = SqlDbType.Money
        prmParam.Value = decfldDryGoodTransactionQty
        Return prmParam
    End Function

    ''' <summary>
    ''' Returns the parameter for column "DryGoodsTransaction.fldDryGoodTransactionWeight".
    ''' </summary>
    Friend Shared Function ParamfldDryGoodTransactionWeight(ByVal decfldDryGoodTransactionWeight As Decimal) As System.Data.SqlClient.SqlParameter
        Dim prmParam As New SqlClient.SqlParameter
        prmParam.ParameterName = "@fldDryGoodTransactionWeight"
        prmParam.SqlDbType = SqlDbType.Money
        prmParam.Value = decfldDryGoodTransactionWeight
        Return prmParam
    End Function

    ''' <summary>
    ''' Returns the parameter for column "DryGoodsTransaction.fldDryGoodTransactionInOut".
    ''' </summary>
    Friend Shared Function ParamfldDryGoodTransactionInOut(ByVal blnfldDryGoodTransactionInOut As Boolean) As System.Data.SqlClient.SqlParameter
        Dim prmParam As New SqlClient.SqlParameter
        prmParam.ParameterName = "@fldDryGoodTransactionInOut"
        ' Bit carries True as 1 and False as 0.
        prmParam.SqlDbType = SqlDbType.Bit
        prmParam.Value = blnfldDryGoodTransactionInOut
        Return prmParam
    End Function

    ''' <summary>
    ''' Returns the parameter for column "DryGoodsTransaction.fldDryGoodsTransactionOrderNo".
    ''' </summary>
    Friend Shared Function ParamfldDryGoodsTransactionOrderNo(ByVal strfldDryGoodsTransactionOrderNo As String) As System.Data.SqlClient.SqlParameter
        Dim prmParam As New SqlClient.SqlParameter
        prmParam.ParameterName = "@fldDryGoodsTransactionOrderNo"
        prmParam.SqlDbType = SqlDbType.VarChar
        ' Unlike ParamfldDryGoodCode, this function turns Nothing into DBNull.Value so that the
        ' parameter carries a SQL NULL.
        If strfldDryGoodsTransactionOrderNo Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = strfldDryGoodsTransactionOrderNo
        End If
        Return prmParam
    End Function
    ''' <summary>
    ''' Returns the parameter for column "DryGoodsTransaction.fldDryGoodsTransactionOrderNo".
    ''' </summary>
    Friend Shared Function LikeParamfldDryGoodsTransactionOrderNo(ByVal strfldDryGoodsTransactionOrderNo As String) As System.Data.SqlClient.SqlParameter
        Dim prmParam As New SqlClient.SqlParameter
        prmParam.ParameterName = "@fldDryGoodsTransactionOrderNo"
        prmParam.SqlDbType = SqlDbType.VarChar
        ' Same wrapping as LikeParamfldDryGoodCode: the escaped text is surrounded by %, and the
        ' name matches the plain parameter for this column.
        prmParam.Value = "%" & EscapeLikeWildcards(strfldDryGoodsTransactionOrderNo) & "%"
        Return prmParam
    End Function

End Class
