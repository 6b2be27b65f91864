Imports System.Data.SqlClient
Imports System.Globalization

Partial Friend NotInheritable Class clsRalbetoDbCreditLines

#Region " Delete "

	''' <summary>Overload 1: Delete using a new connection, opened and closed automatically.</summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
  ' With no parameters the statement has no WHERE clause and every row in [CreditLines] is
  ' deleted.
  Try
    ' Build SQL
    Dim sSql As String
    Dim spParam As SqlParameter
    Dim alsFields As New List(Of String)
    sSql = "DELETE FROM [CreditLines]"
    ' Connect to database
    Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
      scConnection.Open()
      For Each spParam In aspParams
        ' ParamName cannot be zero length
        If spParam.ParameterName.StartsWith("@") = False Then
          ' Each parameter name also serves as the column name once the '@' is removed. For
          ' example "@CreditID" becomes "[CreditID] = @CreditID", and two parameters become "WHERE
          ' [CreditID] = @CreditID AND [ProductID] = @ProductID".
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Append to field list
        alsFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' Add condition?
      If alsFields.Count > 0 Then sSql &= " WHERE " & String.Join(" AND ", alsFields.ToArray)
      ' Create command
      Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
        ' CommandTimeout is in seconds, so this replaces the 30 second default with 15.
        scCommand.CommandTimeout = 15
        ' The caller's SqlParameter objects are attached to this command, and a parameter can sit
        ' in only one parameter collection at a time.
        scCommand.Parameters.AddRange(aspParams)
        ' Execute
        scCommand.ExecuteNonQuery()
      End Using
			scConnection.Close()
    End Using
  Catch ex As System.Threading.ThreadAbortException
    ' Rethrown unchanged so an aborting thread is not reported as a data error.
    Throw
  Catch ex As Exception
    ' The original exception is kept as the inner exception, and its message is repeated in the
    ' new message.
    Throw New ApplicationException("clsRalbetoDbCreditLines.Delete: Error deleting data from table ""CreditLines"": " & ex.Message, ex)
  End Try
	End Sub

	''' <summary>Overload 2: Delete using an existing connection, left open by caller.</summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intCreditLineID As Int32)
  ' The caller must supply an open connection, and it is not closed here. If the connection has a
  ' pending transaction, the command will not run; use the overloads that take the transaction
  ' instead.
  Try
    ' Create command
    Const sSql As String = "DELETE FROM [CreditLines]" & _
      " WHERE [CreditLineID] = @CreditLineID"
    Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
      scCommand.CommandTimeout = 15
      ' Add parameter
  scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)
      ' Execute
      scCommand.ExecuteNonQuery()
    End Using
  Catch ex As System.Threading.ThreadAbortException
    Throw
  Catch ex As Exception
    Throw New ApplicationException("clsRalbetoDbCreditLines.Delete: Error deleting data from table ""CreditLines"": " & ex.Message, ex)
  End Try
	End Sub

	''' <summary>Overload 3: Delete using an existing connection, left open by caller.</summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
  ' Same filter rules as overload 1: an empty parameter list deletes every row. The caller must
  ' supply an open connection with no pending transaction.
  Try
    ' Build SQL
  Dim sSql As String
    Dim spParam As SqlParameter
    Dim alsFields As New List(Of String)
    sSql = "DELETE FROM [CreditLines]"
    For Each spParam In aspParams
      ' ParamName cannot be zero length
      If spParam.ParameterName.StartsWith("@") = False Then
        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
      End If
      ' Append to field list
      alsFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
    Next
    ' Add condition?
    If alsFields.Count > 0 Then sSql &= " WHERE " & String.Join(" AND ", alsFields.ToArray)
    ' Create command
    Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
      scCommand.CommandTimeout = 15
      ' Add parameters
      scCommand.Parameters.AddRange(aspParams)
      ' Execute
      scCommand.ExecuteNonQuery()
    End Using
  Catch ex As System.Threading.ThreadAbortException
    Throw
  Catch ex As Exception
    Throw New ApplicationException("clsRalbetoDbCreditLines.Delete: Error deleting data from table ""CreditLines"": " & ex.Message, ex)
  End Try
	End Sub

	''' <summary>Overload 4: Delete using an existing connection and transaction, left open by caller.</summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCreditLineID As Int32)
  Try
    ' Create command
    Const sSql As String = "DELETE FROM [CreditLines]" & _
      " WHERE [CreditLineID] = @CreditLineID"
    ' The transaction must belong to scConnection; commit or rollback is left to the caller.
    Using scCommand As New SqlClient.SqlCommand(sSql, scConnection, stTransaction)
      scCommand.CommandTimeout = 15
      ' Add parameter
  scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)
      ' Execute
      scCommand.ExecuteNonQuery()
    End Using
  Catch ex As System.Threading.ThreadAbortException
    Throw
  Catch ex As Exception
    Throw New ApplicationException("clsRalbetoDbCreditLines.Delete: Error deleting data from table ""CreditLines"": " & ex.Message, ex)
  End Try
	End Sub

	''' <summary>Overload 5: Delete using an existing connection and transaction, left open by caller.</summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
  ' Same filter rules as overload 1, run inside the caller's transaction, so the delete only lasts
  ' if the caller commits.
  Try
    ' Build SQL
  Dim sSql As String
    Dim spParam As SqlParameter
    Dim alsFields As New List(Of String)
    sSql = "DELETE FROM [CreditLines]"
    For Each spParam In aspParams
      ' ParamName cannot be zero length
      If spParam.ParameterName.StartsWith("@") = False Then
        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
      End If
      ' Append to field list
      alsFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
    Next
    ' Add condition?
    If alsFields.Count > 0 Then sSql &= " WHERE " & String.Join(" AND ", alsFields.ToArray)
    ' Create command
    Using scCommand As New SqlClient.SqlCommand(sSql, scConnection, stTransaction)
      scCommand.CommandTimeout = 15
      ' Add parameters
      scCommand.Parameters.AddRange(aspParams)
      ' Execute
      scCommand.ExecuteNonQuery()
    End Using
  Catch ex As System.Threading.ThreadAbortException
    Throw
  Catch ex As Exception
    Throw New ApplicationException("clsRalbetoDbCreditLines.Delete: Error deleting data from table ""CreditLines"": " & ex.Message, ex)
  End Try
	End Sub

#End Region

#Region " Select "

	''' <summary>Look up the first matching DataRow object in the supplied DataTable object using the supplied filter, or Nothing if no match found.</summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtCreditLines, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCreditLines
    ' Select matching row(s) from the DataTable
    Dim alsFields As New List(Of String)
    ' Builds a DataTable.Select filter expression, not SQL. The values are written into the text,
    ' and the parameters are only used to carry names and values.
    Try
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        ' ParamName cannot be zero length
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Append to field list
        Select Case True
          ' Cases are tested in order and the first match wins. Strings come before IsNumeric, so
          ' a value of "12" is compared as the text '12'.
          Case TypeOf spParam.Value Is String
            ' Single quotes are doubled to escape them in the filter. For example O'Neil becomes
            ' 'O''Neil'.
            alsFields.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
          Case TypeOf spParam.Value Is Boolean
            ' Concatenating a Boolean gives "True" or "False", which the filter syntax accepts.
            alsFields.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
          Case TypeOf spParam.Value Is Date
            alsFields.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
          Case IsNumeric(spParam.Value)
            ' Invariant culture keeps '.' as the decimal separator. For example 2.5 gives
            ' "RequestedQuantity = 2.5" even where the local culture writes 2,5.
            alsFields.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
          Case TypeOf spParam.Value Is System.Guid
            alsFields.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
          ' DBNull, as produced by ParamAcceptedQuantity for no value, falls through to here, so a
          ' null column cannot be matched this way.
          Case Else
            ' Unrecognised datatype
            Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End Select
      Next
      ' With no parameters the filter is empty and Select returns every row, so the first row of
      ' the table comes back.
      Dim adrRows() As clsRalbetoDrCreditLines = DirectCast(dtTable.Select(String.Join(" AND ", alsFields.ToArray)), clsRalbetoDrCreditLines())
      If adrRows Is Nothing OrElse adrRows.Length = 0 Then Return Nothing
      ' Only the first match is returned; any others are ignored.
      Return adrRows(0)
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditLines.LookupDataRowFromTable: Error filtering data in table ""CreditLines"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>Select matching rows from the supplied typed DataTable object into a new typed DataTable object, filtering results by the supplied parameters.</summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtCreditLines, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditLines
    ' Select matching row(s) from the DataTable
    Dim dtResult As clsRalbetoDtCreditLines
    Dim alsFields As New List(Of String)
    Dim spParam As SqlParameter
    Dim adrRows() As clsRalbetoDrCreditLines
    Dim drCurrent As clsRalbetoDrCreditLines
    Try
      ' The result is a separate table, and the rows in dtTable are left where they are.
      dtResult = New clsRalbetoDtCreditLines
      For Each spParam In aspParams
        ' ParamName cannot be zero length
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Append to field list
        Select Case True
          Case TypeOf spParam.Value Is String
            alsFields.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
          Case TypeOf spParam.Value Is Boolean
            alsFields.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
          Case TypeOf spParam.Value Is Date
            alsFields.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
          Case IsNumeric(spParam.Value)
            alsFields.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
          Case TypeOf spParam.Value Is System.Guid
            alsFields.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
          Case Else
            ' Unrecognised datatype
            Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End Select
      Next
      adrRows = DirectCast(dtTable.Select(String.Join(" AND ", alsFields.ToArray)), clsRalbetoDrCreditLines())
      If Not adrRows Is Nothing Then
        For Each drCurrent In adrRows
          ' ImportRow copies the values and row state into dtResult, so later edits to the result
          ' do not touch the source row.
          dtResult.ImportRow(drCurrent)
        Next
      End If
  Catch ex As System.Threading.ThreadAbortException
    Throw
  Catch ex As Exception
    Throw New ApplicationException("clsRalbetoDbCreditLines.LookupDataTableFromTable: Error filtering data in table ""CreditLines"": " & ex.Message, ex)
  End Try
    ' An empty table, not Nothing, is returned when nothing matches.
    Return dtResult
  End Function

