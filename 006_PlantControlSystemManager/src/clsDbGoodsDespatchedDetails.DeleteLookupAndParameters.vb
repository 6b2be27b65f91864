Imports System.Data.SqlClient
Imports System.Collections.Generic
Partial Friend NotInheritable Class clsDbGoodsDespatchedDetails

#Region "Delete (Static)"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Deletes a row from the [GoodsDespatchedDetails] table
    ''' </summary>
    ''' <param name="lngfldGoodsDespatchedID">Identifies records before which the methods fires the delete command</param>
    ''' <param name="strfldProductCode">Identifies records before which the methods fires the delete command</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template]	11/10/2007 02:29:09	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete( _
                     ByVal lngfldGoodsDespatchedID As Long, _
                     ByVal strfldProductCode As String)
        ' Errors other than a thread abort are rethrown as ApplicationException, with the original
        ' kept as InnerException. The abort is rethrown unchanged so it reaches the runtime
        ' unwrapped.
        Try
            ' Deletes every row that matches both the dispatch ID and the product code. No error
            ' is raised when nothing matches, because the affected-row count from ExecuteNonQuery
            ' is ignored.
            Dim strSql As String = "DELETE FROM [GoodsDespatchedDetails] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"
            ' This overload opens and owns its own connection. The Using block releases it even
            ' when the delete fails.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the value: a Long is sent as bigint
                    ' and a String as nvarchar.
                    scCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Delete: Error deleting data from table ""GoodsDespatchedDetails"": " & exp.Message, exp)
        End Try
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Deletes record(s) from the GoodsDespatchedDetails table based on the parameter values passed to the function.
    ''' </summary>
    ''' <param name="aspParams">The parameter values used in the WHERE clause.</param>
    ''' <remarks>
    ''' The names of the parameters must correspond with the column name they represent. The
    ''' name should be prefixed with an '@'.
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete( _
                    ByVal ParamArray aspParams As SqlParameter())
        ' Each parameter becomes one equality test, and the tests are joined with AND. For
        ' example, "@fldProductCode" becomes "[fldProductCode] = @fldProductCode".
        Try
            Dim aslstWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "DELETE FROM [GoodsDespatchedDetails]"
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the names are checked, so a bad name still opens
                ' a connection. The Using block releases it.
                scConnection.Open()
                Dim spParam As SqlParameter
                For Each spParam In aspParams
                    ' A name without a leading '@' is rejected before any SQL is sent. The outer
                    ' Catch then wraps that error a second time.
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    Else
                        ' The column name comes from the parameter name and is placed directly in
                        ' the SQL. Only the values travel as parameters, so names must be real
                        ' column names.
                        aslstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                    End If
                Next
                ' With no parameters there is no WHERE clause, and every row in
                ' GoodsDespatchedDetails is deleted.
                If aslstWhereClauses.Count > 0 Then
                    strSql &= " WHERE " & Strings.Join(aslstWhereClauses.ToArray(), " AND ")
                End If
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects themselves join this command's collection.
                    ' The same instances cannot then be added to another command.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Delete: Error deleting data from table ""GoodsDespatchedDetails"": " & exp.Message, exp)
        End Try
    End Sub


#End Region

