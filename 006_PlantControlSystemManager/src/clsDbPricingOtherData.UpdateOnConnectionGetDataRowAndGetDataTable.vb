' Reads and updates rows of the PricingOtherData table, where five columns (code, minimum and
' maximum fat, minimum and maximum weight) pick out a row and a penalty column carries its value.
' The Update overloads run one UPDATE on a connection the caller supplies and keeps open,
' optionally inside the caller's transaction. The read methods open their own connection from
' modGlobals.Connection.PcsConnectionString, fill a clsDtPricingOtherData, and return either its
' first row or the whole table. Dynamic SET and WHERE clauses take their column names from the
' SqlParameter names with the '@' removed, and sort text must pass IsValidOrderBy before it is
' concatenated. All methods except IsValidOrderBy wrap failures in an ApplicationException that
' keeps the original as inner exception, and let ThreadAbortException through unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricingOtherData

  ''' <summary>
  ''' Updates every row whose five key columns equal the given values, setting only the columns
  ''' named by the extra parameters. The caller owns the connection, which must already be open, and
  ''' no transaction is attached. Matching zero rows is not an error, because the count from
  ''' ExecuteNonQuery is discarded.
  ''' </summary>
  <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Security", "CA2100")> _
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Int32, ByVal intfldPricingOtherMaxFat As Int32, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSQL As String
    Dim lstSqlParams As New System.Collections.Generic.List(Of String)

    Try

      ' At least one extra parameter is needed. With none, the SET list is empty and the server
      ' rejects the statement, which surfaces as the wrapped ApplicationException below.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This throw sits inside the Try, so the generic Catch below catches it and wraps it
          ' again, and the caller sees it with the Update prefix.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' A parameter named "@fldPricingOtherPenalty" yields "[fldPricingOtherPenalty] =
          ' @fldPricingOtherPenalty". The name itself becomes the column name, so a name that is
          ' not a column of the table fails at the server, not here.
          lstSqlParams.Add("[" & spParam.ParameterName.TrimStart("@".ToCharArray) & "] = " & spParam.ParameterName)
        End If
      Next

      ' The SET columns come from the caller's parameters, while the five key parameters used in
      ' WHERE are added to the command separately just below.
      strSQL = "UPDATE [PricingOtherData] SET " & String.Join(", ", lstSqlParams.ToArray) & " WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"
      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
        ' Thirty seconds, applied the same way in every method here.
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
        cmdToExecute.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = intfldPricingOtherMinFat
        cmdToExecute.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = intfldPricingOtherMaxFat
        cmdToExecute.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = decfldPricingOtherMinWeight
        cmdToExecute.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = decfldPricingOtherMaxWeight

        ' The caller's SqlParameter objects are attached to this command as they are, so they
        ' supply both the names used in the SET text and the values sent.
        cmdToExecute.Parameters.AddRange(aspParams)
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown as is so that a thread abort is not disguised as an ApplicationException.
      Throw
    Catch ex As Exception
      ' Wrapping keeps the server or validation error as InnerException and adds which method and
      ' table failed.
      Throw New ApplicationException("clsDbPricingOtherData.Update: " & "Error updating record in table ""PricingOtherData"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Sets only the penalty of the row identified by the five key values. The command is bound to
  ''' the caller's transaction, which SqlClient requires when the connection has one open. Commit or
  ''' rollback is left to the caller.
  ''' </summary>
  <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Security", "CA2100")> _
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Int32, ByVal intfldPricingOtherMaxFat As Int32, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal, ByVal decfldPricingOtherPenalty As Decimal)

    Try
      Dim strSQL As String = "UPDATE [PricingOtherData] SET [fldPricingOtherPenalty] = @fldPricingOtherPenalty WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"
      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
        cmdToExecute.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = intfldPricingOtherMinFat
        cmdToExecute.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = intfldPricingOtherMaxFat
        cmdToExecute.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = decfldPricingOtherMinWeight
        cmdToExecute.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = decfldPricingOtherMaxWeight
        ' The penalty is the only column written. The five key values only locate the row.
        cmdToExecute.Parameters.Add("@fldPricingOtherPenalty", SqlDbType.Money).Value = decfldPricingOtherPenalty
        cmdToExecute.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPricingOtherData.Update: " & "Error updating record in table ""PricingOtherData"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Same statement as the transactional penalty update, but every value is read from a typed row
  ''' by column name, so a DBNull in the row is sent as SQL NULL.
  ''' </summary>
  <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Security", "CA2100")> _
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPricingOtherData)

    Try
      Dim strSQL As String = "UPDATE [PricingOtherData] SET [fldPricingOtherPenalty] = @fldPricingOtherPenalty WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"
      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        ' The row indexer returns the row's current values. If a key column was edited in the row,
        ' the WHERE looks for the edited key, and a stored row with the old key is not updated.
        cmdToExecute.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingOtherCode)
        cmdToExecute.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = drRow(FieldNamefldPricingOtherMinFat)
        cmdToExecute.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = drRow(FieldNamefldPricingOtherMaxFat)
        cmdToExecute.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldPricingOtherMinWeight)
        cmdToExecute.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldPricingOtherMaxWeight)
        cmdToExecute.Parameters.Add("@fldPricingOtherPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingOtherPenalty)
        cmdToExecute.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPricingOtherData.Update: " & "Error updating record in table ""PricingOtherData"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Transactional form of the parameter-driven update. It builds the SET list the same way, with
  ''' the same need for at least one '@'-prefixed parameter, and it binds the command to the
  ''' caller's transaction.
  ''' </summary>
  <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Security", "CA2100")> _
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Int32, ByVal intfldPricingOtherMaxFat As Int32, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSQL As String
    Dim lstSqlParams As New System.Collections.Generic.List(Of String)

    Try

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          lstSqlParams.Add("[" & spParam.ParameterName.TrimStart("@".ToCharArray) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Key values stay in the WHERE as fixed parameters, so only the SET list varies with the
      ' caller's input.
      strSQL = "UPDATE [PricingOtherData] SET " & String.Join(", ", lstSqlParams.ToArray) & " WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"
      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.Add("@fldPricingOtherCode", SqlDbType.VarChar).Value = strfldPricingOtherCode
        cmdToExecute.Parameters.Add("@fldPricingOtherMinFat", SqlDbType.Int).Value = intfldPricingOtherMinFat
        cmdToExecute.Parameters.Add("@fldPricingOtherMaxFat", SqlDbType.Int).Value = intfldPricingOtherMaxFat
        cmdToExecute.Parameters.Add("@fldPricingOtherMinWeight", SqlDbType.Money).Value = decfldPricingOtherMinWeight
        cmdToExecute.Parameters.Add("@fldPricingOtherMaxWeight", SqlDbType.Money).Value = decfldPricingOtherMaxWeight

        cmdToExecute.Parameters.AddRange(aspParams)
        ' The number of affected rows is ignored here too, so a key that matches nothing completes
        ' silently.
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPricingOtherData.Update: " & "Error updating record in table ""PricingOtherData"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Returns the first row of the whole table, or Nothing when the table is empty. With no ORDER
  ''' BY, the query does not determine which row comes first.
  ''' </summary>
  Friend Shared Function GetDataRow() As clsDrPricingOtherData
    Dim drData As clsDrPricingOtherData = Nothing

    Try
      Dim strSQL As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"
      ' Each read opens its own connection. The Using blocks close and dispose it even when Fill
      ' throws.
      Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
          cmdToExecute.CommandTimeout = 30
          Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            Using dtData As clsDtPricingOtherData = New clsDtPricingOtherData
              ' Fill matches the selected columns to the typed table's columns by name.
              adpAdapter.Fill(dtData)
              If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrPricingOtherData)
            End Using
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPricingOtherData.GetDataRow: Error retrieving data " & "from table ""PricingOtherData"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Returns the first row where every given parameter's column equals its value, combined with
  ''' AND, or Nothing if none match. With no parameters there is no WHERE, and it behaves like the
  ''' parameterless GetDataRow.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrPricingOtherData

    Dim strSQL As String
    Dim spParam As SqlParameter
    Dim lstWheres As New System.Collections.Generic.List(Of String)
    Dim drData As clsDrPricingOtherData = Nothing

    Try

      strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

      'Add each specified parameter to the WHERE clause
      For Each spParam In aspParams
        ' Names must carry the '@' because the same name is used both as the placeholder in the
        ' SQL text and as the bound parameter.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          'All other fields use ='s
          lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstWheres.Count > 0 Then
        ' Two parameters, @fldPricingOtherCode and @fldPricingOtherMinFat, give " WHERE
        ' [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] =
        ' @fldPricingOtherMinFat".
        strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
      End If

      Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
          cmdToExecute.CommandTimeout = 30
          ' Only values travel as parameters. Column names enter the SQL text through the
          ' parameter names.
          cmdToExecute.Parameters.AddRange(aspParams)
          Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            Using dtData As clsDtPricingOtherData = New clsDtPricingOtherData
              adpAdapter.Fill(dtData)
              If dtData.Rows.Count > 0 Then
                drData = CType(dtData.Rows(0), clsDrPricingOtherData)
              End If
            End Using
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPricingOtherData.GetDataRow: Error retrieving data " & "from table ""PricingOtherData"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Like the filtered GetDataRow, except that String values are matched with LIKE, so the caller
  ''' supplies wildcards; for example "A%" matches codes beginning with A. A string without
  ''' wildcards behaves as an equality test.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrPricingOtherData

    Dim strSQL As String
    Dim spParam As SqlParameter
    Dim lstWheres As New System.Collections.Generic.List(Of String)
    Dim drData As clsDrPricingOtherData = Nothing

    Try

      strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

      'Add each specified parameter to the WHERE clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' Only values typed as String take LIKE. A Nothing or DBNull value fails this test and
          ' falls back to "=".
          If TypeOf spParam.Value Is String Then
            'Strings will need to use LIKEs
            lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
          Else
            'All other fields use ='s
            lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
          End If
        End If
      Next

      If lstWheres.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
      End If

      Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)
          Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            Using dtData As clsDtPricingOtherData = New clsDtPricingOtherData
              adpAdapter.Fill(dtData)
              If dtData.Rows.Count > 0 Then
                drData = CType(dtData.Rows(0), clsDrPricingOtherData)
              End If
            End Using
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The message uses the GetDataRow prefix, so errors from this method read the same as those
      ' from GetDataRow.
      Throw New ApplicationException("clsDbPricingOtherData.GetDataRow: Error retrieving data " & "from table ""PricingOtherData"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Looks up a row by all five key values and returns the first match or Nothing. AddWithValue
  ''' infers the SQL types from the .NET values: String as NVarChar, Int32 as Int and Decimal as
  ''' Decimal.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Int32, ByVal intfldPricingOtherMaxFat As Int32, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDrPricingOtherData
    Dim drData As clsDrPricingOtherData = Nothing

    Try
      Dim strSQL As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"
      Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
          cmdToExecute.CommandTimeout = 30

          cmdToExecute.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
          cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
          cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
          cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
          cmdToExecute.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)
          Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            Using dtData As clsDtPricingOtherData = New clsDtPricingOtherData
              adpAdapter.Fill(dtData)
              If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrPricingOtherData)
            End Using
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPricingOtherData.GetDataRow: Error retrieving data " & "from table ""PricingOtherData"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Returns every row of the table. The result is an empty table, never Nothing, when there are no
  ''' rows.
  ''' </summary>
  Friend Shared Function GetDataTable() As clsDtPricingOtherData
    Dim dtData As clsDtPricingOtherData

    Try
      Dim strSQL As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"
      Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
          cmdToExecute.CommandTimeout = 30
          Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            ' Not wrapped in Using because the table is the return value. Disposing it is up to
            ' the caller.
            dtData = New clsDtPricingOtherData
            adpAdapter.Fill(dtData)
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data " & "from table ""PricingOtherData"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Returns all rows in the given order. ORDER BY cannot be sent as a parameter, so the text is
  ''' checked by IsValidOrderBy and then concatenated into the SQL.
  ''' </summary>
  <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Security", "CA2100")> _
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPricingOtherData
    Dim dtData As clsDtPricingOtherData

    Try
      ' A rejected sort string is thrown inside the Try, so it reaches the caller wrapped with the
      ' GetDataTable prefix.
      If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      Dim strSQL As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] ORDER BY " & strOrderBy
      Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
          cmdToExecute.CommandTimeout = 30
          Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            dtData = New clsDtPricingOtherData
            adpAdapter.Fill(dtData)
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data " & "from table ""PricingOtherData"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Returns all rows whose named columns equal the parameter values, combined with AND. With no
  ''' parameters it returns the whole table, and with no match an empty table.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtPricingOtherData

    Dim strSQL As String
    Dim spParam As SqlParameter
    Dim lstWheres As New System.Collections.Generic.List(Of String)
    Dim dtData As clsDtPricingOtherData

    Try

      strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

      'Add each specified parameter to the WHERE clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          'All other fields use ='s
          lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstWheres.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
      End If

      Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)
          Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            dtData = New clsDtPricingOtherData
            adpAdapter.Fill(dtData)
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data " & "from table ""PricingOtherData"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Filters as the parameter form of GetDataTable does, then sorts. ORDER BY must follow WHERE, so
  ''' the sort text is appended only after the WHERE clause is complete.
  ''' </summary>
  <Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Security", "CA2100")> _
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPricingOtherData

    Dim strSQL As String
    Dim spParam As SqlParameter
    Dim lstWheres As New System.Collections.Generic.List(Of String)
    Dim dtData As clsDtPricingOtherData

    Try

      strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

      'Add each specified parameter to the WHERE clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          'All other fields use ='s
          lstWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstWheres.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
      End If

      ' The check runs before any connection is opened, so a bad sort string costs no database
      ' round trip.
      If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      strSQL &= " ORDER BY " & strOrderBy

      Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)
          Using adpAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            dtData = New clsDtPricingOtherData
            adpAdapter.Fill(dtData)
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data " & "from table ""PricingOtherData"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  'Accepts only a comma-separated list of this table's columns, each optionally followed by ASC or DESC
  Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
    ' Nothing or an empty string is rejected, so every sorted query names at least one column.
    If String.IsNullOrEmpty(strOrderBy) Then Return False
    Dim astrFields() As String = {FieldNamefldPricingOtherCode, FieldNamefldPricingOtherMinFat, FieldNamefldPricingOtherMaxFat, FieldNamefldPricingOtherMinWeight, FieldNamefldPricingOtherMaxWeight, FieldNamefldPricingOtherPenalty}
    ' A trailing or doubled comma gives an empty term, which yields zero parts below and rejects
    ' the whole string.
    For Each strTerm As String In strOrderBy.Split(","c)
      ' Only spaces separate a column from its direction. A tab keeps "column<TAB>DESC" as one
      ' part, which then matches no field name.
      Dim astrParts() As String = strTerm.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
      ' More than two parts, such as a column, a direction and a further word, is rejected.
      If astrParts.Length = 0 OrElse astrParts.Length > 2 Then Return False
      Dim strColumn As String = astrParts(0)
      ' One pair of enclosing brackets is removed, so "[X]" is compared as X. "[]" is left
      ' unchanged and matches no field.
      If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
      Dim blnFound As Boolean = False
      For Each strField As String In astrFields
        ' The comparison ignores case. The loop keeps going after a match, which only sets the
        ' flag again.
        If String.Equals(strField, strColumn, StringComparison.OrdinalIgnoreCase) Then blnFound = True
      Next
      If Not blnFound Then Return False
      ' An optional second part must be ASC or DESC, in any case.
      If astrParts.Length = 2 AndAlso Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then Return False
    Next
    ' Reached only when every comma-separated term named a known column with an allowed direction.
    Return True
  End Function

End Class
