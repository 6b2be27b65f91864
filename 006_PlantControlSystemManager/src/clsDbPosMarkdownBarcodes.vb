' Inserts and updates rows of the PosMarkdownBarcodes table through shared methods, using either a
' connection the method opens itself from Connection.PcsConnectionString, a connection the caller
' has already opened, or a caller's connection together with its transaction. Values come either
' as separate arguments or from a clsDrPosMarkdownBarcodes row, which is indexed by the FieldName
' constants. Auto-key inserts read the generated ID back with SELECT @@Identity on the same
' connection, then either return it or write it into the row. Any failure other than a thread
' abort is rethrown as an ApplicationException that names the method and keeps the original
' exception as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosMarkdownBarcodes

#Region "Members"

  ''' <summary>
  ''' The FieldName constants are the column keys used to index clsDrPosMarkdownBarcodes rows, and
  ''' each FieldType constant records the matching SqlDbType. The methods below write their
  ''' SqlDbType values inline, so changing a FieldType constant does not change the parameter types
  ''' they send.
  ''' </summary>
  Public Const FieldNameID As String = "ID"
  Public Const FieldTypeID As SqlDbType = SqlDbType.Int

  Public Const FieldNameBarcode As String = "Barcode"
  Public Const FieldTypeBarcode As SqlDbType = SqlDbType.VarChar

  Public Const FieldNameAmount As String = "Amount"
  Public Const FieldTypeAmount As SqlDbType = SqlDbType.Decimal

  Public Const FieldNameEnabled As String = "Enabled"
  Public Const FieldTypeEnabled As SqlDbType = SqlDbType.Bit

#End Region

