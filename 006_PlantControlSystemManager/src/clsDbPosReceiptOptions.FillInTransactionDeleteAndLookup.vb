' Reads, deletes and filters PosReceiptOptions rows, builds typed SQL parameters for its four
' columns, and copies one receipt's options under another name. The ParamArray methods take
' parameters from the Param and LikeParam factories and use each parameter name without its @ as
' the column name, so a factory's name must match its column. FillLike and FillLikeSort compare
' string values with LIKE and others with =. Delete always uses =. The Lookup functions turn the
' same parameters into a DataTable.Select filter over rows already in memory. All but
' CopyReceiptOptions rethrow thread aborts unchanged and wrap other errors in an
' ApplicationException holding the original.
Partial Friend NotInheritable Class clsDbPosReceiptOptions

  '****************************************************************************
  'SELECT
  '****************************************************************************

  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSQL As String
      Dim pa As SqlClient.SqlParameter
      Dim astrWhere As New List(Of String)

      strSQL = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
      ' Builds one WHERE term per parameter, joined with AND. With no parameters the SELECT has no
      ' WHERE and returns every row. For example, LikeParamReceiptName("Bar") with
      ' ParamReceiptOptionSortOrder(3) gives "[ReceiptName] LIKE @ReceiptName AND
      ' [ReceiptOptionSortOrder] = @ReceiptOptionSortOrder".
      For Each pa In aspParams
        ' The name without @ becomes the column name and the full name stays the placeholder, so a
        ' name lacking @ is rejected before any SQL is sent.
        If Not pa.ParameterName.StartsWith("@"c) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pa.ParameterName)
        End If
        ' Any String value gets LIKE, including one from ParamReceiptName, so a % or _ inside a
        ' plain value also acts as a wildcard. Integer and Boolean values get =.
        If TypeOf pa.Value Is String Then
          ' Trim strips @ from both ends of the name, and the bracketed result must be a real
          ' column of PosReceiptOptions or the server rejects the query.
          astrWhere.Add("[" & pa.ParameterName.Trim("@"c) & "] LIKE " & pa.ParameterName)
        Else
          astrWhere.Add("[" & pa.ParameterName.Trim("@"c) & "] = " & pa.ParameterName)
        End If
      Next pa
      If astrWhere.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
      End If

      Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmSelect.CommandTimeout = 30
        ' The same parameter objects supply the values, so their names must equal the placeholders
        ' written into the WHERE clause above.
        cmSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
          ' Fill adds the result to the dataset's "PosReceiptOptions" table and creates that table
          ' if it is absent. Rows already in it are not cleared first.
          daAdapter.Fill(dsDataSet, "PosReceiptOptions")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Filters exactly like FillLike and then appends an ORDER BY after any WHERE clause, so the
  ''' server's order decides the order in which rows are added to the dataset table.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSQL As String
      Dim pa As SqlClient.SqlParameter
      Dim astrWhere As New List(Of String)

      strSQL = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
      For Each pa In aspParams
        If Not pa.ParameterName.StartsWith("@"c) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pa.ParameterName)
        End If
        If TypeOf pa.Value Is String Then
          astrWhere.Add("[" & pa.ParameterName.Trim("@"c) & "] LIKE " & pa.ParameterName)
        Else
          astrWhere.Add("[" & pa.ParameterName.Trim("@"c) & "] = " & pa.ParameterName)
        End If
      Next pa
      If astrWhere.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
      End If
      ' strOrderBy is inserted as SQL text, so it must be a valid list such as
      ' "[ReceiptOptionSortOrder], [ReceiptOptionName]".
      strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmSelect.CommandTimeout = 30
        cmSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
          daAdapter.Fill(dsDataSet, "PosReceiptOptions")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Selects by exact match on both ReceiptName and ReceiptOptionName, on the caller's open
  ''' connection and within its transaction.
  ''' </summary>
  Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strReceiptName As String, ByVal strReceiptOptionName As String)
    Try
      Dim strSQL As String
      strSQL = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]" &
               " WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"

      Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmSelect.CommandTimeout = 30
        ' AddWithValue infers the parameter type from the String value, unlike the factories
        ' below, which set VarChar explicitly.
        cmSelect.Parameters.AddWithValue("@ReceiptName", strReceiptName)
        cmSelect.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
          daAdapter.Fill(dsDataSet, "PosReceiptOptions")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
    End Try
  End Sub

  '****************************************************************************
  'DELETE
  '****************************************************************************

  Friend Shared Sub Delete(ByVal strReceiptName As String, ByVal strReceiptOptionName As String)
    Try
      Dim strSQL As String
      strSQL = "DELETE FROM [PosReceiptOptions] WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"

      ' Opens its own connection from Connection.PcsConnectionString, so this delete runs outside
      ' any caller transaction and takes effect as soon as it executes.
      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using cmDelete As New SqlClient.SqlCommand(strSQL, scConnection)
          cmDelete.CommandTimeout = 30
          cmDelete.Parameters.AddWithValue("@ReceiptName", strReceiptName)
          cmDelete.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
          ' Removes every row with this ReceiptName and ReceiptOptionName pair. Finding no
          ' matching row is not an error.
          cmDelete.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosReceiptOptions.Delete: Error deleting data from table ""PosReceiptOptions"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes the rows that match all given parameters, using = for every type. A LikeParam value
  ''' such as "%Bar%" therefore matches only that literal text. With no parameters the DELETE has no
  ''' WHERE and removes every row in the table.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSQL As String
      Dim pa As SqlClient.SqlParameter
      Dim astrWhere As New List(Of String)

      strSQL = "DELETE FROM [PosReceiptOptions]"

      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        ' The connection is opened before the parameter names are checked, so a bad name fails
        ' after the open. The Using block still disposes the connection.
        scConnection.Open()
        For Each pa In aspParams
          If Not pa.ParameterName.StartsWith("@"c) Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pa.ParameterName)
          End If
          astrWhere.Add("[" & pa.ParameterName.Trim("@"c) & "] = " & pa.ParameterName)
        Next pa
        If astrWhere.Count > 0 Then
          strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
        End If

        Using cmDelete As New SqlClient.SqlCommand(strSQL, scConnection)
          cmDelete.CommandTimeout = 30
          cmDelete.Parameters.AddRange(aspParams)
          cmDelete.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosReceiptOptions.Delete: Error deleting data from table ""PosReceiptOptions"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Uses a connection the caller has already opened and still owns. No transaction is passed, so
  ''' this fails if that connection has a pending local transaction, because SqlClient requires the
  ''' command to be enlisted in it.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String, ByVal strReceiptOptionName As String)
    Try
      Dim strSQL As String
      strSQL = "DELETE FROM [PosReceiptOptions] WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"

      Using cmDelete As New SqlClient.SqlCommand(strSQL, scConnection)
        cmDelete.CommandTimeout = 30
        cmDelete.Parameters.AddWithValue("@ReceiptName", strReceiptName)
        cmDelete.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
        cmDelete.ExecuteNonQuery()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosReceiptOptions.Delete: Error deleting data from table ""PosReceiptOptions"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Builds the same all-= WHERE clause as the connection-less ParamArray Delete, but on the
  ''' caller's open connection. Empty parameters delete every row.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSQL As String
      Dim pa As SqlClient.SqlParameter
      Dim astrWhere As New List(Of String)

      strSQL = "DELETE FROM [PosReceiptOptions]"
      For Each pa In aspParams
        If Not pa.ParameterName.StartsWith("@"c) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pa.ParameterName)
        End If
        astrWhere.Add("[" & pa.ParameterName.Trim("@"c) & "] = " & pa.ParameterName)
      Next pa
      If astrWhere.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
      End If

      Using cmDelete As New SqlClient.SqlCommand(strSQL, scConnection)
        cmDelete.CommandTimeout = 30
        cmDelete.Parameters.AddRange(aspParams)
        cmDelete.ExecuteNonQuery()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosReceiptOptions.Delete: Error deleting data from table ""PosReceiptOptions"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' The command joins stTransaction, so this delete is committed or rolled back with the caller's
  ''' other work. The transaction must belong to scConnection.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strReceiptName As String, ByVal strReceiptOptionName As String)
    Try
      Dim strSQL As String
      strSQL = "DELETE FROM [PosReceiptOptions] WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"

      Using cmDelete As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmDelete.CommandTimeout = 30
        cmDelete.Parameters.AddWithValue("@ReceiptName", strReceiptName)
        cmDelete.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
        cmDelete.ExecuteNonQuery()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosReceiptOptions.Delete: Error deleting data from table ""PosReceiptOptions"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Transactional form of the ParamArray delete. Every term uses =, and no parameters delete the
  ''' whole table inside the transaction.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSQL As String
      Dim pa As SqlClient.SqlParameter
      Dim astrWhere As New List(Of String)

      strSQL = "DELETE FROM [PosReceiptOptions]"
      For Each pa In aspParams
        If Not pa.ParameterName.StartsWith("@"c) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pa.ParameterName)
        End If
        astrWhere.Add("[" & pa.ParameterName.Trim("@"c) & "] = " & pa.ParameterName)
      Next pa
      If astrWhere.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
      End If

      Using cmDelete As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmDelete.CommandTimeout = 30
        cmDelete.Parameters.AddRange(aspParams)
        cmDelete.ExecuteNonQuery()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosReceiptOptions.Delete: Error deleting data from table ""PosReceiptOptions"": " & ex.Message, ex)
    End Try
  End Sub

  '****************************************************************************
  'DATA LOOKUP METHODS
  '****************************************************************************

  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosReceiptOptions, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosReceiptOptions
    Dim astrWhere As New List(Of String)
    Try
      Dim pa As SqlClient.SqlParameter
      ' Builds a DataTable.Select filter expression, not SQL. The column name is the parameter
      ' name minus its @, and each value is written as a literal in the expression syntax.
      For Each pa In aspParams
        If Not pa.ParameterName.StartsWith("@"c) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pa.ParameterName)
        End If
        If TypeOf pa.Value Is String Then
          ' Single quotes are doubled so the text stays one literal: O'Brien becomes ReceiptName =
          ' 'O''Brien'. A LikeParam value keeps its % signs and is compared with =, so here it
          ' matches only that exact text.
          astrWhere.Add(pa.ParameterName.Substring(1) & " = " & "'" & CType(pa.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf pa.Value Is Boolean Then
          ' CType(True, String) gives "True", which the expression parser reads as a Boolean, as
          ' in ReceiptOptionValue = True.
          astrWhere.Add(pa.ParameterName.Substring(1) & " = " & CType(CBool(pa.Value), String))
        ElseIf TypeOf pa.Value Is DateTime Then
          ' Dates go between # signs in month/day/year order with invariant formatting, which
          ' keeps the literal independent of the current culture.
          astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, pa.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", pa.Value))
        ElseIf IsNumeric(pa.Value) Then
          ' Numbers are formatted with the invariant culture so a decimal separator is always a
          ' dot, as in ReceiptOptionSortOrder = 3.
          astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, pa.ParameterName.Substring(1) & " = {0}", pa.Value))
        ElseIf TypeOf pa.Value Is System.Guid Then
          astrWhere.Add(pa.ParameterName.Substring(1) & " = '" & DirectCast(pa.Value, System.Guid).ToString & "'")
        Else
          ' Any other value type is rejected. For example, ParamReceiptOptionSortOrder(Nothing)
          ' carries DBNull.Value, which fails every test above and ends here.
          Throw New ApplicationException("Cannot select by data type '" & pa.Value.GetType.ToString & "' on field [" & pa.ParameterName.Substring(1) & "]")
        End If
      Next pa

      ' A row is returned only if it satisfies every term at once.
      Dim adrFound() As clsDrPosReceiptOptions = dtTable.Select(String.Join(" AND ", astrWhere.ToArray))
      ' Only the first match is returned, and any further matches are ignored. Nothing means no
      ' row matched.
      If adrFound Is Nothing OrElse adrFound.Length = 0 Then
        Return Nothing
      Else
        Return adrFound(0)
      End If

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosReceiptOptions.LookupDataRowFromTable: Error filtering data in table ""PosReceiptOptions"": " & ex.Message, ex)
    End Try
  End Function

  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosReceiptOptions, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosReceiptOptions
    Dim astrWhere As New List(Of String)
    Try
      Dim pa As SqlClient.SqlParameter
      ' The result is a new, separate table. ImportRow copies each match with its values and row
      ' state, so edits to the returned rows leave dtTable unchanged.
      Dim dtReturn As New clsDtPosReceiptOptions
      For Each pa In aspParams
        If Not pa.ParameterName.StartsWith("@"c) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pa.ParameterName)
        End If
        If TypeOf pa.Value Is String Then
          astrWhere.Add(pa.ParameterName.Substring(1) & " = " & "'" & CType(pa.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf pa.Value Is Boolean Then
          astrWhere.Add(pa.ParameterName.Substring(1) & " = " & CType(CBool(pa.Value), String))
        ElseIf TypeOf pa.Value Is DateTime Then
          astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, pa.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", pa.Value))
        ElseIf IsNumeric(pa.Value) Then
          astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, pa.ParameterName.Substring(1) & " = {0}", pa.Value))
        ElseIf TypeOf pa.Value Is System.Guid Then
          astrWhere.Add(pa.ParameterName.Substring(1) & " = '" & pa.Value.ToString & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & pa.Value.GetType.ToString & "' on field [" & pa.ParameterName.Substring(1) & "]")
        End If
      Next pa

      Dim adrFound() As clsDrPosReceiptOptions = dtTable.Select(String.Join(" AND ", astrWhere.ToArray))
      If adrFound IsNot Nothing Then
        For Each drFound As clsDrPosReceiptOptions In adrFound
          dtReturn.ImportRow(drFound)
        Next drFound
      End If
      Return dtReturn

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosReceiptOptions.LookupDataTableFromTable: Error filtering data in table ""PosReceiptOptions"": " & ex.Message, ex)
    End Try
  End Function

  '****************************************************************************
  'Parameter Factories
  '****************************************************************************

  Friend Shared Function ParamReceiptName(ByVal strReceiptName As String) As SqlClient.SqlParameter
    Dim spParameter As New SqlClient.SqlParameter
    ' The name must stay "@ReceiptName", because the ParamArray methods derive the column
    ' [ReceiptName] from it.
    spParameter.ParameterName = "@ReceiptName"
    spParameter.SqlDbType = SqlDbType.VarChar
    spParameter.Value = strReceiptName
    Return spParameter
  End Function

  ''' <summary>
  ''' Wraps the text in % for a contains match and escapes a literal %, _ or [ as [%], [_] or
  ''' [[]: "10%" becomes "%10[%]%". Only FillLike and FillLikeSort use LIKE; the Delete overloads
  ''' would compare this value with =.
  ''' </summary>
  Friend Shared Function LikeParamReceiptName(ByVal strReceiptName As String) As SqlClient.SqlParameter
    Dim spParameter As New SqlClient.SqlParameter
    spParameter.ParameterName = "@ReceiptName"
    spParameter.SqlDbType = SqlDbType.VarChar
    spParameter.Value = "%" & EscapeLikeWildcards(strReceiptName) & "%"
    Return spParameter
  End Function

  Friend Shared Function ParamReceiptOptionName(ByVal strReceiptOptionName As String) As SqlClient.SqlParameter
    Dim spParameter As New SqlClient.SqlParameter
    spParameter.ParameterName = "@ReceiptOptionName"
    spParameter.SqlDbType = SqlDbType.VarChar
    spParameter.Value = strReceiptOptionName
    Return spParameter
  End Function

  Friend Shared Function LikeParamReceiptOptionName(ByVal strReceiptOptionName As String) As SqlClient.SqlParameter
    Dim spParameter As New SqlClient.SqlParameter
    spParameter.ParameterName = "@ReceiptOptionName"
    spParameter.SqlDbType = SqlDbType.VarChar
    ' Wraps and escapes the option name the same way LikeParamReceiptName does for the receipt
    ' name.
    spParameter.Value = "%" & EscapeLikeWildcards(strReceiptOptionName) & "%"
    Return spParameter
  End Function

  Friend Shared Function ParamReceiptOptionSortOrder(ByVal intReceiptOptionSortOrder As Integer?) As SqlClient.SqlParameter
    Dim spParameter As New SqlClient.SqlParameter
    spParameter.ParameterName = "@ReceiptOptionSortOrder"
    spParameter.SqlDbType = SqlDbType.Int
    ' A missing sort order is sent as DBNull.Value, and a present one as its Integer value.
    If Not intReceiptOptionSortOrder.HasValue Then
      spParameter.Value = DBNull.Value
    Else
      spParameter.Value = intReceiptOptionSortOrder
    End If
    Return spParameter
  End Function

  Friend Shared Function ParamReceiptOptionValue(ByVal blnReceiptOptionValue As Boolean) As SqlClient.SqlParameter
    Dim spParameter As New SqlClient.SqlParameter
    spParameter.ParameterName = "@ReceiptOptionValue"
    ' Sent as SQL bit. FillLike compares a Boolean with =, and the Lookup functions write it as
    ' True or False.
    spParameter.SqlDbType = SqlDbType.Bit
    spParameter.Value = blnReceiptOptionValue
    Return spParameter
  End Function

  '****************************************************************************
  'CUSTOM QUERIES 
  '****************************************************************************

  ''' <summary>
  ''' Copies all the Receipt Options from one Receipt name to another.
  ''' </summary>
  ''' <param name="scConnection">Database connection</param>
  ''' <param name="stTransaction">Database transaction.</param>
  ''' <param name="strSource">Source Receipt name</param>
  ''' <param name="strDest">Destination receipt name.</param>
  Friend Shared Sub CopyReceiptOptions(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                                       ByVal strSource As String, ByVal strDest As String)
    ' Has no Try block, so errors here reach the caller as the original exceptions, unlike in the
    ' other database methods.
    Dim strSQL As String

    ' The destination's existing options are deleted first so that after the insert it holds
    ' exactly the source's options. If strSource equals strDest, this delete also removes the
    ' source rows, so the insert copies nothing and the receipt ends with no options.
    strSQL = "DELETE FROM [PosReceiptOptions] WHERE [ReceiptName] = @ReceiptName"
    ' Both commands run in the caller's transaction, so rolling it back restores the destination's
    ' old options as well.
    Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
      cmCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strDest
      cmCommand.ExecuteNonQuery()
    End Using

    ' INSERT ... SELECT copies every source row on the server in one statement and replaces only
    ' ReceiptName with @NewReceiptName.
    strSQL = "INSERT INTO [PosReceiptOptions] ([ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue]) " &
             "SELECT @NewReceiptName, [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions] WHERE [ReceiptName] = @OldReceiptName"
    Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
      cmCommand.Parameters.Add("@OldReceiptName", SqlDbType.VarChar).Value = strSource
      cmCommand.Parameters.Add("@NewReceiptName", SqlDbType.VarChar).Value = strDest
      cmCommand.ExecuteNonQuery()
    End Using

  End Sub

End Class