#End Region

#Region " Parameters "

	''' <summary>Create a new SqlParameter object for the CreditLineID column.</summary>
	Friend Shared Function ParamCreditLineID(ByVal intCreditLineID As Int32) As SqlParameter
		' The SQL type is set explicitly instead of being inferred from the value.
		Return New SqlParameter With {.ParameterName = "@CreditLineID", .SqlDbType = SqlDbType.Int, .Value = intCreditLineID}
	End Function

	''' <summary>Create a new SqlParameter object for the CreditID column.</summary>
	Friend Shared Function ParamCreditID(ByVal intCreditID As Int32) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@CreditID", .SqlDbType = SqlDbType.Int, .Value = intCreditID}
  End Function

	''' <summary>Create a new SqlParameter object for the ProductID column.</summary>
	Friend Shared Function ParamProductID(ByVal intProductID As Int32) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@ProductID", .SqlDbType = SqlDbType.Int, .Value = intProductID}
  End Function

	''' <summary>Create a new SqlParameter object for the RequestedQuantity column.</summary>
	Friend Shared Function ParamRequestedQuantity(ByVal decRequestedQuantity As Decimal) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@RequestedQuantity", .SqlDbType = SqlDbType.Decimal, .Value = decRequestedQuantity}
  End Function

	''' <summary>Create a new SqlParameter object for the RequestedLineTotalExTax column.</summary>
	Friend Shared Function ParamRequestedLineTotalExTax(ByVal decRequestedLineTotalExTax As Decimal) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@RequestedLineTotalExTax", .SqlDbType = SqlDbType.Decimal, .Value = decRequestedLineTotalExTax}
  End Function

	''' <summary>Create a new SqlParameter object for the AcceptedQuantity column.</summary>
	Friend Shared Function ParamAcceptedQuantity(ByVal decAcceptedQuantity As Nullable(Of Decimal)) As SqlParameter
    Dim spParam As New SqlParameter
		spParam.ParameterName = "@AcceptedQuantity"
		spParam.SqlDbType = SqlDbType.Decimal
		' A Value of Nothing is treated as a parameter that was not supplied, while DBNull.Value
		' is sent as SQL NULL.
		If decAcceptedQuantity.HasValue = False Then
    spParam.Value = DBNull.Value
    Else
      spParam.Value = decAcceptedQuantity
    End If
    Return spParam
  End Function

	''' <summary>Create a new SqlParameter object for the AcceptedLineTotalExTax column.</summary>
	Friend Shared Function ParamAcceptedLineTotalExTax(ByVal decAcceptedLineTotalExTax As Nullable(Of Decimal)) As SqlParameter
    Dim spParam As New SqlParameter
		spParam.ParameterName = "@AcceptedLineTotalExTax"
		spParam.SqlDbType = SqlDbType.Decimal
		' No value maps to DBNull.Value for the same reason as in ParamAcceptedQuantity.
		If decAcceptedLineTotalExTax.HasValue = False Then
    spParam.Value = DBNull.Value
    Else
      spParam.Value = decAcceptedLineTotalExTax
    End If
    Return spParam
  End Function

#End Region

End Class
