' Deletes rows from the PalletDetails database table, filters an in-memory typed PalletDetails
' table, and builds the SqlParameter objects that both of these consume. The parameter builders
' name each parameter '@' plus the column name, and the generic Delete and Lookup methods turn
' that name back into the column name, so a parameter's name also selects its column. The Delete
' overloads differ only in who owns the connection and transaction: one opens its own connection,
' and the others run on a caller's open connection, optionally enlisted in the caller's
' transaction. Every method lets ThreadAbortException pass through and wraps any other error in an
' ApplicationException that names the method and keeps the original as inner exception.
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPalletDetails

#Region "Delete"

    Friend Shared Overloads Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' The 'delete' sql command
            Dim sql As String = "DELETE FROM [PalletDetails]"
            Dim lstParameters As New List(Of String)
            Dim aspParam As SqlParameter

            ' Build the 'where' clause
            Using cnThis As New SqlConnection(Connection.PcsConnectionString)
                cnThis.Open()
                For Each aspParam In aspParams
                    ' The '@' check throws inside the Try, so the caller receives it wrapped by
                    ' the general catch below, with the Delete prefix added to the message.
                    If Not aspParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                                                    "Parameter: " & aspParam.ParameterName)
                    ' Trim removes '@' from both ends of the name to form the bracketed column
                    ' name, while the untrimmed name stays as the placeholder that binds to the
                    ' parameter of the same name.
                    lstParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                Next
                If lstParameters.Count > 0 Then
                    sql &= " WHERE " & Join(lstParameters.ToArray(), " AND ")
                End If
                Using cmdThis As New SqlCommand(sql, cnThis)
                    cmdThis.CommandTimeout = 30
                    ' The caller's own SqlParameter instances are added to the command, and a
                    ' SqlParameter can belong to only one command's parameter collection at a
                    ' time.
                    cmdThis.Parameters.AddRange(aspParams)
                    cmdThis.ExecuteNonQuery()
                End Using
                cnThis.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not reported as a data error by the
            ' general catch.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Delete: Error deleting data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the single pallet/transaction pair on the caller's connection, which must already be
    ''' open; the connection is neither opened nor closed here. No transaction is passed, so the
    ''' command fails if the connection has a pending local transaction, because SqlCommand requires
    ''' its Transaction to be set in that case.
    ''' </summary>
    Friend Shared Overloads Sub Delete(scConnection As SqlConnection, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long)
        Try
            ' The 'delete' sql command
            Dim sql As String = "DELETE FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            ' Build the 'where' clause and add the parameters
            Using cmdThis As New SqlCommand(sql, scConnection)
                cmdThis.CommandTimeout = 30
                ' AddWithValue infers BigInt from the Long values, which matches the type that
                ' ParamfldPalletID and ParamfldTransactionID set explicitly.
                cmdThis.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                cmdThis.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                cmdThis.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Delete: Error deleting data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause the same way as the self-connecting overload, but runs on the
    ''' caller's already open connection and leaves it open.
    ''' </summary>
    Friend Shared Overloads Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' The 'delete' sql command
            Dim sql As String = "DELETE FROM [PalletDetails]"
            Dim lstParameters As New List(Of String)
            Dim aspParam As SqlParameter

            ' Add the where fromated "columnName = @ParameterName" to the List
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                                                "Parameter: " & aspParam.ParameterName)
                lstParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            ' Create the "WHERE XXX = @YYY" clause et all
            If lstParameters.Count > 0 Then
                sql &= " WHERE " & Join(lstParameters.ToArray(), " AND ")
            End If

            ' Build the 'where' clause and add the parameters
            Using cmdThis As New SqlCommand(sql, scConnection)
                cmdThis.CommandTimeout = 30
                cmdThis.Parameters.AddRange(aspParams)
                cmdThis.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Delete: Error deleting data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the fixed-key delete inside the caller's transaction, so the row removal commits or
    ''' rolls back together with the caller's other work.
    ''' </summary>
    Friend Shared Overloads Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long)
        Try
            ' The 'delete' sql command
            Dim sql As String = "DELETE FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            ' Build the 'where' clause and add the parameters
            Using cmdThis As New SqlCommand(sql, scConnection, stTransaction)
                cmdThis.CommandTimeout = 30
                cmdThis.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                cmdThis.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                cmdThis.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Delete: Error deleting data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Parameter-driven delete enlisted in the caller's transaction. As with the other generic
    ''' overloads, an empty parameter list deletes every row, and here that delete still depends on
    ''' whether the transaction commits.
    ''' </summary>
    Friend Shared Overloads Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' The 'delete' sql command
            Dim sql As String = "DELETE FROM [PalletDetails]"
            Dim lstParameters As New List(Of String)
            Dim aspParam As SqlParameter

            ' Add the where fromated "columnName = @ParameterName" to the List
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                                                "Parameter: " & aspParam.ParameterName)
                lstParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            ' Create the "WHERE XXX = @YYY" clause et all
            If lstParameters.Count > 0 Then
                sql &= " WHERE " & Join(lstParameters.ToArray(), " AND ")
            End If

            ' Build the 'where' clause and add the parameters
            Using cmdThis As New SqlCommand(sql, scConnection, stTransaction)
                cmdThis.CommandTimeout = 30
                cmdThis.Parameters.AddRange(aspParams)
                cmdThis.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Delete: Error deleting data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Find"

    ''' <summary>
    ''' Searches an already loaded typed table in memory, not the database, and returns the first
    ''' matching row, or Nothing when none match. The parameters are translated into a
    ''' DataTable.Select filter, so the ParamXxx builders used for Delete work here too; for example
    ''' ParamfldPalletID(42) and ParamfldPalletCartonSold(True) give "fldPalletID = 42 AND
    ''' fldPalletCartonSold = True". With no parameters the filter is empty, so the first row of the
    ''' table is returned.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(dtTable As clsDbPalletDetails.clsDtPalletDetails, ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletDetails.clsDrPalletDetails
        Dim lstParams As New List(Of String)

        Try
            ' Adapt the parameter list to DataTable.Select() method
            For Each aspParam As SqlParameter In aspParams
                ' As other code strips the leading '@' character from all parameter names
                ' a test is done to ensure by this method that the '@' character is the 1st character in the Parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                                                "Parameter: " & aspParam.ParameterName)
                ' String values are quoted and any embedded single quote is doubled, so it's
                ' becomes 'it''s' and cannot end the literal early in the filter expression.
                If TypeOf aspParam.Value Is String Then
                    lstParams.Add(aspParam.ParameterName.Substring(1) & " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")
                Else
                    If TypeOf aspParam.Value Is Boolean Then
                        ' Concatenating the Boolean writes True or False, which the Select
                        ' expression syntax accepts as literals.
                        lstParams.Add(aspParam.ParameterName.Substring(1) & " = " & CBool(aspParam.Value))
                    Else
                        If TypeOf aspParam.Value Is Date Then
                            ' Dates are written as #MM/dd/yyyy HH:mm:ss.fffffff# with the
                            ' invariant format provider, so the separators do not follow the
                            ' machine's culture; the seven fraction digits keep full tick
                            ' precision for the equality test.
                            lstParams.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, (aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#"), aspParam.Value))
                        Else
                            ' Strings were handled above, so IsNumeric here only sees non-string
                            ' values such as Long, Integer or Decimal; the invariant number format
                            ' keeps '.' as the decimal separator.
                            If IsNumeric(aspParam.Value) Then
                                lstParams.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, (aspParam.ParameterName.Substring(1) & " = {0}"), aspParam.Value))
                            Else
                                If TypeOf aspParam.Value Is Guid Then
                                    lstParams.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
                                Else
                                    ' Every other type ends here, including DBNull, which
                                    ' ParamfldPalletCartonSold and ParamPalletDetailDatetime
                                    ' produce for Nothing, so null columns cannot be matched this
                                    ' way. A value of Nothing fails on GetType instead, and that
                                    ' error is wrapped by the catch below.
                                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' Fetch all rows that match the specified Select query
            Dim result As clsDbPalletDetails.clsDrPalletDetails() = CType(dtTable.Select(String.Join(" AND ", lstParams.ToArray())), clsDbPalletDetails.clsDrPalletDetails())

            ' Good practice is to test array returned before trying to retrieve index 0
            If result Is Nothing OrElse result.Length = 0 Then
                ' No match is reported as Nothing rather than as an exception, so callers must
                ' test the result before using it.
                Return Nothing
            Else
                ' Return the contents of the 1st DataRow found
                Return result(0)
            End If
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.LookupDataRowFromTable: Error filtering data in table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same filter translation as LookupDataRowFromTable but returns every matching row,
    ''' copied into a new typed table. An empty result yields an empty table rather than Nothing,
    ''' and no parameters copy the whole table.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(dtTable As clsDbPalletDetails.clsDtPalletDetails, ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletDetails.clsDtPalletDetails
        Dim lstParams As New List(Of String)

        Try
            ' Create a temp DataTable to hold just the selected rows
            Dim dtReturn As clsDbPalletDetails.clsDtPalletDetails = New clsDbPalletDetails.clsDtPalletDetails

            Dim aspParam As SqlParameter
            ' Adapt the parameter list to DataTable.Select() method
            For Each aspParam In aspParams
                ' As other code strips the leading '@' character from all parameter names
                ' a test is done to ensure by this method that the '@' character is the 1st character in the Parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                                                "Parameter: " & aspParam.ParameterName)

                If TypeOf aspParam.Value Is String Then
                    lstParams.Add(aspParam.ParameterName.Substring(1) & " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")
                Else
                    If TypeOf aspParam.Value Is Boolean Then
                        lstParams.Add(aspParam.ParameterName.Substring(1) & " = " & CBool(aspParam.Value))
                    Else
                        If TypeOf aspParam.Value Is Date Then
                            lstParams.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                        Else
                            If IsNumeric(aspParam.Value) Then
                                lstParams.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                            Else
                                If TypeOf aspParam.Value Is Guid Then
                                    lstParams.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
                                Else
                                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' Fetch all rows that match the specified Select query
            Dim result As clsDbPalletDetails.clsDrPalletDetails() = CType(dtTable.Select(String.Join(" AND ", lstParams.ToArray())), clsDbPalletDetails.clsDrPalletDetails())

            If Not result Is Nothing Then
                ' Import selected rows to return DataTable
                Dim drow As clsDbPalletDetails.clsDrPalletDetails
                For Each drow In result
                    ' ImportRow copies the row's values and row state into dtReturn, so changes
                    ' made to the returned rows do not reach dtTable.
                    dtReturn.ImportRow(drow)
                Next
            End If

            ' Return the DataTable with just the selected Rows imported
            Return dtReturn
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.LookupDataTableFromTable: Error filtering data in table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetParams"

    '''<summary>
    ''' <para>Build the Parameter object for fldPalletID using the value passed in</para>
    '''<para>BigInt 8</para>
    '''</summary>
    Friend Shared Function ParamfldPalletID(lngfldPalletID As Long) As SqlParameter
        Dim sql As New SqlParameter()
        ' The name must be '@' followed by the exact column name, because Delete and the Lookup
        ' methods strip the '@' to find the column.
        sql.ParameterName = "@fldPalletID"
        ' SqlDbType is set explicitly rather than inferred from the value, matching the column's
        ' BigInt type.
        sql.SqlDbType = SqlDbType.BigInt
        sql.Value = lngfldPalletID
        Return sql
    End Function

    '''<summary>
    ''' <para>Build the Parameter object for fldTransactionID using the value passed in</para>
    '''<para>BigInt 8</para>
    '''</summary>
    Friend Shared Function ParamfldTransactionID(lngfldTransactionID As Long) As SqlParameter
        Dim sql As New SqlParameter()
        sql.ParameterName = "@fldTransactionID"
        sql.SqlDbType = SqlDbType.BigInt
        sql.Value = lngfldTransactionID
        Return sql
    End Function

    '''<summary>
    ''' <para>Build the Parameter object for fldPalletCartonSold using the value passed in</para>
    '''<para>Bit 1</para>
    '''</summary>
    Friend Shared Function ParamfldPalletCartonSold(blnfldPalletCartonSold As Nullable(Of Boolean)) As SqlParameter
        Dim sqlThis As New SqlParameter()
        sqlThis.ParameterName = "@fldPalletCartonSold"
        sqlThis.SqlDbType = SqlDbType.Bit
        ' Nothing is mapped to DBNull.Value so the parameter sends SQL NULL. In a Delete WHERE
        ' clause, "= NULL" matches no rows under SQL Server's default ANSI_NULLS setting, and
        ' LookupDataRowFromTable rejects DBNull.
        If Not blnfldPalletCartonSold Is Nothing Then
            sqlThis.Value = blnfldPalletCartonSold
        Else
            sqlThis.Value = DBNull.Value
        End If
        Return sqlThis
    End Function

    '''<summary>
    ''' <para>Build the Parameter object for PalletDetailDatetime using the value passed in</para>
    '''<para>DateTime 8</para>
    '''</summary>
    Friend Shared Function ParamPalletDetailDatetime(dtPalletDetailDatetime As Nullable(Of DateTime)) As SqlParameter
        Dim sqlThis As New SqlParameter()
        sqlThis.ParameterName = "@PalletDetailDatetime"
        sqlThis.SqlDbType = SqlDbType.DateTime
        ' Uses the same Nothing-to-DBNull mapping as ParamfldPalletCartonSold, with the same
        ' effect in Delete and the Lookup methods.
        If Not dtPalletDetailDatetime Is Nothing Then
            sqlThis.Value = dtPalletDetailDatetime
        Else
            sqlThis.Value = DBNull.Value
        End If
        Return sqlThis
    End Function

#End Region

End Class