#Region "Delete (Instance)"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Deletes a row from the [GoodsDespatchedDetails] table
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object</param>
    ''' <param name="lngfldGoodsDespatchedID">Identifies records before which the methods fires the delete command</param>
    ''' <param name="strfldProductCode">Identifies records before which the methods fires the delete command</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template]	11/10/2007 02:29:09	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete( _
                     ByVal scConnection As SqlConnection, _
                     ByVal lngfldGoodsDespatchedID As Long, _
                     ByVal strfldProductCode As String)
        ' Uses the caller's connection, which must already be open; it is neither opened nor
        ' closed here. If a local transaction is pending on it, call the transaction overload
        ' instead, or ExecuteNonQuery throws.
        Try
            Dim strSql As String = "DELETE FROM [GoodsDespatchedDetails] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Delete: Error deleting data from table ""GoodsDespatchedDetails"": " & exp.Message, exp)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Deletes record(s) from the GoodsDespatchedDetails table based on the parameter values passed to the function.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object</param>
    ''' <param name="aspParams">The parameter values used in the WHERE clause.</param>
    ''' <remarks>
    ''' The names of the parameters must correspond with the column name they represent. The
    ''' name should be prefixed with an '@'.
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete( _
                    ByVal scConnection As SqlConnection, _
                    ByVal ParamArray aspParams As SqlParameter())
        ' The same rules as the self-connecting overload apply: no parameters deletes the whole
        ' table, and names must be '@' plus a column name. The caller's connection must be open
        ' and is left open.
        Try
            Dim aslstWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "DELETE FROM [GoodsDespatchedDetails]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aslstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslstWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Strings.Join(aslstWhereClauses.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Delete: Error deleting data from table ""GoodsDespatchedDetails"": " & exp.Message, exp)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Deletes a row from the [GoodsDespatchedDetails] table
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object</param>
    ''' <param name="stTransaction">A valid SqlTransaction object</param>
    ''' <param name="lngfldGoodsDespatchedID">Identifies records before which the methods fires the delete command</param>
    ''' <param name="strfldProductCode">Identifies records before which the methods fires the delete command</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template]	11/10/2007 02:29:09	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete( _
                     ByVal scConnection As SqlConnection, _
                     ByVal stTransaction As SqlTransaction, _
                     ByVal lngfldGoodsDespatchedID As Long, _
                     ByVal strfldProductCode As String)
        Try
            Dim strSql As String = "DELETE FROM [GoodsDespatchedDetails] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"
            ' Enlists the command in the caller's transaction, which must belong to scConnection.
            ' Commit and rollback stay with the caller.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' The wrapped exception leaves the transaction open, so the caller decides whether to
            ' roll back.
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Delete: Error deleting data from table ""GoodsDespatchedDetails"": " & exp.Message, exp)
        End Try
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Deletes record(s) from the GoodsDespatchedDetails table based on the parameter values passed to the function.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object</param>
    ''' <param name="stTransaction">A valid SqlTransaction object</param>
    ''' <param name="aspParams">The parameter values used in the WHERE clause.</param>
    ''' <remarks>
    ''' The names of the parameters must correspond with the column name they represent. The
    ''' name should be prefixed with an '@'.
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter())
        ' Behaves like the connection-only overload but runs inside stTransaction. An empty
        ' parameter list deletes all rows inside that transaction.
        Try
            Dim aslstWhereClauses As New System.Collections.Generic.List(Of String)
            Dim strSql As String = "DELETE FROM [GoodsDespatchedDetails]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aslstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslstWhereClauses.Count > 0 Then
                strSql &= " WHERE " & Strings.Join(aslstWhereClauses.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Delete: Error deleting data from table ""GoodsDespatchedDetails"": " & exp.Message, exp)
        End Try
    End Sub


#End Region

#Region "Filter"

    ''' -----------------------------------------------------------------------------
    ''' <summary> 
    ''' Filters out a single row from a typed DataTable. </summary>
    ''' <param name="dtTable"> The DataTable from which to filter out the row. </param>
    ''' <param name="aspParams"> Param array of SqlParameter objects represent columns to filter the table by. </param>
    ''' <remarks> The names of the parameters must correspond with the column they represent,
    ''' and should be prefixed with an '@' sign. Only supports equality. </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function LookupDataRowFromTable( _
                            ByVal dtTable As clsDtGoodsDespatchedDetails, _
                            ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) _
                     As clsDbGoodsDespatchedDetails.clsDrGoodsDespatchedDetails
        ' Builds a DataTable.Select filter expression rather than SQL. Values are written into the
        ' expression as literals, and only equality tests joined with AND are produced.
        Dim aslstWhereClauses As New System.Collections.Generic.List(Of String)
        Try
            Dim spParam As SqlParameter
            Dim adrFiltered() As clsDrGoodsDespatchedDetails
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' String is tested before IsNumeric, so numeric-looking text such as "123" is
                    ' still compared as quoted text.
                    If TypeOf spParam.Value Is String Then
                        ' Single quotes are doubled so the literal stays intact. For example,
                        ' O'Neil becomes 'O''Neil'.
                        aslstWhereClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                    ElseIf TypeOf spParam.Value Is Boolean Then
                        ' CStr of a Boolean gives True or False, which the filter syntax reads as
                        ' boolean constants.
                        aslstWhereClauses.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                    ElseIf TypeOf spParam.Value Is DateTime Then
                        aslstWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                                spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                    ElseIf IsNumeric(spParam.Value) Then
                        ' The invariant culture keeps '.' as the decimal separator. For example,
                        ' 12.5 is written as 12.5 and not 12,5.
                        aslstWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                                spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                    ElseIf TypeOf spParam.Value Is Guid Then
                        ' A Guid is compared as quoted text.
                        aslstWhereClauses.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                    Else
                        ' DBNull and Nothing values also fail here, so these lookups cannot match
                        ' null columns.
                        Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                    End If
                End If
            Next
            ' With no parameters the filter string is empty, and Select returns every row.
            adrFiltered = CType(dtTable.Select(String.Join(" AND ", aslstWhereClauses.ToArray())), clsDrGoodsDespatchedDetails())
            ' No match returns Nothing rather than throwing, so callers must check the result.
            If adrFiltered Is Nothing OrElse adrFiltered.Length = 0 Then
                Return Nothing
            End If
            ' Only the first match is returned; any further matches are ignored.
            Return adrFiltered(0)
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.LookupDataRowFromTable: Error filtering data in table ""GoodsDespatchedDetails"": " & exp.Message, exp)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary> 
    ''' Filters out a set of rows from the typed DataTable. Returns a new DataTable
    ''' containing the filtered set. </summary>
    ''' <param name="dtTable"> The DataTable from which to filter out the rows. </param>
    ''' <param name="aspParams"> Param array of SqlParameter objects represent columns to filter the table by. </param>
    ''' <remarks> The names of the parameters must correspond with the column they represent,
    ''' and should be prefixed with an '@' sign. Only supports equality. </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function LookupDataTableFromTable( _
                            ByVal dtTable As clsDtGoodsDespatchedDetails, _
                            ByVal ParamArray aspParams As SqlParameter()) _
                     As clsDbGoodsDespatchedDetails.clsDtGoodsDespatchedDetails
        Dim aslstWhereClauses As New System.Collections.Generic.List(Of String)
        Dim spParam As SqlParameter
        Dim adrFiltered() As clsDrGoodsDespatchedDetails
        Dim drSelected As clsDrGoodsDespatchedDetails
        Dim dtReturn As clsDtGoodsDespatchedDetails
        Try
            ' A new empty table is created on every call, so the caller owns the result.
            dtReturn = New clsDtGoodsDespatchedDetails
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The type order and quoting rules are the same as in LookupDataRowFromTable.
                    ' Strings go before IsNumeric, and null values reach the unsupported-type
                    ' error.
                    If TypeOf spParam.Value Is String Then
                        aslstWhereClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                    ElseIf TypeOf spParam.Value Is Boolean Then
                        aslstWhereClauses.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                    ElseIf TypeOf spParam.Value Is DateTime Then
                        aslstWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                                spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                    ElseIf IsNumeric(spParam.Value) Then
                        aslstWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                                spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                    ElseIf TypeOf spParam.Value Is Guid Then
                        aslstWhereClauses.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                    Else
                        Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                    End If
                End If
            Next
            ' With no parameters every row is copied into the result.
            adrFiltered = CType(dtTable.Select(String.Join(" AND ", aslstWhereClauses.ToArray())), clsDrGoodsDespatchedDetails())
            If adrFiltered Is Nothing = False Then
                For Each drSelected In adrFiltered
                    ' ImportRow copies each row's values and RowState into dtReturn, and the rows
                    ' in dtTable are left unchanged.
                    dtReturn.ImportRow(drSelected)
                Next
            End If
            ' With no matches this is an empty table, never Nothing.
            Return dtReturn
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.LookupDataTableFromTable: Error filtering data in table ""GoodsDespatchedDetails"": " & exp.Message, exp)
        End Try
    End Function

#End Region

#Region "Param Helper Methods"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Helper function to create a SqlParameter for the column [fldGoodsDespatchedID].
    ''' </summary>
    ''' <remarks>
    ''' Returns a SqlParameter object configured with the column [fldGoodsDespatchedID]'s metadata.
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function ParamfldGoodsDespatchedID( _
             ByVal lngfldGoodsDespatchedID As Long) As SqlParameter
        ' The type is set explicitly to bigint instead of being inferred from the value.
        Return New SqlParameter With {.ParameterName = "@fldGoodsDespatchedID", .SqlDbType = System.Data.SqlDbType.BigInt, .Value = lngfldGoodsDespatchedID}
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Helper function to create a SqlParameter for the column [fldProductCode].
    ''' </summary>
    ''' <remarks>
    ''' Returns a SqlParameter object configured with the column [fldProductCode]'s metadata.
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function ParamfldProductCode( _
             ByVal strfldProductCode As String) As SqlParameter
        ' Sent as varchar, not the nvarchar that AddWithValue would infer for a String.
        Return New SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strfldProductCode}
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Helper function to create a LIKE SqlParameter for the column [fldProductCode].
    ''' </summary>
    ''' <remarks>
    ''' Returns a SqlParameter object configured with the column [fldProductCode]'s metadata.
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function LikeParamfldProductCode( _
             ByVal strfldProductCode As String) As SqlParameter
        ' The value is wrapped in % for a contains match. A literal %, _ or [ becomes [%], [_]
        ' or [[] so it matches itself; for example, "10%" becomes "%10[%]%". A Nothing argument
        ' throws from Replace. This parameter only makes sense in a LIKE query, because the
        ' Delete methods would compare the wrapped text with "=".
        Return New SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"}
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Helper function to create a SqlParameter for the column [fldGoodsDespatchedType].
    ''' </summary>
    ''' <remarks>
    ''' Returns a SqlParameter object configured with the column [fldGoodsDespatchedType]'s metadata.
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function ParamfldGoodsDespatchedType( _
             ByVal strfldGoodsDespatchedType As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldGoodsDespatchedType", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strfldGoodsDespatchedType}
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Helper function to create a LIKE SqlParameter for the column [fldGoodsDespatchedType].
    ''' </summary>
    ''' <remarks>
    ''' Returns a SqlParameter object configured with the column [fldGoodsDespatchedType]'s metadata.
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function LikeParamfldGoodsDespatchedType( _
             ByVal strfldGoodsDespatchedType As String) As SqlParameter
        ' Same wrapping as LikeParamfldProductCode. For example, "A%" becomes "%A[%]%", and a
        ' Nothing argument throws.
        Return New SqlParameter With {.ParameterName = "@fldGoodsDespatchedType", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldGoodsDespatchedType) & "%"}
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Helper function to create a SqlParameter for the column [fldGoodsDespatchedQty].
    ''' </summary>
    ''' <remarks>
    ''' Returns a SqlParameter object configured with the column [fldGoodsDespatchedQty]'s metadata.
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function ParamfldGoodsDespatchedQty( _
             ByVal decfldGoodsDespatchedQty As Decimal) As SqlParameter
        ' Sent as SQL money, which holds four decimal places.
        Return New SqlParameter With {.ParameterName = "@fldGoodsDespatchedQty", .SqlDbType = System.Data.SqlDbType.Money, .Value = decfldGoodsDespatchedQty}
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Helper function to create a SqlParameter for the column [fldGoodsDespatchedWeight].
    ''' </summary>
    ''' <remarks>
    ''' Returns a SqlParameter object configured with the column [fldGoodsDespatchedWeight]'s metadata.
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function ParamfldGoodsDespatchedWeight( _
             ByVal decfldGoodsDespatchedWeight As Decimal) As SqlParameter
        ' Sent as SQL money, which holds four decimal places.
        Return New SqlParameter With {.ParameterName = "@fldGoodsDespatchedWeight", .SqlDbType = System.Data.SqlDbType.Money, .Value = decfldGoodsDespatchedWeight}
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 	Helper function to create a SqlParameter for the column [fldGoodsDespatchedItemProcessed].
    ''' </summary>
    ''' <remarks>
    ''' Returns a SqlParameter object configured with the column [fldGoodsDespatchedItemProcessed]'s metadata.
    ''' </remarks>
    ''' <history>
    ''' 	[Auto-generated template] 	2008-04-15	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function ParamfldGoodsDespatchedItemProcessed( _
             ByVal blnfldGoodsDespatchedItemProcessed As System.Nullable(Of Boolean)) As SqlParameter
        Dim sprmParam As New SqlParameter()
        sprmParam.ParameterName = "@fldGoodsDespatchedItemProcessed"
        sprmParam.SqlDbType = System.Data.SqlDbType.Bit
        ' A missing value is sent as DBNull. In a Delete WHERE clause, "= NULL" matches no rows
        ' under default ANSI_NULLS, and the Lookup methods reject DBNull.
        If blnfldGoodsDespatchedItemProcessed.HasValue = False Then
            sprmParam.Value = System.DBNull.Value
        Else
            ' A Nullable that has a value boxes as a plain Boolean, so the Lookup methods treat it
            ' as Boolean.
            sprmParam.Value = blnfldGoodsDespatchedItemProcessed
        End If
        Return sprmParam
    End Function


#End Region


End Class