#Region "Insert"

  Friend Shared Function Insert(ByVal strBarcode As String, ByVal decAmount As Decimal, ByVal blnEnabled As Boolean) As Integer
    Try

      Dim strSql As String
      ' ID is left out of the column list so the server generates it.
      strSql = "INSERT INTO [PosMarkdownBarcodes] ([Barcode], [Amount], [Enabled]) VALUES (@Barcode, @Amount, @Enabled)"

      ' Open connection.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        ' The connection must be open before either command runs, and both commands share it so
        ' that they share one session.
        scConnection.Open()

        ' Create command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          ' Each command waits at most 30 seconds before it times out, and a timeout surfaces
          ' through the wrapping catch below.
          scCommand.CommandTimeout = 30

          ' Add parameters.
          scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = strBarcode
          scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = decAmount
          scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

          ' Execute sql statement.
          scCommand.ExecuteNonQuery()
        End Using

        ' Get the key.
        Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
          scCommand.CommandTimeout = 30
          ' @@Identity comes back as a numeric value, or DBNull if the session has generated no
          ' identity. CInt turns it into an Integer; a DBNull or a value above Integer.MaxValue
          ' makes the conversion throw, and the catch below wraps that exception.
          Insert = CInt(scCommand.ExecuteScalar())
        End Using

        ' Close connection.
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      ' Thread aborts are rethrown unchanged so that they are not turned into
      ' ApplicationException.
      Throw
    Catch Exp As Exception
      ' The wrapped message starts with the class and method name, followed by the original
      ' message, for example "clsDbPosMarkdownBarcodes.Insert: Error inserting record ... :
      ' Timeout expired".
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Insert: Error inserting record to table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Function

  ''' <summary>
  ''' Inserts a row with a caller-chosen ID. IDENTITY_INSERT is switched on, the row is inserted and
  ''' the setting is switched off again, all in one batch so that every statement runs in the same
  ''' session. SQL Server allows only one table per session to have IDENTITY_INSERT on at a time.
  ''' </summary>
  Friend Shared Sub Insert(ByVal intID As Integer, ByVal strBarcode As String, ByVal decAmount As Decimal, ByVal blnEnabled As Boolean)
    Try

      Dim strSql As String
      strSql = "SET IDENTITY_INSERT [PosMarkdownBarcodes] ON; INSERT INTO [PosMarkdownBarcodes] ([ID], [Barcode], [Amount], [Enabled]) VALUES (@ID, @Barcode, @Amount, @Enabled); SET IDENTITY_INSERT [PosMarkdownBarcodes] OFF"

      ' Open connection.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        ' Create command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          ' Add parameters.
          scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
          scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = strBarcode
          scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = decAmount
          scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

          ' Execute sql statement.
          scCommand.ExecuteNonQuery()
        End Using

        ' Close connection.
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Insert: Error inserting record to table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

  ''' <summary>
  ''' Same flow as the Integer-returning Insert, but the values are read from the row by column
  ''' name. The row is changed in place: its ID column is overwritten with the generated key, and
  ''' any ID it held before the call is ignored.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrPosMarkdownBarcodes)
    Try

      Dim strSql As String
      strSql = "INSERT INTO [PosMarkdownBarcodes] ([Barcode], [Amount], [Enabled]) VALUES (@Barcode, @Amount, @Enabled)"

      ' Open connection.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        ' Create command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          ' Add parameters.
          scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = drRow(FieldNameBarcode)
          scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = drRow(FieldNameAmount)
          scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

          ' Execute sql statement.
          scCommand.ExecuteNonQuery()
        End Using

        ' Get the key.
        Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
          scCommand.CommandTimeout = 30
          ' Unlike the Integer-returning overloads, this stores the ExecuteScalar result without
          ' CInt, so any conversion depends on the type of the row's ID column.
          drRow(FieldNameID) = scCommand.ExecuteScalar()
        End Using

        ' Close connection.
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.InsertAutoKeys: Error inserting record to table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

  ''' <summary>
  ''' Inserts the row using its own ID value, with the same IDENTITY_INSERT on/insert/off batch as
  ''' the explicit-ID Insert. The row itself is not changed.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrPosMarkdownBarcodes)
    Try

      Dim strSql As String
      strSql = "SET IDENTITY_INSERT [PosMarkdownBarcodes] ON; INSERT INTO [PosMarkdownBarcodes] ([ID], [Barcode], [Amount], [Enabled]) VALUES (@ID, @Barcode, @Amount, @Enabled); SET IDENTITY_INSERT [PosMarkdownBarcodes] OFF"

      ' Open connection.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        ' Create command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          ' Add parameters.
          scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
          scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = drRow(FieldNameBarcode)
          scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = drRow(FieldNameAmount)
          scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

          ' Execute sql statement.
          scCommand.ExecuteNonQuery()
        End Using

        ' Close connection.
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Insert: Error inserting record to table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

  Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strBarcode As String, ByVal decAmount As Decimal, ByVal blnEnabled As Boolean) As Integer
    Try

      Dim strSql As String
      strSql = "INSERT INTO [PosMarkdownBarcodes] ([Barcode], [Amount], [Enabled]) VALUES (@Barcode, @Amount, @Enabled)"

      ' Create command.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30

        ' Add parameters.
        scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = strBarcode
        scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = decAmount
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

        ' Execute sql statement.
        scCommand.ExecuteNonQuery()
      End Using

      ' Get the key.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
        scCommand.CommandTimeout = 30
        ' Same conversion as the self-contained overload: DBNull or a value beyond Integer's range
        ' causes a wrapped exception.
        Insert = CInt(scCommand.ExecuteScalar())
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Insert: Error inserting record to table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Function

  ''' <summary>
  ''' Unlike the overload that opens its own connection, this batch does not set IDENTITY_INSERT.
  ''' When ID is an identity column, the caller's session must already have IDENTITY_INSERT on for
  ''' this table, or the server rejects the explicit ID.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intID As Integer, ByVal strBarcode As String, ByVal decAmount As Decimal, ByVal blnEnabled As Boolean)
    Try

      Dim strSql As String
      strSql = "INSERT INTO [PosMarkdownBarcodes] ([ID], [Barcode], [Amount], [Enabled]) VALUES (@ID, @Barcode, @Amount, @Enabled)"

      ' Create command.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30

        ' Add parameters.
        scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
        scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = strBarcode
        scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = decAmount
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

        ' Execute sql statement.
        scCommand.ExecuteNonQuery()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Insert: Error inserting record to table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

  ''' <summary>
  ''' Uses the caller's open connection. After the insert, the generated key is written back into
  ''' the row's ID column.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPosMarkdownBarcodes)
    Try

      Dim strSql As String
      strSql = "INSERT INTO [PosMarkdownBarcodes] ([Barcode], [Amount], [Enabled]) VALUES (@Barcode, @Amount, @Enabled)"

      ' Create command.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30

        ' Add parameters.
        scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = drRow(FieldNameBarcode)
        scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = drRow(FieldNameAmount)
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

        ' Execute sql statement.
        scCommand.ExecuteNonQuery()
      End Using

      ' Get the key.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
        scCommand.CommandTimeout = 30
        ' The raw ExecuteScalar result is stored into the row, with no Integer conversion.
        drRow(FieldNameID) = scCommand.ExecuteScalar()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.InsertAutoKeys: Error inserting record to table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

  ''' <summary>
  ''' Uses the caller's open connection and inserts the row's own ID. As with the other
  ''' caller-connection overloads, IDENTITY_INSERT must already be on in that session if the server
  ''' would otherwise generate the ID.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPosMarkdownBarcodes)
    Try

      Dim strSql As String
      strSql = "INSERT INTO [PosMarkdownBarcodes] ([ID], [Barcode], [Amount], [Enabled]) VALUES (@ID, @Barcode, @Amount, @Enabled)"

      ' Create command.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30

        ' Add parameters.
        scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
        scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = drRow(FieldNameBarcode)
        scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = drRow(FieldNameAmount)
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

        ' Execute sql statement.
        scCommand.ExecuteNonQuery()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Insert: Error inserting record to table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

  ''' <summary>
  ''' Both commands are enlisted in the caller's transaction. A SqlCommand on a connection that has
  ''' a pending local transaction must carry that transaction, or execution throws. Committing or
  ''' rolling back is left to the caller, so after a rollback the returned ID refers to no row.
  ''' </summary>
  Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strBarcode As String, ByVal decAmount As Decimal, ByVal blnEnabled As Boolean) As Integer
    Try

      Dim strSql As String
      strSql = "INSERT INTO [PosMarkdownBarcodes] ([Barcode], [Amount], [Enabled]) VALUES (@Barcode, @Amount, @Enabled)"

      ' Create command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' Add parameters.
        scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = strBarcode
        scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = decAmount
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

        ' Execute sql statement.
        scCommand.ExecuteNonQuery()
      End Using

      ' Get the key.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' The identity is read inside the same transaction and session, so it is the value
        ' generated by the INSERT above.
        Insert = CInt(scCommand.ExecuteScalar())
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Insert: Error inserting record to table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Function

  ''' <summary>
  ''' Inserts a row with an explicit ID inside the caller's transaction. This batch does not toggle
  ''' IDENTITY_INSERT, so the session must already allow explicit identity values where ID is an
  ''' identity column.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intID As Integer, ByVal strBarcode As String, ByVal decAmount As Decimal, ByVal blnEnabled As Boolean)
    Try

      Dim strSql As String
      strSql = "INSERT INTO [PosMarkdownBarcodes] ([ID], [Barcode], [Amount], [Enabled]) VALUES (@ID, @Barcode, @Amount, @Enabled)"

      ' Create command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' Add parameters.
        scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
        scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = strBarcode
        scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = decAmount
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

        ' Execute sql statement.
        scCommand.ExecuteNonQuery()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Insert: Error inserting record to table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

  ''' <summary>
  ''' Inserts the row's values inside the caller's transaction and writes the generated key back
  ''' into the row. That key stays in the row even if the caller later rolls back.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPosMarkdownBarcodes)
    Try

      Dim strSql As String
      strSql = "INSERT INTO [PosMarkdownBarcodes] ([Barcode], [Amount], [Enabled]) VALUES (@Barcode, @Amount, @Enabled)"

      ' Create command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' Add parameters.
        scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = drRow(FieldNameBarcode)
        scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = drRow(FieldNameAmount)
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

        ' Execute sql statement.
        scCommand.ExecuteNonQuery()
      End Using

      ' Get the key.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' The row is updated before the transaction is committed, and nothing here undoes that
        ' change on rollback.
        drRow(FieldNameID) = scCommand.ExecuteScalar()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.InsertAutoKeys: Error inserting record to table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

  ''' <summary>
  ''' Inserts the row's own ID inside the caller's transaction. The same IDENTITY_INSERT
  ''' precondition applies as for the other caller-connection manual-key inserts.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPosMarkdownBarcodes)
    Try

      Dim strSql As String
      strSql = "INSERT INTO [PosMarkdownBarcodes] ([ID], [Barcode], [Amount], [Enabled]) VALUES (@ID, @Barcode, @Amount, @Enabled)"

      ' Create command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' Add parameters.
        scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
        scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = drRow(FieldNameBarcode)
        scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = drRow(FieldNameAmount)
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

        ' Execute sql statement.
        scCommand.ExecuteNonQuery()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Insert: Error inserting record to table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

