Partial Friend NotInheritable Class clsDbVouchers

#Region " Field Name constants "

#End Region

#Region " Insert methods "

  ''' <summary>
  '''  Insert row to Vouchers table if the keys are automatically generated.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection</param>
  ''' <param name="drRow">clsDr object containing the data to INSERT.</param>
  Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                   ByVal drRow As clsDbVouchers.clsDrVouchers)

    ' Inserts without an ID so that the database generates it, then writes the new key back into
    ' drRow(FieldNameID). No transaction is passed, so the connection must not have a pending
    ' local transaction, because SqlClient rejects such a command. Row values are sent as the row
    ' returns them, so a null column must read as DBNull.Value for NULL to be stored.
    Try

      ' The ID column is left out so that the database assigns it. The column list and the VALUES
      ' list must stay in the same order.
      Const cstrSql As String = "INSERT INTO [Vouchers] " & _
        "([Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], " & _
          "[IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], " & _
          "[SaleID], [Inactive], [Value], [Notes]) " & _
        "VALUES (@Number, @DateCreated, @DateIssued, @DateExpires, @CreatedBy, " & _
          "@IssuedBy, @IssuedTo, @Exported, @Issued, @Used, @DateUsed, " & _
          "@SaleID, @Inactive, @Value, @Notes)"

      ' Create a new command object.
      Using cmd As New SqlClient.SqlCommand(cstrSql, scConnection)
        ' Each command may take up to 30 seconds. A timeout raises a SqlException, which is
        ' wrapped below.
        cmd.CommandTimeout = 30

        ' Add parameters to the INSERT statement.
        cmd.Parameters.Add("@Number", SqlDbType.Int).Value = drRow(FieldNameNumber)
        cmd.Parameters.Add("@DateCreated", SqlDbType.DateTime2).Value = drRow(FieldNameDateCreated)
        cmd.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = drRow(FieldNameDateIssued)
        cmd.Parameters.Add("@DateExpires", SqlDbType.DateTime2).Value = drRow(FieldNameDateExpires)
        cmd.Parameters.Add("@CreatedBy", SqlDbType.Int).Value = drRow(FieldNameCreatedBy)
        cmd.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = drRow(FieldNameIssuedBy)
        cmd.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = drRow(FieldNameIssuedTo)
        cmd.Parameters.Add("@Exported", SqlDbType.Bit).Value = drRow(FieldNameExported)
        cmd.Parameters.Add("@Issued", SqlDbType.Bit).Value = drRow(FieldNameIssued)
        cmd.Parameters.Add("@Used", SqlDbType.Bit).Value = drRow(FieldNameUsed)
        cmd.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = drRow(FieldNameDateUsed)
        cmd.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(FieldNameSaleID)
        cmd.Parameters.Add("@Inactive", SqlDbType.Bit).Value = drRow(FieldNameInactive)
        cmd.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
        cmd.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = drRow(FieldNameNotes)

        ' Execute the command.
        cmd.ExecuteNonQuery()

      End Using

      ' Get the new key value and add (or update) it in the data row.
      Using cmdKey As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
        cmdKey.CommandTimeout = 30
        ' ExecuteScalar returns @@Identity as a numeric (Decimal) value, and it is stored in the
        ' row as returned. This must run on the same connection right after the INSERT. Another
        ' insert into an identity table on this connection in between would change the value read
        ' here.
        drRow(FieldNameID) = cmdKey.ExecuteScalar()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' ThreadAbortException is rethrown unchanged, so the abort is not wrapped into an
      ' ApplicationException by the handler below.
      Throw

    Catch ex As Exception
      ' Any other failure, including a timeout or a constraint violation, becomes an
      ' ApplicationException. The original exception is kept as InnerException and its message is
      ' appended.
      Throw New ApplicationException("clsDbVouchers.InsertAutoKeys: Error inserting record to table ""Vouchers"": " & ex.Message, ex)

    End Try

  End Sub
    
  ''' <summary>
  ''' Insert row to Vouchers table if the keys are manually set.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection</param>
  ''' <param name="drRow">clsDr object containing the data to INSERT.</param>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal drRow As clsDbVouchers.clsDrVouchers)

    ' Inserts with the ID taken from the row. The ID column must accept an explicit value; an
    ' identity column needs IDENTITY_INSERT ON for this table. A duplicate key makes the INSERT
    ' fail, and that surfaces as the ApplicationException below. Nothing is written back to the
    ' row.
    Try

      ' Unlike the auto-key form, ID is written explicitly, so @ID must be added along with the
      ' other parameters.
      Const cstrSql As String = "INSERT INTO [Vouchers] " & _
        "([ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], " & _
          "[IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], " & _
          "[SaleID], [Inactive], [Value], [Notes]) " & _
        "VALUES (@ID, @Number, @DateCreated, @DateIssued, @DateExpires, @CreatedBy, " & _
          "@IssuedBy, @IssuedTo, @Exported, @Issued, @Used, @DateUsed, " & _
          "@SaleID, @Inactive, @Value, @Notes)"

      ' Create a new command object.
      Using cmd As New SqlClient.SqlCommand(cstrSql, scConnection)
        cmd.CommandTimeout = 30

        ' Add parameters to the INSERT statement.
        cmd.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
        cmd.Parameters.Add("@Number", SqlDbType.Int).Value = drRow(FieldNameNumber)
        cmd.Parameters.Add("@DateCreated", SqlDbType.DateTime2).Value = drRow(FieldNameDateCreated)
        cmd.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = drRow(FieldNameDateIssued)
        cmd.Parameters.Add("@DateExpires", SqlDbType.DateTime2).Value = drRow(FieldNameDateExpires)
        cmd.Parameters.Add("@CreatedBy", SqlDbType.Int).Value = drRow(FieldNameCreatedBy)
        cmd.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = drRow(FieldNameIssuedBy)
        cmd.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = drRow(FieldNameIssuedTo)
        cmd.Parameters.Add("@Exported", SqlDbType.Bit).Value = drRow(FieldNameExported)
        cmd.Parameters.Add("@Issued", SqlDbType.Bit).Value = drRow(FieldNameIssued)
        cmd.Parameters.Add("@Used", SqlDbType.Bit).Value = drRow(FieldNameUsed)
        cmd.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = drRow(FieldNameDateUsed)
        cmd.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(FieldNameSaleID)
        cmd.Parameters.Add("@Inactive", SqlDbType.Bit).Value = drRow(FieldNameInactive)
        cmd.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
        cmd.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = drRow(FieldNameNotes)

        ' Execute the command.
        cmd.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.Insert: Error inserting record to table ""Vouchers"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Insert row to Vouchers table if the keys are automatically generated.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection</param>
  ''' <param name="stTransaction">SqlTransacton wrapping this command execution.</param>
  ''' <param name="intNumber">Value for column: ''Number''.</param>
  ''' <param name="dtDateCreated">Value for column: ''DateCreated''.</param>
  ''' <param name="dtDateIssued">Value for column: ''DateIssued''.</param>
  ''' <param name="dtDateExpires">Value for column: ''DateExpires''.</param>
  ''' <param name="intCreatedBy">Value for column: ''CreatedBy''.</param>
  ''' <param name="intIssuedBy">Value for column: ''IssuedBy''.</param>
  ''' <param name="intIssuedTo">Value for column: ''IssuedTo''.</param>
  ''' <param name="blnExported">Value for column: ''Exported''.</param>
  ''' <param name="blnIssued">Value for column: ''Issued''.</param>
  ''' <param name="blnUsed">Value for column: ''Used''.</param>
  ''' <param name="dtDateUsed">Value for column: ''DateUsed''.</param>
  ''' <param name="intSaleID">Value for column: ''SaleID''.</param>
  ''' <param name="blnInactive">Value for column: ''Inactive''.</param>
  ''' <param name="decValue">Value for column: ''Value''.</param>
  ''' <param name="strNotes">Value for column: ''Notes''.</param>
  ''' <returns>Integer value representing the value of the new key column(s).</returns>
  Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                ByVal intNumber As Integer, _
                                ByVal dtDateCreated As Date, _
                                ByVal dtDateIssued As Date?, _
                                ByVal dtDateExpires As Date, _
                                ByVal intCreatedBy As Integer, _
                                ByVal intIssuedBy As Integer?, _
                                ByVal intIssuedTo As Integer?, _
                                ByVal blnExported As Boolean, _
                                ByVal blnIssued As Boolean, _
                                ByVal blnUsed As Boolean, _
                                ByVal dtDateUsed As Date?, _
                                ByVal intSaleID As Integer?, _
                                ByVal blnInactive As Boolean, _
                                ByVal decValue As Decimal, _
                                ByVal strNotes As String) As Integer

    ' Returns the generated ID. Both commands carry stTransaction, so the caller decides commit or
    ' rollback. The connection must be the one the transaction was started on.
    Try

      Const cstrSql As String = "INSERT INTO [Vouchers] " & _
        "([Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], " & _
          "[IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], " & _
          "[SaleID], [Inactive], [Value], [Notes]) " & _
        "VALUES (@Number, @DateCreated, @DateIssued, @DateExpires, @CreatedBy, " & _
          "@IssuedBy, @IssuedTo, @Exported, @Issued, @Used, @DateUsed, " & _
          "@SaleID, @Inactive, @Value, @Notes)"

      ' Create a new command object.
      Using cmd As New SqlClient.SqlCommand(cstrSql, scConnection, stTransaction)
        cmd.CommandTimeout = 30

        ' Add parameters to the INSERT statement.
        cmd.Parameters.Add("@Number", SqlDbType.Int).Value = intNumber
        ' DateTime2 covers the full .NET Date range, so Date.MinValue (0001-01-01) is sent without
        ' overflow. The column type decides whether it can be stored.
        cmd.Parameters.Add("@DateCreated", SqlDbType.DateTime2).Value = dtDateCreated
        ' A Nullable with no value boxes to Nothing. A parameter whose Value is Nothing is treated
        ' as not supplied, and the INSERT fails. DBNull.Value sends SQL NULL instead, and the same
        ' applies to the other nullable arguments below.
        If Not dtDateIssued.HasValue Then
          cmd.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = DBNull.Value
        Else
          ' A Nullable that has a value boxes to its underlying Date, so the parameter receives a
          ' plain date.
          cmd.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = dtDateIssued
        End If
        cmd.Parameters.Add("@DateExpires", SqlDbType.DateTime2).Value = dtDateExpires
        cmd.Parameters.Add("@CreatedBy", SqlDbType.Int).Value = intCreatedBy
        If Not intIssuedBy.HasValue Then
          cmd.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = DBNull.Value
        Else
          cmd.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = intIssuedBy
        End If
        If Not intIssuedTo.HasValue Then
          cmd.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = DBNull.Value
        Else
          cmd.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = intIssuedTo
        End If
        cmd.Parameters.Add("@Exported", SqlDbType.Bit).Value = blnExported
        cmd.Parameters.Add("@Issued", SqlDbType.Bit).Value = blnIssued
        cmd.Parameters.Add("@Used", SqlDbType.Bit).Value = blnUsed
        If Not dtDateUsed.HasValue Then
          cmd.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = DBNull.Value
        Else
          cmd.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = dtDateUsed
        End If
        If Not intSaleID.HasValue Then
          cmd.Parameters.Add("@SaleID", SqlDbType.Int).Value = DBNull.Value
        Else
          cmd.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
        End If
        cmd.Parameters.Add("@Inactive", SqlDbType.Bit).Value = blnInactive
        cmd.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
        cmd.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = strNotes

        ' Execute the command.
        cmd.ExecuteNonQuery()

      End Using

      ' Get the new key value and return it.
      Using cmdKey As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        ' The key query carries the same transaction as the INSERT. SqlClient rejects a command on
        ' a connection with a pending local transaction unless the command is given that
        ' transaction. If the caller rolls back, the returned ID belongs to no stored row.
        cmdKey.CommandTimeout = 30
        ' @@Identity comes back as numeric, so CInt converts it. For a new row with ID 42 the
        ' scalar is 42D and the function returns 42. A value above Integer.MaxValue fails here and
        ' is wrapped below, even though the INSERT has already run in the transaction.
        Return CInt(cmdKey.ExecuteScalar())
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.Insert: Error inserting record to table ""Vouchers"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Insert row to Vouchers table if the keys are manually set.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection</param>
  ''' <param name="stTransaction">SqlTransacton wrapping this command execution.</param>
  ''' <param name="intID">Value for column: ''ID''.</param>
  ''' <param name="intNumber">Value for column: ''Number''.</param>
  ''' <param name="dtDateCreated">Value for column: ''DateCreated''.</param>
  ''' <param name="dtDateIssued">Value for column: ''DateIssued''.</param>
  ''' <param name="dtDateExpires">Value for column: ''DateExpires''.</param>
  ''' <param name="intCreatedBy">Value for column: ''CreatedBy''.</param>
  ''' <param name="intIssuedBy">Value for column: ''IssuedBy''.</param>
  ''' <param name="intIssuedTo">Value for column: ''IssuedTo''.</param>
  ''' <param name="blnExported">Value for column: ''Exported''.</param>
  ''' <param name="blnIssued">Value for column: ''Issued''.</param>
  ''' <param name="blnUsed">Value for column: ''Used''.</param>
  ''' <param name="dtDateUsed">Value for column: ''DateUsed''.</param>
  ''' <param name="intSaleID">Value for column: ''SaleID''.</param>
  ''' <param name="blnInactive">Value for column: ''Inactive''.</param>
  ''' <param name="decValue">Value for column: ''Value''.</param>
  ''' <param name="strNotes">Value for column: ''Notes''.</param>
  Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction, _
                           ByVal intID As Integer, _
                           ByVal intNumber As Integer, _
                           ByVal dtDateCreated As Date, _
                           ByVal dtDateIssued As Date?, _
                           ByVal dtDateExpires As Date, _
                           ByVal intCreatedBy As Integer, _
                           ByVal intIssuedBy As Integer?, _
                           ByVal intIssuedTo As Integer?, _
                           ByVal blnExported As Boolean, _
                           ByVal blnIssued As Boolean, _
                           ByVal blnUsed As Boolean, _
                           ByVal dtDateUsed As Date?, _
                           ByVal intSaleID As Integer?, _
                           ByVal blnInactive As Boolean, _
                           ByVal decValue As Decimal, _
                           ByVal strNotes As String)

    ' Inserts the caller's intID inside stTransaction. The same rules on explicit ID values and
    ' duplicate keys apply as for InsertManualKeys, and the caller decides commit or rollback.
    Try

      Const cstrSql As String = "INSERT INTO [Vouchers] " & _
        "([ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], " & _
          "[IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], " & _
          "[SaleID], [Inactive], [Value], [Notes]) " & _
        "VALUES (@ID, @Number, @DateCreated, @DateIssued, @DateExpires, @CreatedBy, " & _
          "@IssuedBy, @IssuedTo, @Exported, @Issued, @Used, @DateUsed, " & _
          "@SaleID, @Inactive, @Value, @Notes)"

      ' Create a new command object.
      Using cmd As New SqlClient.SqlCommand(cstrSql, scConnection, stTransaction)
        cmd.CommandTimeout = 30

        ' Add parameters to the INSERT statement.
        cmd.Parameters.Add("@ID", SqlDbType.Int).Value = intID
        cmd.Parameters.Add("@Number", SqlDbType.Int).Value = intNumber
        cmd.Parameters.Add("@DateCreated", SqlDbType.DateTime2).Value = dtDateCreated
        If Not dtDateIssued.HasValue Then
          cmd.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = DBNull.Value
        Else
          cmd.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = dtDateIssued
        End If
        cmd.Parameters.Add("@DateExpires", SqlDbType.DateTime2).Value = dtDateExpires
        cmd.Parameters.Add("@CreatedBy", SqlDbType.Int).Value = intCreatedBy
        If Not intIssuedBy.HasValue Then
          cmd.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = DBNull.Value
        Else
          cmd.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = intIssuedBy
        End If
        If Not intIssuedTo.HasValue Then
          cmd.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = DBNull.Value
        Else
          cmd.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = intIssuedTo
        End If
        cmd.Parameters.Add("@Exported", SqlDbType.Bit).Value = blnExported
        cmd.Parameters.Add("@Issued", SqlDbType.Bit).Value = blnIssued
        cmd.Parameters.Add("@Used", SqlDbType.Bit).Value = blnUsed
        If Not dtDateUsed.HasValue Then
          cmd.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = DBNull.Value
        Else
          cmd.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = dtDateUsed
        End If
        If Not intSaleID.HasValue Then
          cmd.Parameters.Add("@SaleID", SqlDbType.Int).Value = DBNull.Value
        Else
          cmd.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
        End If
        cmd.Parameters.Add("@Inactive", SqlDbType.Bit).Value = blnInactive
        cmd.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
        cmd.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = strNotes

        ' Execute the command.
        cmd.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.Insert: Error inserting record to table ""Vouchers"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Insert row to Vouchers table if the keys are automatically generated.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection</param>
  ''' <param name="stTransaction">SqlTransacton wrapping this command execution.</param>
  ''' <param name="drRow">clsDr object containing the data to INSERT.</param>
  Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                   ByVal stTransaction As SqlClient.SqlTransaction, _
                                   ByVal drRow As clsDbVouchers.clsDrVouchers)

    ' Works like the connection-only InsertAutoKeys, but the INSERT and the key query both run
    ' inside stTransaction, so the key read sees this transaction's insert.
    Try

      Const cstrSql As String = "INSERT INTO [Vouchers] " & _
        "([Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], " & _
          "[IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], " & _
          "[SaleID], [Inactive], [Value], [Notes]) " & _
        "VALUES (@Number, @DateCreated, @DateIssued, @DateExpires, @CreatedBy, " & _
          "@IssuedBy, @IssuedTo, @Exported, @Issued, @Used, @DateUsed, " & _
          "@SaleID, @Inactive, @Value, @Notes)"

      ' Create a new command object.
      Using cmd As New SqlClient.SqlCommand(cstrSql, scConnection, stTransaction)
        cmd.CommandTimeout = 30

        ' Add parameters to the INSERT statement.
        cmd.Parameters.Add("@Number", SqlDbType.Int).Value = drRow(FieldNameNumber)
        cmd.Parameters.Add("@DateCreated", SqlDbType.DateTime2).Value = drRow(FieldNameDateCreated)
        cmd.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = drRow(FieldNameDateIssued)
        cmd.Parameters.Add("@DateExpires", SqlDbType.DateTime2).Value = drRow(FieldNameDateExpires)
        cmd.Parameters.Add("@CreatedBy", SqlDbType.Int).Value = drRow(FieldNameCreatedBy)
        cmd.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = drRow(FieldNameIssuedBy)
        cmd.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = drRow(FieldNameIssuedTo)
        cmd.Parameters.Add("@Exported", SqlDbType.Bit).Value = drRow(FieldNameExported)
        cmd.Parameters.Add("@Issued", SqlDbType.Bit).Value = drRow(FieldNameIssued)
        cmd.Parameters.Add("@Used", SqlDbType.Bit).Value = drRow(FieldNameUsed)
        cmd.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = drRow(FieldNameDateUsed)
        cmd.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(FieldNameSaleID)
        cmd.Parameters.Add("@Inactive", SqlDbType.Bit).Value = drRow(FieldNameInactive)
        cmd.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
        cmd.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = drRow(FieldNameNotes)

        ' Execute the command.
        cmd.ExecuteNonQuery()

      End Using

      ' Get the new key value and add (or update) it in the data row.
      Using cmdKey As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        cmdKey.CommandTimeout = 30
        ' This runs inside stTransaction like the INSERT. The numeric @@Identity value is written
        ' to the row as returned.
        drRow(FieldNameID) = cmdKey.ExecuteScalar()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.InsertAutoKeys: Error inserting record to table ""Vouchers"": " & ex.Message, ex)

    End Try

  End Sub
  
  ''' <summary>
  ''' Insert row to Vouchers table if the keys are manually set.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection</param>
  ''' <param name="stTransaction">SqlTransacton wrapping this command execution.</param>
  ''' <param name="drRow">clsDr object containing the data to INSERT.</param>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal stTransaction As SqlClient.SqlTransaction, _
                                     ByVal drRow As clsDbVouchers.clsDrVouchers)

    ' Works like the connection-only InsertManualKeys, but inside stTransaction, so the caller
    ' decides commit or rollback after a success or a failure.
    Try

      Const cstrSql As String = "INSERT INTO [Vouchers] " & _
        "([ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], " & _
          "[IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], " & _
          "[SaleID], [Inactive], [Value], [Notes]) " & _
        "VALUES (@ID, @Number, @DateCreated, @DateIssued, @DateExpires, @CreatedBy, " & _
          "@IssuedBy, @IssuedTo, @Exported, @Issued, @Used, @DateUsed, " & _
          "@SaleID, @Inactive, @Value, @Notes)"

      ' Create a new command object.
      Using cmd As New SqlClient.SqlCommand(cstrSql, scConnection, stTransaction)
        cmd.CommandTimeout = 30

        ' Add parameters to the INSERT statement.
        cmd.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
        cmd.Parameters.Add("@Number", SqlDbType.Int).Value = drRow(FieldNameNumber)
        cmd.Parameters.Add("@DateCreated", SqlDbType.DateTime2).Value = drRow(FieldNameDateCreated)
        cmd.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = drRow(FieldNameDateIssued)
        cmd.Parameters.Add("@DateExpires", SqlDbType.DateTime2).Value = drRow(FieldNameDateExpires)
        cmd.Parameters.Add("@CreatedBy", SqlDbType.Int).Value = drRow(FieldNameCreatedBy)
        cmd.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = drRow(FieldNameIssuedBy)
        cmd.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = drRow(FieldNameIssuedTo)
        cmd.Parameters.Add("@Exported", SqlDbType.Bit).Value = drRow(FieldNameExported)
        cmd.Parameters.Add("@Issued", SqlDbType.Bit).Value = drRow(FieldNameIssued)
        cmd.Parameters.Add("@Used", SqlDbType.Bit).Value = drRow(FieldNameUsed)
        cmd.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = drRow(FieldNameDateUsed)
        cmd.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(FieldNameSaleID)
        cmd.Parameters.Add("@Inactive", SqlDbType.Bit).Value = drRow(FieldNameInactive)
        cmd.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
        cmd.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = drRow(FieldNameNotes)

        ' Execute the command.
        cmd.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbVouchers.Insert: Error inserting record to table ""Vouchers"": " & ex.Message, ex)

    End Try

  End Sub

#End Region

End Class
