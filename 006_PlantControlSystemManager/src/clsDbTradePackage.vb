' Inserts and updates rows of the TradePackage table through parameterized SQL commands, always
' identifying a row by its trade package code. Each operation comes in up to three forms: one
' opens and closes its own connection from modGlobals.Connection.PcsConnectionString, one runs on
' a connection the caller supplies and has already opened, and one also enlists a caller-supplied
' transaction. Column values arrive either as separate arguments, where Nothing or an empty
' Nullable becomes SQL NULL, or from a clsDrTradePackage row indexed by the field-name constants.
' Failures other than a thread abort are rethrown as an ApplicationException that names the
' operation and keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbTradePackage

  ''' <summary>
  ''' Each column has a name constant, which matches the column name in the SQL text and is the key
  ''' used to read clsDrTradePackage rows, and a type constant matching the SqlDbType given to that
  ''' column's parameter.
  ''' </summary>
  Public Const FieldNamefldTradePackageCode As String = "fldTradePackageCode"
  Public Const FieldTypefldTradePackageCode As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamefldTradePackageDescription As String = "fldTradePackageDescription"
  Public Const FieldTypefldTradePackageDescription As SqlDbType = SqlDbType.VarChar

  Public Const FieldNamefldTradePackageButtonSet As String = "fldTradePackageButtonSet"
  ''' <summary>
  ''' SmallInt is a 16-bit column, so the argument forms take it as Nullable(Of Int16).
  ''' </summary>
  Public Const FieldTypefldTradePackageButtonSet As SqlDbType = SqlDbType.SmallInt

  Public Const FieldNamefldTradePackageActive As String = "fldTradePackageActive"
  ''' <summary>
  ''' Bit holds a boolean flag, so the argument forms take it as Nullable(Of Boolean).
  ''' </summary>
  Public Const FieldTypefldTradePackageActive As SqlDbType = SqlDbType.Bit


  ''' <summary>
  ''' Inserts one row on a fresh connection that is opened and disposed within this call, so it runs
  ''' outside any transaction the caller may hold.
  ''' </summary>
  Friend Shared Overloads Sub Insert(ByVal strfldTradePackageCode As String, ByVal strfldTradePackageDescription As String, ByVal shtfldTradePackageButtonSet As Nullable(Of Int16), ByVal blnfldTradePackageActive As Nullable(Of Boolean))

    Try
      Const strSQLQuery As String = "INSERT INTO [TradePackage] ([fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive]) VALUES (@fldTradePackageCode, @fldTradePackageDescription, @fldTradePackageButtonSet, @fldTradePackageActive)"

      ' The Using blocks dispose the command and connection even when ExecuteNonQuery throws, so a
      ' failed insert leaves no open connection behind.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQLQuery, scConnection)
          ' Each command here gets 30 seconds before SqlClient aborts it with a timeout error.
          scCommand.CommandTimeout = 30

          ' The code is bound as given. Unlike the other three values, Nothing is not turned into
          ' DBNull here.
          scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = strfldTradePackageCode

          ' Nothing becomes DBNull so the column is stored as SQL NULL. An empty string is not
          ' Nothing and is stored as an empty value.
          If (strfldTradePackageDescription Is Nothing) Then
            scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = DBNull.Value
          Else
            scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = strfldTradePackageDescription
          End If

          ' An empty Nullable becomes DBNull. For example, Nothing stores NULL and 3 stores 3 in
          ' the SmallInt column.
          If (Not shtfldTradePackageButtonSet.HasValue) Then
            scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = DBNull.Value
          Else
            scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = shtfldTradePackageButtonSet
          End If

          ' Same mapping as above: no value stores NULL, and True or False store 1 or 0 in the Bit
          ' column.
          If (Not blnfldTradePackageActive.HasValue) Then
            scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = DBNull.Value
          Else
            scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = blnfldTradePackageActive
          End If

          scCommand.ExecuteNonQuery()
        End Using

        ' Closing explicitly before the Using ends returns the connection promptly. Dispose would
        ' also close it on the error path.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so it does not become an ApplicationException. The
      ' runtime would raise it again at the end of the handler anyway.
      Throw

    Catch ex As Exception
      ' Any other error, such as a duplicate key or a bad connection string, is wrapped. The
      ' message prefix names the table, and ex becomes InnerException so the SQL error details
      ' stay available.
      Throw New ApplicationException( _
        "clsDbTradePackage.Insert: Error inserting record to table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

  ''' <summary>
  ''' Inserts the values held in a clsDrTradePackage row, read by the field-name constants, on a
  ''' connection owned by this call.
  ''' </summary>
  Friend Shared Overloads Sub InsertManualKeys(ByVal drRow As clsDrTradePackage)

    Try
      Const strSQLQuery As String = "INSERT INTO [TradePackage] ([fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive]) VALUES (@fldTradePackageCode, @fldTradePackageDescription, @fldTradePackageButtonSet, @fldTradePackageActive)"

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQLQuery, scConnection)
          scCommand.CommandTimeout = 30

          ' Row values are bound exactly as the row returns them. No Nothing-to-DBNull mapping is
          ' done here, so the row itself must supply DBNull for missing values.
          scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageCode)
          scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageDescription)
          scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageButtonSet)
          scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageActive)
          scCommand.ExecuteNonQuery()
        End Using

        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' The message uses the same Insert prefix as the argument-based overloads, so callers cannot
      ' tell from the text which form failed.
      Throw New ApplicationException( _
        "clsDbTradePackage.Insert: Error inserting record to table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

  ''' <summary>
  ''' Uses the caller's connection, which must already be open. It is neither opened nor closed
  ''' here, so several calls can share one connection. If the caller has begun a transaction on it,
  ''' the transaction overload must be used instead, because SqlClient rejects a command that lacks
  ''' the pending transaction.
  ''' </summary>
  Friend Shared Overloads Sub Insert(ByVal scConnection As SqlConnection, ByVal strfldTradePackageCode As String, ByVal strfldTradePackageDescription As String, ByVal shtfldTradePackageButtonSet As Nullable(Of Int16), ByVal blnfldTradePackageActive As Nullable(Of Boolean))

    Try
      Const strSQLQuery As String = "INSERT INTO [TradePackage] ([fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive]) VALUES (@fldTradePackageCode, @fldTradePackageDescription, @fldTradePackageButtonSet, @fldTradePackageActive)"

      ' Only the command is disposed. The connection stays open for the caller.
      Using scCommand As New SqlCommand(strSQLQuery, scConnection)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = strfldTradePackageCode

        If (strfldTradePackageDescription Is Nothing) Then
          scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = strfldTradePackageDescription
        End If

        If (Not shtfldTradePackageButtonSet.HasValue) Then
          scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = shtfldTradePackageButtonSet
        End If

        If (Not blnfldTradePackageActive.HasValue) Then
          scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = blnfldTradePackageActive
        End If

        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' Connection errors on the caller's connection also end up here, wrapped with the same
      ' insert message.
      Throw New ApplicationException( _
        "clsDbTradePackage.Insert: Error inserting record to table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

  ''' <summary>
  ''' Row-based insert on the caller's open connection. Ownership and transaction rules are the same
  ''' as the connection-based Insert above.
  ''' </summary>
  Friend Shared Overloads Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrTradePackage)

    Try
      Const strSQLQuery As String = "INSERT INTO [TradePackage] ([fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive]) VALUES (@fldTradePackageCode, @fldTradePackageDescription, @fldTradePackageButtonSet, @fldTradePackageActive)"

      Using scCommand As New SqlCommand(strSQLQuery, scConnection)
        scCommand.CommandTimeout = 30

        ' As in the self-connecting row form, values go to the parameters unchanged, including any
        ' DBNull the row supplies.
        scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageCode)
        scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageDescription)
        scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageButtonSet)
        scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageActive)
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbTradePackage.Insert: Error inserting record to table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

  ''' <summary>
  ''' Transactional insert. The command joins stTransaction, so the row becomes permanent only if
  ''' the caller commits and disappears on rollback. stTransaction must belong to scConnection.
  ''' </summary>
  Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldTradePackageCode As String, ByVal strfldTradePackageDescription As String, ByVal shtfldTradePackageButtonSet As Nullable(Of Int16), ByVal blnfldTradePackageActive As Nullable(Of Boolean))

    Try
      Const strSQLQuery As String = "INSERT INTO [TradePackage] ([fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive]) VALUES (@fldTradePackageCode, @fldTradePackageDescription, @fldTradePackageButtonSet, @fldTradePackageActive)"

      ' Passing the transaction to the constructor sets SqlCommand.Transaction, which SqlClient
      ' requires while a local transaction is pending on the connection.
      Using scCommand As New SqlCommand(strSQLQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = strfldTradePackageCode

        If (strfldTradePackageDescription Is Nothing) Then
          scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = strfldTradePackageDescription
        End If

        If (Not shtfldTradePackageButtonSet.HasValue) Then
          scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = shtfldTradePackageButtonSet
        End If

        If (Not blnfldTradePackageActive.HasValue) Then
          scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = blnfldTradePackageActive
        End If

        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' Wrapping does not roll back stTransaction. The caller decides whether to commit or roll
      ' back after catching this.
      Throw New ApplicationException( _
        "clsDbTradePackage.Insert: Error inserting record to table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

  ''' <summary>
  ''' Row-based insert inside the caller's transaction, combining the row binding of
  ''' InsertManualKeys with the transaction rules of the overload above.
  ''' </summary>
  Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrTradePackage)

    Try
      Const strSQLQuery As String = "INSERT INTO [TradePackage] ([fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive]) VALUES (@fldTradePackageCode, @fldTradePackageDescription, @fldTradePackageButtonSet, @fldTradePackageActive)"

      Using scCommand As New SqlCommand(strSQLQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageCode)
        scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageDescription)
        scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageButtonSet)
        scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageActive)
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbTradePackage.Insert: Error inserting record to table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

  ''' <summary>
  ''' Overwrites description, button set and active flag for the row whose code matches. The code
  ''' appears only in the WHERE clause, so this cannot change a key. If no row matches, zero rows
  ''' change and no error is raised, since the count from ExecuteNonQuery is discarded.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal strfldTradePackageCode As String, ByVal strfldTradePackageDescription As String, ByVal shtfldTradePackageButtonSet As Nullable(Of Int16), ByVal blnfldTradePackageActive As Nullable(Of Boolean))

    Try
      ' All three non-key columns are always written, so passing Nothing for any of them stores
      ' NULL rather than leaving the old value. Use the ParamArray overload to change only some
      ' columns.
      Const strSQLQuery As String = "UPDATE [TradePackage] SET [fldTradePackageDescription] = @fldTradePackageDescription, [fldTradePackageButtonSet] = @fldTradePackageButtonSet, [fldTradePackageActive] = @fldTradePackageActive WHERE [fldTradePackageCode] = @fldTradePackageCode"

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQLQuery, scConnection)
          scCommand.CommandTimeout = 30

          ' The code selects the row. A code that matches nothing makes the update a silent no-op.
          scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = strfldTradePackageCode

          If (strfldTradePackageDescription Is Nothing) Then
            scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = DBNull.Value
          Else
            scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = strfldTradePackageDescription
          End If

          If (Not shtfldTradePackageButtonSet.HasValue) Then
            scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = DBNull.Value
          Else
            scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = shtfldTradePackageButtonSet
          End If

          If (Not blnfldTradePackageActive.HasValue) Then
            scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = DBNull.Value
          Else
            scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = blnfldTradePackageActive
          End If

          ' Affected-row count is ignored. Callers needing to know whether the code existed must
          ' check separately.
          scCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbTradePackage.Update: Error updating record in table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

  ''' <summary>
  ''' Row-based update on its own connection. The key and all three columns come from the row, so
  ''' every column is overwritten with the row's current values.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal drRow As clsDrTradePackage)

    Try
      Const strSQLQuery As String = "UPDATE [TradePackage] SET [fldTradePackageDescription] = @fldTradePackageDescription, [fldTradePackageButtonSet] = @fldTradePackageButtonSet, [fldTradePackageActive] = @fldTradePackageActive WHERE [fldTradePackageCode] = @fldTradePackageCode"

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQLQuery, scConnection)
          scCommand.CommandTimeout = 30

          ' Both the WHERE key and the new values are taken from the same row, so the row's code
          ' must identify an existing record.
          scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageCode)
          scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageDescription)
          scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageButtonSet)
          scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageActive)
          scCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbTradePackage.Update: Error updating record in table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

  ''' <summary>
  ''' Partial update: only the columns named by the supplied parameters are set. For each
  ''' SqlParameter, its name without the leading @ is taken as the column name, and its value as the
  ''' new value.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal strfldTradePackageCode As String, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSQLQuery As String
    Dim lstrParams As New List(Of String)

    Try
      ' Builds one SET entry per parameter. For example, a parameter named @fldTradePackageActive
      ' yields [fldTradePackageActive] = @fldTradePackageActive.
      For Each spLoop As SqlParameter In aspParams
        If Not spLoop.ParameterName.StartsWith("@") Then
          ' This throw is inside the Try, so it reaches the outer Catch. Callers receive an
          ' ApplicationException with the update prefix, and this one as InnerException.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spLoop.ParameterName)
        Else
          ' TrimStart removes every leading @, so @@x becomes column [x]. Doubling ] keeps the
          ' bracketed identifier closed, so a name such as @a]b yields [a]]b].
          lstrParams.Add("[" & spLoop.ParameterName.TrimStart(New Char() {"@"c}).Replace("]", "]]") & "] = " & spLoop.ParameterName)
        End If
      Next spLoop

      ' At least one parameter is needed. With none, the SET list is empty, the server rejects the
      ' statement, and the failure surfaces through the wrapped exception. The parameters should
      ' not include @fldTradePackageCode, since that name is added below for the WHERE clause.
      strSQLQuery = "UPDATE [TradePackage] SET " & String.Join(", ", lstrParams.ToArray) & " WHERE [fldTradePackageCode] = @fldTradePackageCode"

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQLQuery, scConnection)
          scCommand.CommandTimeout = 30

          ' The key parameter is added before the caller's parameters and is always typed VarChar,
          ' whatever the caller's own parameters use.
          scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = strfldTradePackageCode
          ' The caller's SqlParameter objects are attached to this command as they are, so their
          ' declared types, sizes and values, including DBNull, are what reach the server.
          scCommand.Parameters.AddRange(aspParams)
          scCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbTradePackage.Update: Error updating record in table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

  ''' <summary>
  ''' Full update on the caller's open connection. It sets the same three columns with the same NULL
  ''' mapping as the self-connecting argument form, and leaves the connection open afterwards.
  ''' </summary>
  Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strfldTradePackageCode As String, ByVal strfldTradePackageDescription As String, ByVal shtfldTradePackageButtonSet As Nullable(Of Int16), ByVal blnfldTradePackageActive As Nullable(Of Boolean))

    Try
      Const strSQLQuery As String = "UPDATE [TradePackage] SET [fldTradePackageDescription] = @fldTradePackageDescription, [fldTradePackageButtonSet] = @fldTradePackageButtonSet, [fldTradePackageActive] = @fldTradePackageActive WHERE [fldTradePackageCode] = @fldTradePackageCode"

      Using scCommand As New SqlCommand(strSQLQuery, scConnection)
        scCommand.CommandTimeout = 30

        ' As in the other argument forms, the code is bound without DBNull mapping and only
        ' selects the row.
        scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = strfldTradePackageCode

        If (strfldTradePackageDescription Is Nothing) Then
          scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = strfldTradePackageDescription
        End If

        If (Not shtfldTradePackageButtonSet.HasValue) Then
          scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = shtfldTradePackageButtonSet
        End If

        If (Not blnfldTradePackageActive.HasValue) Then
          scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = blnfldTradePackageActive
        End If

        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbTradePackage.Update: Error updating record in table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

  ''' <summary>
  ''' Row-based full update on the caller's connection. Values and key come from the row unchanged.
  ''' </summary>
  Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrTradePackage)

    Try
      Const strSQLQuery As String = "UPDATE [TradePackage] SET [fldTradePackageDescription] = @fldTradePackageDescription, [fldTradePackageButtonSet] = @fldTradePackageButtonSet, [fldTradePackageActive] = @fldTradePackageActive WHERE [fldTradePackageCode] = @fldTradePackageCode"

      Using scCommand As New SqlCommand(strSQLQuery, scConnection)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageCode)
        scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageDescription)
        scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageButtonSet)
        scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = drRow(clsDbTradePackage.FieldNamefldTradePackageActive)
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbTradePackage.Update: Error updating record in table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

  ''' <summary>
  ''' Partial update on the caller's open connection. Column names are built from the parameter
  ''' names exactly as in the self-connecting ParamArray overload, with the same leading-@ check and
  ''' at-least-one-parameter requirement.
  ''' </summary>
  Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strfldTradePackageCode As String, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSQLQuery As String
    Dim lstrParams As New List(Of String)

    Try
      For Each spLoop As SqlParameter In aspParams
        If Not spLoop.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spLoop.ParameterName)
        Else
          ' For example, @fldTradePackageDescription becomes [fldTradePackageDescription] =
          ' @fldTradePackageDescription.
          lstrParams.Add("[" & spLoop.ParameterName.TrimStart(New Char() {"@"c}).Replace("]", "]]") & "] = " & spLoop.ParameterName)
        End If
      Next spLoop

      ' Entries are joined with commas in the order the parameters were passed. The order does not
      ' change the result, because each column appears once per entry.
      strSQLQuery = "UPDATE [TradePackage] SET " & String.Join(", ", lstrParams.ToArray) & " WHERE [fldTradePackageCode] = @fldTradePackageCode"

      Using scCommand As New SqlCommand(strSQLQuery, scConnection)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = strfldTradePackageCode
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbTradePackage.Update: Error updating record in table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

  ''' <summary>
  ''' Full update enlisted in stTransaction, so the new values become visible to other connections
  ''' only after the caller commits. A rollback restores the previous row.
  ''' </summary>
  Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldTradePackageCode As String, ByVal strfldTradePackageDescription As String, ByVal shtfldTradePackageButtonSet As Nullable(Of Int16), ByVal blnfldTradePackageActive As Nullable(Of Boolean))

    Try
      Const strSQLQuery As String = "UPDATE [TradePackage] SET [fldTradePackageDescription] = @fldTradePackageDescription, [fldTradePackageButtonSet] = @fldTradePackageButtonSet, [fldTradePackageActive] = @fldTradePackageActive WHERE [fldTradePackageCode] = @fldTradePackageCode"

      ' The transaction must belong to scConnection. A mismatched pair makes SqlClient throw, and
      ' that error reaches the caller wrapped below.
      Using scCommand As New SqlCommand(strSQLQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = strfldTradePackageCode

        If (strfldTradePackageDescription Is Nothing) Then
          scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = strfldTradePackageDescription
        End If

        If (Not shtfldTradePackageButtonSet.HasValue) Then
          scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = shtfldTradePackageButtonSet
        End If

        If (Not blnfldTradePackageActive.HasValue) Then
          scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = DBNull.Value
        Else
          scCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = blnfldTradePackageActive
        End If

        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' Wrapping leaves the transaction open and uncommitted. Deciding between commit and rollback
      ' stays with the caller.
      Throw New ApplicationException( _
        "clsDbTradePackage.Update: Error updating record in table ""TradePackage"": " & _
        ex.Message, _
        ex)

    End Try
  End Sub

End Class