#End Region

#Region "Update"

  ''' <summary>
  ''' Overwrites all three data columns of the record whose ID matches. If no record matches,
  ''' ExecuteNonQuery changes nothing and its row count is ignored, so the call completes without an
  ''' error.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal intID As Integer, ByVal strBarcode As String, ByVal decAmount As Decimal, ByVal blnEnabled As Boolean)
    Try

      Dim strSql As String
      ' Every column is set, so a value passed unchanged is simply written back as the same value.
      strSql = "UPDATE [PosMarkdownBarcodes] SET [Barcode] = @Barcode, [Amount] = @Amount, [Enabled] = @Enabled WHERE [ID] = @ID"

      ' Open connection.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        ' Create command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          ' Add parameters.
          scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
          scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = strBarcode
          scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = decAmount
          scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

          ' Execute sql statement.
          scCommand.ExecuteNonQuery()
        End Using

        ' Close connection.
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Update: Error updating record in table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

  ''' <summary>
  ''' Same as the argument-based Update, but every value comes from the row, including the ID that
  ''' selects which record to change.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal drRow As clsDrPosMarkdownBarcodes)
    Try

      Dim strSql As String
      strSql = "UPDATE [PosMarkdownBarcodes] SET [Barcode] = @Barcode, [Amount] = @Amount, [Enabled] = @Enabled WHERE [ID] = @ID"

      ' Open connection.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        ' Create command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          ' Add parameters.
          scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
          scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = drRow(FieldNameBarcode)
          scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = drRow(FieldNameAmount)
          scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

          ' Execute sql statement.
          scCommand.ExecuteNonQuery()
        End Using

        ' Close connection.
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Update: Error updating record in table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

  ''' <summary>
  ''' Updates only the columns named by the given parameters. Each parameter name without its
  ''' leading "@" becomes a column name, so names must match the table's columns. The parameters are
  ''' added to this command, and a SqlParameter that already belongs to another command's collection
  ''' cannot be added again.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal intID As Integer, ByVal ParamArray aspParams() As SqlParameter)
    Dim strSql As String
    Dim strChanges As New List(Of String)

    Try

      ' Make the changes string.
      For Each spParam As SqlParameter In aspParams
        ' This check runs inside the Try, so a missing "@" reaches the caller wrapped in the
        ' Update ApplicationException.
        If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' TrimStart removes every leading "@". For example, @Amount becomes "[Amount] = @Amount",
        ' while the parameter keeps its original name for binding.
        strChanges.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next

      ' With @Amount and @Enabled the text is "UPDATE [PosMarkdownBarcodes] SET [Amount] =
      ' @Amount, [Enabled] = @Enabled WHERE [ID] = @ID". An empty array leaves nothing after SET,
      ' which the server rejects and the catch wraps.
      strSql = "UPDATE [PosMarkdownBarcodes] SET " & String.Join(", ", strChanges.ToArray) & " WHERE [ID] = @ID"

      ' Open connection.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        ' Create command.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          ' Add parameters.
          scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
          ' The caller's parameters are added unchanged, so their types, sizes and values are
          ' whatever the caller set.
          scCommand.Parameters.AddRange(aspParams)

          ' Execute sql statement.
          scCommand.ExecuteNonQuery()
        End Using

        ' Close connection.
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Update: Error updating record in table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

  ''' <summary>
  ''' Same full-column update as the first Update, but on a connection the caller has opened and
  ''' keeps ownership of. With no transaction argument, the call fails if that connection has a
  ''' pending local transaction.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, ByVal intID As Integer, ByVal strBarcode As String, ByVal decAmount As Decimal, ByVal blnEnabled As Boolean)
    Try

      Dim strSql As String
      ' The WHERE clause limits the change to the record with the given ID, and an ID that is not
      ' in the table changes no rows.
      strSql = "UPDATE [PosMarkdownBarcodes] SET [Barcode] = @Barcode, [Amount] = @Amount, [Enabled] = @Enabled WHERE [ID] = @ID"

      ' Create command.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30

        ' Add parameters.
        scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
        scCommand.Parameters.Add("@Barcode", SqlDbType.VarChar).Value = strBarcode
        scCommand.Parameters.Add("@Amount", SqlDbType.Decimal).Value = decAmount
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

        ' Execute sql statement.
        scCommand.ExecuteNonQuery()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw
    Catch Exp As Exception
      Throw New ApplicationException("clsDbPosMarkdownBarcodes.Update: Error updating record in table ""PosMarkdownBarcodes"": " & Exp.Message, Exp)
    End Try
  End Sub

#End Region

End Class
