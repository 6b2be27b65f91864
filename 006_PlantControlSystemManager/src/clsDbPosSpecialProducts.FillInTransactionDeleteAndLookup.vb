' Reads, deletes and filters rows of the PosSpecialProducts table, and builds typed SqlParameter
' objects for those calls. Each Param function names its parameter after a column with a leading
' '@'. The Fill and Delete methods strip that '@' to write the column condition, so a parameter's
' name decides which column it filters. Fill methods load into a DataSet table named
' PosSpecialProducts through the caller's connection and transaction, while the Delete overloads
' either open their own connection or use the caller's. The Lookup functions filter a typed table
' already in memory. Errors other than a thread abort are rethrown as ApplicationException with
' the original as inner exception.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic


Partial Friend NotInheritable Class clsDbPosSpecialProducts

  ''' <summary>
  ''' Loads the rows that match every parameter (each tested with '=', joined with AND) into
  ''' dsDataSet, ordered by the term OrderByTerm builds from strOrderBy; with no parameters no WHERE
  ''' clause is written and all rows are loaded.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal ParamArray aspParams() As SqlParameter)
    Try
      ' Build SQL statement and column list to select all data from table
      Dim strSQL As String
      strSQL = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

      Dim aryWhere As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        ' A name without '@' would not match the placeholder written into the SQL, so it is
        ' rejected before any SQL runs.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Trim removes '@' from both ends, so '@SpecialProductQuantity' yields
        ' '[SpecialProductQuantity] = @SpecialProductQuantity'; the part after '@' must therefore
        ' be a real column name.
        aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If aryWhere.Count > 0 Then
        ' Two parameters, say SpecialID and Quantity, give 'WHERE [SpecialProductSpecialID] =
        ' @SpecialProductSpecialID AND [SpecialProductQuantity] = @SpecialProductQuantity'.
        strSQL += " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If
      ' strOrderBy is added as written, so it must be a valid ORDER BY list such as
      ' "[SpecialProductQuantity] DESC".
      strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

      ' The command joins the caller's transaction, so the read sees that transaction's own
      ' uncommitted changes; SqlDataAdapter.Fill opens a closed connection itself and closes it
      ' again afterwards.
      Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSelect.CommandTimeout = 30
        ' The caller's SqlParameter objects are attached as they are, and SqlClient lets a
        ' parameter belong to only one command's collection at a time, so build fresh parameters
        ' for each call.
        cmSelect.Parameters.AddRange(aspParams)
        Using daTable As New SqlDataAdapter(cmSelect)
          ' Rows are added to the DataSet table named PosSpecialProducts, which the adapter
          ' creates when absent; rows already in that table are not cleared first.
          daTable.Fill(dsDataSet, "PosSpecialProducts")
        End Using
      End Using
    Catch eExc As System.Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so it is not wrapped; any other error is wrapped with
      ' the table name and kept as the inner exception.
      Throw
    Catch ex As Exception
      If 1 = 1 Then
        Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & _
          ex.Message, ex)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Same filter as FillSort but without ordering, and a String-valued parameter is compared with
  ''' LIKE: ParamSpecialProductProductCode's value has no '%', so it only matches the whole column
  ''' value unless it holds wildcard characters itself, while LikeParamSpecialProductProductCode's
  ''' value matches anywhere in the column.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter)
    Try
      ' Build SQL statement and column list to select all data from table
      Dim strSQL As String
      strSQL = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

      Dim aryWhere As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The choice follows the value's runtime type, not its SqlDbType, so Guid and Decimal
        ' values still get '='.
        If TypeOf spParam.Value Is String Then
          aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryWhere.Count > 0 Then
        strSQL += " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If

      Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSelect.CommandTimeout = 30
        cmSelect.Parameters.AddRange(aspParams)
        Using daTable As New SqlDataAdapter(cmSelect)
          daTable.Fill(dsDataSet, "PosSpecialProducts")
        End Using
      End Using
    Catch eExc As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      If 1 = 1 Then
        Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & _
          ex.Message, ex)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Applies FillLike's LIKE-or-equals rules and FillSort's ORDER BY, appended after the WHERE
  ''' clause as SQL requires.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                           ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter)
    Try
      ' Build SQL statement and column list to select all data from table
      Dim strSQL As String
      strSQL = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"

      Dim aryWhere As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryWhere.Count > 0 Then
        strSQL += " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If
      strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSelect.CommandTimeout = 30
        cmSelect.Parameters.AddRange(aspParams)
        Using daTable As New SqlDataAdapter(cmSelect)
          daTable.Fill(dsDataSet, "PosSpecialProducts")
        End Using
      End Using
    Catch eExc As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      If 1 = 1 Then
        Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & _
          ex.Message, ex)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Loads the rows whose SpecialProductID equals guidSpecialProductID into dsDataSet inside the
  ''' caller's transaction.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                          ByVal scConnection As SqlConnection, _
                          ByVal stTransaction As SqlTransaction, _
                          ByVal guidSpecialProductID As Guid)
    Try
      ' Build SQL statement and column list to select desired data from table
      Dim strSQL As String
      strSQL = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID"

      Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSelect.CommandTimeout = 30
        ' AddWithValue infers UniqueIdentifier from the Guid value.
        cmSelect.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)

        Using daTable As New SqlDataAdapter(cmSelect)
          daTable.Fill(dsDataSet, "PosSpecialProducts")
        End Using
      End Using
    Catch eExc As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      If 1 = 1 Then
        Throw New ApplicationException("clsDbPosSpecialProducts.Fill: Error retrieving data from table ""PosSpecialProducts"": " & _
          ex.Message, ex)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Deletes by key on a connection it opens itself from modGlobals.Connection.PcsConnectionString,
  ''' so the delete commits on its own and cannot join a caller's transaction.
  ''' </summary>
  Friend Shared Sub Delete(ByVal guidSpecialProductID As Guid)
    Try
      Dim strSQL As String
      'Build a delete SQL string for use later
      strSQL = "DELETE FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID"

      'Create a new connection and open it
      Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()

        'Create New SQL Command with Connection and SQL statement strings
        Using cmDelete As New SqlCommand(strSQL, cnConnection)
          cmDelete.CommandTimeout = 30
          cmDelete.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)
          'Execute Non Query which will not return any value
          cmDelete.ExecuteNonQuery()
        End Using

        'Close connection
        cnConnection.Close()
      End Using
    Catch eExc As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      If 1 = 1 Then
        Throw New ApplicationException("clsDbPosSpecialProducts.Delete: Error deleting data from table ""PosSpecialProducts"": " & _
          ex.Message, ex)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Deletes rows matching every parameter with '=' on its own connection; with an empty array no
  ''' WHERE clause is added and the statement removes every row of the table.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim aryWhere As New List(Of String)

      strSQL = "DELETE FROM [PosSpecialProducts]"

      Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        ' The connection is opened before the names are checked, so a rejected name still opens
        ' and then disposes a connection.
        cnConnection.Open()     'Open the connection
        For Each spParam As SqlParameter In aspParams
          'Check parameters for leading '@' (scripting protection)
          If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          'Add WHERE statement
          aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        Next
        'Add WHERE Statement if Necesary
        If aryWhere.Count > 0 Then strSQL += " WHERE " & Join(aryWhere.ToArray, " AND ")

        Using cmDelete As New SqlCommand(strSQL, cnConnection)
          cmDelete.CommandTimeout = 30
          cmDelete.Parameters.AddRange(aspParams)
          cmDelete.ExecuteNonQuery()
        End Using
        'Close Connection
        cnConnection.Close()
      End Using
    Catch eExc As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      If 1 = 1 Then
        Throw New ApplicationException("clsDbPosSpecialProducts.Delete: Error deleting data from table ""PosSpecialProducts"": " & _
          ex.Message, ex)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Runs on the caller's connection, which must already be open because ExecuteNonQuery does not
  ''' open it; no transaction is set, so SqlClient rejects the command if that connection has a
  ''' pending local transaction.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                          ByVal guidSpecialProductID As Guid)
    Try
      Dim strSQL As String
      'Build a delete SQL string for use later
      strSQL = "DELETE FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID"
      'Create New SQL Command with Connection and SQL statement strings
      Using cmDelete As New SqlCommand(strSQL, scConnection)
        cmDelete.CommandTimeout = 30
        cmDelete.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)
        'Execute Non Query which will not return any value
        cmDelete.ExecuteNonQuery()
      End Using
    Catch eExc As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      If 1 = 1 Then
        Throw New ApplicationException("clsDbPosSpecialProducts.Delete: Error deleting data from table ""PosSpecialProducts"": " & _
          ex.Message, ex)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Parameter-driven delete on the caller's open connection with no transaction; as in the other
  ''' parameter overloads, an empty array deletes every row.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim aryWhere As New List(Of String)

      strSQL = "DELETE FROM [PosSpecialProducts]"

      For Each spParam As SqlParameter In aspParams
        'Check parameters for leading '@' (scripting protection)
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        'Add WHERE statement
        aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      'Add WHERE Statement if Necesary
      If aryWhere.Count > 0 Then strSQL += " WHERE " & Join(aryWhere.ToArray, " AND ")

      Using cmDelete As New SqlCommand(strSQL, scConnection)
        cmDelete.CommandTimeout = 30
        cmDelete.Parameters.AddRange(aspParams)
        cmDelete.ExecuteNonQuery()
      End Using

    Catch eExc As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      If 1 = 1 Then
        Throw New ApplicationException("clsDbPosSpecialProducts.Delete: Error deleting data from table ""PosSpecialProducts"": " & _
          ex.Message, ex)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Key delete enlisted in the caller's transaction, so it is undone if the caller rolls back.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                           ByVal guidSpecialProductID As Guid)
    Try
      Dim strSQL As String
      'Build a delete SQL string for use later
      strSQL = "DELETE FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID"
      'Create New SQL Command with Connection and SQL statement strings
      Using cmDelete As New SqlCommand(strSQL, scConnection, stTransaction)
        cmDelete.CommandTimeout = 30
        cmDelete.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)
        'Execute Non Query which will not return any value
        cmDelete.ExecuteNonQuery()
      End Using
    Catch eExc As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      If 1 = 1 Then
        Throw New ApplicationException("clsDbPosSpecialProducts.Delete: Error deleting data from table ""PosSpecialProducts"": " & _
          ex.Message, ex)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Parameter-driven delete inside the caller's transaction; WHERE rules, including the
  ''' empty-array case, match the other parameter overloads.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim aryWhere As New List(Of String)

      strSQL = "DELETE FROM [PosSpecialProducts]"

      For Each spParam As SqlParameter In aspParams
        'Check parameters for leading '@' (scripting protection)
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        'Add WHERE statement
        aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      'Add WHERE Statement if Necesary
      If aryWhere.Count > 0 Then strSQL += " WHERE " & Join(aryWhere.ToArray, " AND ")

      Using cmDelete As New SqlCommand(strSQL, scConnection, stTransaction)
        cmDelete.CommandTimeout = 30
        cmDelete.Parameters.AddRange(aspParams)
        cmDelete.ExecuteNonQuery()
      End Using

    Catch eExc As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      If 1 = 1 Then
        Throw New ApplicationException("clsDbPosSpecialProducts.Delete: Error deleting data from table ""PosSpecialProducts"": " & _
          ex.Message, ex)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Searches a table already loaded in memory with DataTable.Select instead of the database and
  ''' returns the first row Select yields, or Nothing when none match; with no parameters the filter
  ''' is empty, Select returns every row and so the table's first row comes back.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosSpecialProducts, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsDrPosSpecialProducts
    Dim aryWhere As New List(Of String)
    Try
      For Each spParam As SqlParameter In aspParams
        'Check parameters for leading '@' (scripting protection)
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        'Add WHERE statement
        If TypeOf spParam.Value Is System.String Then
          ' Values are written into a Select filter expression rather than bound, so strings are
          ' quoted with embedded quotes doubled: O'Neil becomes 'O''Neil'. String is tested before
          ' IsNumeric so a code like "123" is still compared as quoted text. Substring(1) drops
          ' only the leading '@', and the column name is left unbracketed.
          aryWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is System.Boolean Then
          aryWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
        ElseIf TypeOf spParam.Value Is System.DateTime Then
          ' The invariant culture fixes the month-first order and separators of the #...# date
          ' literal whatever the current culture is.
          aryWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                      spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' Invariant formatting writes a Decimal 2.5 as '2.5' even where the current culture uses
          ' a comma, which the filter parser needs.
          aryWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                       spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is System.Guid Then
          ' A Guid is written as a quoted string, which Select converts when comparing against a
          ' Guid column.
          aryWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
        Else
          ' DBNull.Value fails every test above and ends here, so a lookup cannot select on a null
          ' value.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      Dim adrFound() As clsDrPosSpecialProducts
      ' All conditions are joined with AND, so a row must satisfy every parameter.
      adrFound = CType(dtTable.Select(String.Join(" AND ", aryWhere.ToArray)), clsDrPosSpecialProducts())
      If adrFound Is Nothing OrElse adrFound.Length = 0 Then
        Return Nothing
      Else
        Return adrFound(0)
      End If
    Catch eExc As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      If 1 = 1 Then
        Throw New ApplicationException("clsDbPosSpecialProducts.LookupDataRowFromTable: Error filtering data in table ""PosSpecialProducts"": " & ex.Message, ex)
      End If
    End Try
  End Function

  ''' <summary>
  ''' Applies the same filter rules as LookupDataRowFromTable but copies every match into a new
  ''' table; ImportRow copies values and row state, so the source table is left unchanged, and an
  ''' empty filter copies all rows.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosSpecialProducts, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSpecialProducts
    Dim arySelect As New List(Of String)
    Try
      ' The parameterless constructor gives the new table its columns, which ImportRow needs in
      ' order to receive the values.
      Dim dtTarget As clsDtPosSpecialProducts = New clsDtPosSpecialProducts()

      For Each spParam As SqlParameter In aspParams
        'Check parameters for leading '@' (scripting protection)
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        'Add WHERE statement
        If TypeOf spParam.Value Is System.String Then
          arySelect.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is System.Boolean Then
          arySelect.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
        ElseIf TypeOf spParam.Value Is System.DateTime Then
          arySelect.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                      spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          arySelect.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                       spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is System.Guid Then
          arySelect.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      Dim adrFound() As clsDrPosSpecialProducts
      adrFound = CType(dtTable.Select(String.Join(" AND ", arySelect.ToArray)), clsDrPosSpecialProducts())
      If adrFound IsNot Nothing Then
        For Each drFind As clsDrPosSpecialProducts In adrFound
          dtTarget.ImportRow(drFind)
        Next
      End If

      Return dtTarget
    Catch eExc As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      If 1 = 1 Then
        Throw New ApplicationException("clsDbPosSpecialProducts.LookupDataTableFromTable: Error filtering data in table ""PosSpecialProducts"": " & ex.Message, ex)
      End If
    End Try
  End Function

  ''' <summary>
  ''' The parameter name equals the column name plus a leading '@', which the WHERE builders above
  ''' rely on; SqlDbType is set explicitly so it is not inferred from the value.
  ''' </summary>
  Friend Shared Function ParamSpecialProductID( _
        ByVal guidSpecialProductID As Guid) As SqlParameter
    Dim sqlParam As New SqlParameter()
    sqlParam.ParameterName = "@SpecialProductID"
    sqlParam.SqlDbType = SqlDbType.UniqueIdentifier
    sqlParam.Value = guidSpecialProductID
    Return sqlParam
  End Function

  Friend Shared Function ParamSpecialProductSpecialID( _
        ByVal guidSpecialProductSpecialID As Guid) As SqlParameter
    Dim sqlParam As New SqlParameter()
    sqlParam.ParameterName = "@SpecialProductSpecialID"
    sqlParam.SqlDbType = SqlDbType.UniqueIdentifier
    sqlParam.Value = guidSpecialProductSpecialID
    Return sqlParam
  End Function

  Friend Shared Function ParamSpecialProductProductCode( _
        ByVal strSpecialProductProductCode As String) As SqlParameter
    Dim sqlParam As New SqlParameter()
    sqlParam.ParameterName = "@SpecialProductProductCode"
    sqlParam.SqlDbType = SqlDbType.VarChar
    sqlParam.Value = strSpecialProductProductCode
    Return sqlParam
  End Function

  ''' <summary>
  ''' Builds a contains-search value for FillLike and FillLikeSort: the code goes through
  ''' EscapeLikeWildcards and is then wrapped in '%' on both sides. Given to the Lookup functions
  ''' instead, those '%' characters would be compared literally with '='.
  ''' </summary>
  Friend Shared Function LikeParamSpecialProductProductCode( _
    ByVal strSpecialProductProductCode As String) As SqlParameter
    Dim sqlParam As New SqlParameter()
    sqlParam.ParameterName = "@SpecialProductProductCode"
    sqlParam.SqlDbType = SqlDbType.VarChar
    sqlParam.Value = "%" & EscapeLikeWildcards(strSpecialProductProductCode) & "%"
    Return sqlParam
  End Function

  ''' <summary>
  ''' Decimal parameter for the quantity column; its name matches that column in the same way as the
  ''' other Param functions.
  ''' </summary>
  Friend Shared Function ParamSpecialProductQuantity( _
        ByVal decSpecialProductQuantity As Decimal) As SqlParameter
    Dim sqlParam As New SqlParameter()
    sqlParam.ParameterName = "@SpecialProductQuantity"
    sqlParam.SqlDbType = SqlDbType.Decimal
    sqlParam.Value = decSpecialProductQuantity
    Return sqlParam
  End Function

End Class
