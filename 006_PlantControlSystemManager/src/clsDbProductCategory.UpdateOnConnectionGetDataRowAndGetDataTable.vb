Imports System.Collections.Generic
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductCategory

#Region "Field name constants"

#End Region

#Region "Update command methods"

  ''' <summary>
  ''' Updates the specified record in table "ProductCategory" using the specified connection.
  ''' </summary>
  ''' <param name="scConnection">An open <see cref="SqlConnection" /> from where the database connection is taken.</param>
  ''' <param name="lngfldProductCategoryID">Required. A <see cref="Long" /> containing a value for the field "fldProductCategoryID".</param>
  ''' <param name="strfldProductCategoryDescription">Required. A <see cref="String" /> containing a value for the field "fldProductCategoryDescription".</param>
  ''' <param name="blnfldProductCategoryActive">Required. A <see cref="Boolean" /> containing a value for the field "fldProductCategoryActive".</param>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal lngfldProductCategoryID As Long, _
    ByVal strfldProductCategoryDescription As String, _
    ByVal blnfldProductCategoryActive As Boolean, _
    ByVal strProductCategoryForeColor As String, _
    ByVal strProductCategoryBackColor As String, _
    ByVal intProductCategorySortOrder As Integer?, _
    ByVal strProductCategoryDescription As String, _
    ByVal decProductID As Decimal?, _
    ByVal blnProductCategoryActive As Boolean? _
  )

    ' Any failure other than a thread abort reaches the caller as an ApplicationException, with
    ' the original error as its inner exception.
    Try

      ' Every column except the key is written, so a Nothing argument clears that column instead
      ' of leaving it unchanged. Use the parameter-array overload to write only some columns.
      Dim strSqlCmd As String = _
        "UPDATE [ProductCategory] SET [fldProductCategoryDescription] = @fldProductCategoryDescription, " & _
        "[fldProductCategoryActive] = @fldProductCategoryActive, [ProductCategoryForeColor] = @ProductCategoryForeColor, " & _
        "[ProductCategoryBackColor] = @ProductCategoryBackColor, [ProductCategorySortOrder] = @ProductCategorySortOrder, " & _
        "[ProductCategoryDescription] = @ProductCategoryDescription, [ProductID] = @ProductID, " & _
        "[ProductCategoryActive] = @ProductCategoryActive WHERE [fldProductCategoryID] = @fldProductCategoryID"

      ' The connection must already be open. It is neither opened nor closed here, so its lifetime
      ' stays with the caller.
      Using sqlCommand As New SqlCommand(strSqlCmd, scConnection)
        ' 30 seconds, the same as the ADO.NET default.
        sqlCommand.CommandTimeout = 30

        sqlCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
        ' This value is not checked for Nothing. ADO.NET does not send a parameter whose Value is
        ' Nothing, so the statement fails with a missing-parameter error instead of storing NULL.
        sqlCommand.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = strfldProductCategoryDescription
        sqlCommand.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = blnfldProductCategoryActive
        ' Nothing has to become DBNull.Value here, because ADO.NET treats a Nothing value as an
        ' unsupplied parameter rather than as NULL.
        If strProductCategoryForeColor Is Nothing Then
          sqlCommand.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = System.DBNull.Value
        Else
          sqlCommand.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = strProductCategoryForeColor
        End If
        If strProductCategoryBackColor Is Nothing Then
          sqlCommand.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = System.DBNull.Value
        Else
          sqlCommand.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = strProductCategoryBackColor
        End If
        ' An empty nullable stores NULL. Otherwise the parameter gets the underlying Integer.
        If Not intProductCategorySortOrder.HasValue Then
          sqlCommand.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = System.DBNull.Value
        Else
          sqlCommand.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = intProductCategorySortOrder
        End If
        If strProductCategoryDescription Is Nothing Then
          sqlCommand.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          sqlCommand.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = strProductCategoryDescription
        End If
        If Not decProductID.HasValue Then
          sqlCommand.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = System.DBNull.Value
        Else
          sqlCommand.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = decProductID
        End If
        If Not blnProductCategoryActive.HasValue Then
          sqlCommand.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = System.DBNull.Value
        Else
          sqlCommand.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = blnProductCategoryActive
        End If

        ' The affected-row count is discarded, so an id with no matching record updates nothing
        ' and raises no error.
        sqlCommand.ExecuteNonQuery()

      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown as is, so a thread abort is not reported as a data error by the wrapper below.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductCategory.Update: Error updating record in table ""ProductCategory"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Updates the specified record in table "ProductCategory" using the specified connection.
  ''' </summary>
  ''' <param name="scConnection">An open <see cref="SqlConnection" /> from where the database connection is taken.</param>
  ''' <param name="drRow">A <see cref="DataRow" /> from which the column values should be used.</param>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal drRow As clsDrProductCategory _
  )

    Try

      Dim strSqlCmd As String = _
        "UPDATE [ProductCategory] SET [fldProductCategoryDescription] = @fldProductCategoryDescription, " & _
        "[fldProductCategoryActive] = @fldProductCategoryActive, [ProductCategoryForeColor] = @ProductCategoryForeColor, " & _
        "[ProductCategoryBackColor] = @ProductCategoryBackColor, [ProductCategorySortOrder] = @ProductCategorySortOrder, " & _
        "[ProductCategoryDescription] = @ProductCategoryDescription, [ProductID] = @ProductID, " & _
        "[ProductCategoryActive] = @ProductCategoryActive WHERE [fldProductCategoryID] = @fldProductCategoryID"

      Using sqlCommand As New SqlCommand(strSqlCmd, scConnection)
        sqlCommand.CommandTimeout = 30

        ' Values come straight from the row. A null column already holds DBNull.Value, so no
        ' Nothing check is needed, unlike the field-by-field overload. The row's own key column
        ' selects the record to update.
        sqlCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductCategoryID)
        sqlCommand.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCategoryDescription)
        sqlCommand.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductCategoryActive)
        sqlCommand.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = drRow(FieldNameProductCategoryForeColor)
        sqlCommand.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = drRow(FieldNameProductCategoryBackColor)
        sqlCommand.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = drRow(FieldNameProductCategorySortOrder)
        sqlCommand.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = drRow(FieldNameProductCategoryDescription)
        sqlCommand.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = drRow(FieldNameProductID)
        sqlCommand.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = drRow(FieldNameProductCategoryActive)

        sqlCommand.ExecuteNonQuery()

      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductCategory.Update: Error updating record in table ""ProductCategory"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Updates the specified record in table "ProductCategory" using the specified connection.
  ''' </summary>
  ''' <param name="scConnection">An open <see cref="SqlConnection" /> from where the database connection is taken.</param>
  ''' <param name="lngfldProductCategoryID">Required. A <see cref="Long" /> containing a value for the field "fldProductCategoryID".</param>
  ''' <param name="aspParams">An array of <see cref="SqlParameter" /> containing values to be updated.</param>
  Friend Shared Sub Update( _
  ByVal scConnection As SqlConnection, _
  ByVal lngfldProductCategoryID As Long, _
  ByVal ParamArray aspParams() As SqlParameter)

    Try

      ' Only the columns named by the parameters are written; all other columns keep their stored
      ' values.
      Dim alstSet As New List(Of String)

      For Each spParameter As SqlParameter In aspParams
        ' The column name is derived from the parameter name, so each parameter must be named "@"
        ' plus the exact column name.
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' Example: a parameter named "@ProductCategorySortOrder" gives "[ProductCategorySortOrder]
        ' = @ProductCategorySortOrder". TrimStart removes every leading '@', so "@@X" would name
        ' the column [X].
        alstSet.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
      Next

      ' With no parameters the SET list is empty and the text reads "SET  WHERE". The server
      ' rejects that, and the error reaches the caller wrapped as an ApplicationException.
      Dim strSqlCmd As String = _
        "UPDATE [ProductCategory] SET " & _
        String.Join(", ", alstSet.ToArray()) & " " & _
        "WHERE [fldProductCategoryID] = @fldProductCategoryID"

      Using sqlCommand As New SqlCommand(strSqlCmd, scConnection)
        sqlCommand.CommandTimeout = 30

        ' The key is bound separately and never appears in the SET list.
        sqlCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID

        ' AddRange attaches the caller's SqlParameter objects to this command's collection.
        ' ADO.NET will not add a parameter that another collection already holds, so the same
        ' objects cannot be passed to a second call.
        sqlCommand.Parameters.AddRange(aspParams)

        sqlCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductCategory.Update: Error updating record in table ""ProductCategory"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Updates the specified record in table "ProductCategory" using the specified transaction.
  ''' </summary>
  ''' <param name="scConnection">An open <see cref="SqlConnection" /> from where the database connection is taken.</param>
  ''' <param name="stTransaction">An active <see cref="SqlTransaction" /> that should be used in the SQL command.</param>
  ''' <param name="lngfldProductCategoryID">Required. A <see cref="Long" /> containing a value for the field "fldProductCategoryID".</param>
  ''' <param name="strfldProductCategoryDescription">Required. A <see cref="String" /> containing a value for the field "fldProductCategoryDescription".</param>
  ''' <param name="blnfldProductCategoryActive">Required. A <see cref="Boolean" /> containing a value for the field "fldProductCategoryActive".</param>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal lngfldProductCategoryID As Long, _
    ByVal strfldProductCategoryDescription As String, _
    ByVal blnfldProductCategoryActive As Boolean, _
    ByVal strProductCategoryForeColor As String, _
    ByVal strProductCategoryBackColor As String, _
    ByVal intProductCategorySortOrder As Integer?, _
    ByVal strProductCategoryDescription As String, _
    ByVal decProductID As Decimal?, _
    ByVal blnProductCategoryActive As Boolean? _
  )

    Try

      Dim strSqlCmd As String = _
        "UPDATE [ProductCategory] SET [fldProductCategoryDescription] = @fldProductCategoryDescription, " & _
        "[fldProductCategoryActive] = @fldProductCategoryActive, [ProductCategoryForeColor] = @ProductCategoryForeColor, " & _
        "[ProductCategoryBackColor] = @ProductCategoryBackColor, [ProductCategorySortOrder] = @ProductCategorySortOrder, " & _
        "[ProductCategoryDescription] = @ProductCategoryDescription, [ProductID] = @ProductID, " & _
        "[ProductCategoryActive] = @ProductCategoryActive WHERE [fldProductCategoryID] = @fldProductCategoryID"

      ' The command must carry the transaction, because SqlClient rejects a command run on a
      ' connection with a pending local transaction when the command's Transaction is not set.
      ' Commit and rollback stay with the caller.
      Using sqlCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)
        sqlCommand.CommandTimeout = 30

        sqlCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
        sqlCommand.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = strfldProductCategoryDescription
        sqlCommand.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = blnfldProductCategoryActive
        If strProductCategoryForeColor Is Nothing Then
          sqlCommand.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = System.DBNull.Value
        Else
          sqlCommand.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = strProductCategoryForeColor
        End If
        If strProductCategoryBackColor Is Nothing Then
          sqlCommand.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = System.DBNull.Value
        Else
          sqlCommand.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = strProductCategoryBackColor
        End If
        If Not intProductCategorySortOrder.HasValue Then
          sqlCommand.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = System.DBNull.Value
        Else
          sqlCommand.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = intProductCategorySortOrder
        End If
        If strProductCategoryDescription Is Nothing Then
          sqlCommand.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = System.DBNull.Value
        Else
          sqlCommand.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = strProductCategoryDescription
        End If
        If Not decProductID.HasValue Then
          sqlCommand.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = System.DBNull.Value
        Else
          sqlCommand.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = decProductID
        End If
        If Not blnProductCategoryActive.HasValue Then
          sqlCommand.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = System.DBNull.Value
        Else
          sqlCommand.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = blnProductCategoryActive
        End If

        sqlCommand.ExecuteNonQuery()

      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductCategory.Update: Error updating record in table ""ProductCategory"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Updates the specified record in table "ProductCategory" using the specified transaction.
  ''' </summary>
  ''' <param name="scConnection">An open <see cref="SqlConnection" /> from where the database connection is taken.</param>
  ''' <param name="stTransaction">An active <see cref="SqlTransaction" /> that should be used in the SQL command.</param>
  ''' <param name="drRow">A <see cref="DataRow" /> from which the column values should be used.</param>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal drRow As clsDrProductCategory _
  )

    Try

      Dim strSqlCmd As String = _
        "UPDATE [ProductCategory] SET [fldProductCategoryDescription] = @fldProductCategoryDescription, " & _
        "[fldProductCategoryActive] = @fldProductCategoryActive, [ProductCategoryForeColor] = @ProductCategoryForeColor, " & _
        "[ProductCategoryBackColor] = @ProductCategoryBackColor, [ProductCategorySortOrder] = @ProductCategorySortOrder, " & _
        "[ProductCategoryDescription] = @ProductCategoryDescription, [ProductID] = @ProductID, " & _
        "[ProductCategoryActive] = @ProductCategoryActive WHERE [fldProductCategoryID] = @fldProductCategoryID"

      ' The same transaction rule applies here. Row values are passed through unchanged, DBNull
      ' included.
      Using sqlCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)
        sqlCommand.CommandTimeout = 30

        sqlCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductCategoryID)
        sqlCommand.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCategoryDescription)
        sqlCommand.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductCategoryActive)
        sqlCommand.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = drRow(FieldNameProductCategoryForeColor)
        sqlCommand.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = drRow(FieldNameProductCategoryBackColor)
        sqlCommand.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = drRow(FieldNameProductCategorySortOrder)
        sqlCommand.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = drRow(FieldNameProductCategoryDescription)
        sqlCommand.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = drRow(FieldNameProductID)
        sqlCommand.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = drRow(FieldNameProductCategoryActive)

        sqlCommand.ExecuteNonQuery()

      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductCategory.Update: Error updating record in table ""ProductCategory"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Updates the specified record in table "ProductCategory" using the specified transaction.
  ''' </summary>
  ''' <param name="scConnection">An open <see cref="SqlConnection" /> from where the database connection is taken.</param>
  ''' <param name="stTransaction">An active <see cref="SqlTransaction" /> that should be used in the SQL command.</param>
  ''' <param name="lngfldProductCategoryID">Required. A <see cref="Long" /> containing a value for the field "fldProductCategoryID".</param>
  ''' <param name="aspParams">An array of <see cref="SqlParameter" /> containing values to be updated.</param>
  Friend Shared Sub Update( _
  ByVal scConnection As SqlConnection, _
  ByVal stTransaction As SqlTransaction, _
  ByVal lngfldProductCategoryID As Long, _
  ByVal ParamArray aspParams() As SqlParameter)

    Try

      Dim alstSet As New List(Of String)

      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        alstSet.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
      Next

      Dim strSqlCmd As String = _
        "UPDATE [ProductCategory] SET " & _
        String.Join(", ", alstSet.ToArray()) & " " & _
        "WHERE [fldProductCategoryID] = @fldProductCategoryID"

      ' Column names are built from parameter names as in the connection-only overload; the
      ' transaction only adds enlistment.
      Using sqlCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)
        sqlCommand.CommandTimeout = 30

        sqlCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID

        ' These parameter objects now belong to this command and cannot be reused in another
        ' command.
        sqlCommand.Parameters.AddRange(aspParams)

        sqlCommand.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductCategory.Update: Error updating record in table ""ProductCategory"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "Select methods"

  ''' <summary>
  ''' Gets the first record of table "ProductCategory".
  ''' </summary>
  ''' <returns>A <see cref="clsDrProductCategory" /> object containing the requested data.</returns>
  Friend Shared Function GetDataRow() As clsDrProductCategory
    ' Initialize return value at Nothing
    Dim drReturn As clsDrProductCategory = Nothing
    Try
      ' There is no WHERE and no ORDER BY, so the whole table is read and the server decides which
      ' row comes first. Nothing is returned when the table is empty.
      Dim strSelectCmd As String = _
        "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
        "[ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], " & _
        "[ProductID], [ProductCategoryActive] FROM [ProductCategory]"

      ' Create a connection to the database
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        ' Each select opens its own connection and takes no part in any caller's transaction.
        scConnection.Open()

        Using scCommand As New SqlCommand(strSelectCmd, scConnection)
          scCommand.CommandTimeout = 30

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            Using dtProductCategory As New clsDtProductCategory
              ' Fill the table with the specified data
              sdaAdapter.Fill(dtProductCategory)
              ' Get the data row from the table, if any
              If dtProductCategory.Rows.Count > 0 Then
                drReturn = dtProductCategory.Rows(0)
              End If
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductCategory.GetDataRow: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
    End Try
    ' Return the result
    Return drReturn
  End Function

  ''' <summary>
  ''' Gets the first record of table "ProductCategory" that match the criteria.
  ''' </summary>
  ''' <param name="aspParams">Array of <see cref="SqlParameter" /> containing the filtering parameters.</param>
  ''' <returns>A <see cref="clsDrProductCategory" /> object containing the requested data.</returns>
  ''' <remarks>If the search returns multiple records, a reference to the first record is returned.</remarks>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductCategory
    ' Initialize return value at Nothing
    Dim drReturn As clsDrProductCategory = Nothing
    Try
      Dim strSelectCmd As String
      Dim spParameter As SqlParameter
      Dim lstWhere As New List(Of String)
      ' Criteria are joined with AND. With no parameters no WHERE is added, and the result matches
      ' the parameterless overload. Example: "@ProductID" and "@ProductCategoryActive" give "WHERE
      ' [ProductID] = @ProductID AND [ProductCategoryActive] = @ProductCategoryActive".
      strSelectCmd = _
        "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
        "[ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], " & _
        "[ProductID], [ProductCategoryActive] FROM [ProductCategory]"
      ' Add the WHERE clause
      For Each spParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' Trim also strips a trailing '@' from the column name; the update overloads use
        ' TrimStart. A DBNull value compared with "=" matches no row under the default ANSI_NULLS
        ' setting.
        lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSelectCmd &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' Create a connection to the database
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSelectCmd, scConnection)
          scCommand.CommandTimeout = 30
          ' After this call the parameter objects belong to this command, as in the updates.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            Using dtProductCategory As New clsDtProductCategory
              ' Fill the table with the specified data
              sdaAdapter.Fill(dtProductCategory)
              ' Get the data row from the table, if any
              If dtProductCategory.Rows.Count > 0 Then
                drReturn = dtProductCategory.Rows(0)
              End If
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductCategory.GetDataRow: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
    End Try
    ' Return the result
    Return drReturn
  End Function

  ''' <summary>
  ''' Gets the first record of table "ProductCategory" that match the criteria. The parameter values contain
  ''' a part of the value to search for.
  ''' </summary>
  ''' <param name="aspParams">Array of <see cref="SqlParameter" /> containing the filtering parameters.</param>
  ''' <returns>A reference to the <see cref="clsDrProductCategory" /> object containing the requested data.</returns>
  ''' <remarks>If the search returns multiple records, a reference to the first record is returned.</remarks>
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductCategory
    ' Initialize return value at Nothing
    Dim drReturn As clsDrProductCategory = Nothing
    Try
      Dim strSelectCmd As String
      Dim spParameter As SqlParameter
      Dim lstWhere As New List(Of String)
      strSelectCmd = _
        "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
        "[ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], " & _
        "[ProductID], [ProductCategoryActive] FROM [ProductCategory]"
      ' Add the WHERE clause
      For Each spParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' Only String values are compared with LIKE. No wildcards are added, so the caller must
        ' supply them. Example: "Fruit%" matches any value starting with "Fruit", while "Fruit"
        ' alone matches only that exact text. Values of any other type, DBNull included, are
        ' compared with "=".
        If TypeOf spParameter.Value Is String Then
          lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
        Else
          lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
        End If
      Next
      If lstWhere.Count > 0 Then
        strSelectCmd &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' Create a connection to the database
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSelectCmd, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            Using dtProductCategory As New clsDtProductCategory
              ' Fill the table with the specified data
              sdaAdapter.Fill(dtProductCategory)
              ' Get the data row from the table, if any
              If dtProductCategory.Rows.Count > 0 Then
                drReturn = dtProductCategory.Rows(0)
              End If
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductCategory.GetDataRow: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
    End Try
    ' Return the result
    Return drReturn
  End Function

  ''' <summary>
  ''' Gets the record with the specified key(s) from table "ProductCategory".
  ''' </summary>
  ''' <param name="lngfldProductCategoryID">The value to filter the field "fldProductCategoryID" on.</param>
  ''' <returns>A <see cref="clsDrProductCategory" /> object containing the requested data.</returns>
  Friend Shared Function GetDataRow( _
    ByVal lngfldProductCategoryID As Long _
  ) As clsDrProductCategory
    ' Initialize return value at Nothing
    Dim drReturn As clsDrProductCategory = Nothing
    Try

      Dim strSelectCmd As String = _
        "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
        "[ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], " & _
        "[ProductID], [ProductCategoryActive] FROM [ProductCategory] " & _
        "WHERE [fldProductCategoryID] = @fldProductCategoryID"

      ' Create a connection to the database
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSelectCmd, scConnection)
          scCommand.CommandTimeout = 30

          ' AddWithValue infers bigint from the Long, the same type the update overloads use for
          ' this key.
          scCommand.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            Using dtProductCategory As New clsDtProductCategory
              ' Fill the table with the specified data
              sdaAdapter.Fill(dtProductCategory)
              ' Get the data row from the table, if any
              If dtProductCategory.Rows.Count > 0 Then
                drReturn = dtProductCategory.Rows(0)
              End If
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductCategory.GetDataRow: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
    End Try
    ' Return the result
    Return drReturn
  End Function

  ''' <summary>
  ''' Gets all the records of table "ProductCategory".
  ''' </summary>
  ''' <returns>A <see cref="clsDtProductCategory" /> containing the requested data.</returns>
  Friend Shared Function GetDataTable() As clsDtProductCategory
    ' The table is not disposed here because the caller owns it. If the query fails, the exception
    ' leaves before the unassigned variable could be returned.
    Dim dtProductCategory As clsDtProductCategory
    Try
      Dim strSelectCmd As String = _
        "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], " & _
        "[ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], " & _
        "[ProductID], [ProductCategoryActive] FROM [ProductCategory]"

      ' Create a connection to the database
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSelectCmd, scConnection)
          scCommand.CommandTimeout = 30

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create an instance of the DataTable
            dtProductCategory = New clsDtProductCategory
            ' Fill the instance with the (selected) data
            sdaAdapter.Fill(dtProductCategory)
          End Using
        End Using

        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProductCategory.GetDataTable: Error retrieving data from table ""ProductCategory"": " & ex.Message, ex)
    End Try
    ' Return the result
    Return dtProductCategory
  End Function

#End Region

End Class
