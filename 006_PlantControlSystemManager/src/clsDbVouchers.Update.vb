' Writes changes to one existing row of the Vouchers table in SQL Server, matched by its ID,
' through several overloads of a shared Update method. The overloads take the new values in one of
' three ways: as one argument per column, as a clsDrVouchers row, or as a caller-built list of
' SqlParameter objects from which the SET clause is assembled. They also handle the connection in
' three ways: they open and close their own connection from Connection.PcsConnectionString, use an
' open connection the caller owns, or use that connection together with a caller's SqlTransaction.
' Every overload runs a single UPDATE through ExecuteNonQuery with a 30-second timeout and ignores
' the affected-row count, so an ID that matches no row changes nothing and raises no error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbVouchers


#Region " Update Methods "

    ''' <summary>
    ''' Full-column overload that manages its own connection. Every column except ID is overwritten,
    ''' so the caller must pass the current value of any column it does not mean to change. Each
    ''' nullable argument without a value is written as SQL NULL.
    ''' </summary>
    Friend Shared Sub Update( _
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

        ' Purpose : Update a row in the Vouchers table 

        Try

            ' Every @name in this text needs a matching parameter added below. If one is left out,
            ' the failure only shows when the statement executes, and it reaches the caller
            ' wrapped in the ApplicationException from the catch block.
            Dim strSQL As String = _
             "UPDATE [Vouchers] " & _
             "SET [Number] = @Number, [DateCreated] = @DateCreated, [DateIssued] = @DateIssued, " & _
             "[DateExpires] = @DateExpires, [CreatedBy] = @CreatedBy, [IssuedBy] = @IssuedBy, " & _
             "[IssuedTo] = @IssuedTo, [Exported] = @Exported, [Issued] = @Issued, [Used] = @Used, " & _
             "[DateUsed] = @DateUsed, [SaleID] = @SaleID, [Inactive] = @Inactive, [Value] = @Value, " & _
             "[Notes] = @Notes " & _
             "WHERE [ID] = @ID"
            ' A fresh connection is opened for each call and disposed by Using even when an
            ' exception is thrown. The statement therefore runs on its own and commits by itself,
            ' outside any transaction the caller may hold elsewhere.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Limits the wait for the UPDATE to 30 seconds. If it runs longer, ADO.NET
                    ' raises a timeout exception, which the catch block below wraps.
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                    scCommand.Parameters.Add("@Number", SqlDbType.Int).Value = intNumber
                    scCommand.Parameters.Add("@DateCreated", SqlDbType.DateTime2).Value = dtDateCreated
                    ' An empty Nullable boxes to Nothing, and ADO.NET treats a parameter whose
                    ' Value is Nothing as not supplied at all. An empty dtDateIssued is therefore
                    ' replaced with DBNull.Value so that SQL NULL is sent instead.
                    If dtDateIssued.HasValue = False Then
                        scCommand.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = DBNull.Value
                    Else
                        ' When it has a value, the Nullable boxes to its underlying Date, so the
                        ' parameter receives a plain DateTime.
                        scCommand.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = dtDateIssued
                    End If
                    scCommand.Parameters.Add("@DateExpires", SqlDbType.DateTime2).Value = dtDateExpires
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.Int).Value = intCreatedBy
                    ' The same empty-to-DBNull mapping is applied to each nullable argument in
                    ' turn: IssuedBy, IssuedTo, DateUsed and SaleID.
                    If intIssuedBy.HasValue = False Then
                        scCommand.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = intIssuedBy
                    End If
                    If intIssuedTo.HasValue = False Then
                        scCommand.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = intIssuedTo
                    End If
                    scCommand.Parameters.Add("@Exported", SqlDbType.Bit).Value = blnExported
                    scCommand.Parameters.Add("@Issued", SqlDbType.Bit).Value = blnIssued
                    scCommand.Parameters.Add("@Used", SqlDbType.Bit).Value = blnUsed
                    If dtDateUsed.HasValue = False Then
                        scCommand.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = dtDateUsed
                    End If
                    If intSaleID.HasValue = False Then
                        scCommand.Parameters.Add("@SaleID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
                    End If
                    scCommand.Parameters.Add("@Inactive", SqlDbType.Bit).Value = blnInactive
                    ' No precision or scale is set on this Decimal parameter, so ADO.NET derives
                    ' them from decValue itself. For example, 12.50 is sent with scale 2.
                    scCommand.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
                    ' Unlike the nullable arguments above, strNotes gets no DBNull mapping, and no
                    ' size is set. The length of the parameter is taken from the string that is
                    ' passed.
                    scCommand.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = strNotes
                    ' The return value, which is the number of rows changed, is discarded. A call
                    ' with an ID that does not exist completes exactly like a successful update.
                    scCommand.ExecuteNonQuery()
                End Using  ' scCommand
                ' Closes the connection explicitly before Using disposes it. Dispose would also
                ' close it, so this line only returns the connection to the pool slightly earlier.
                scConnection.Close()
            End Using  ' scConnection

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not disguised as an
            ' ApplicationException. The runtime re-raises ThreadAbortException at the end of a
            ' catch block in any case.
            Throw

        Catch ex As Exception
            ' Wraps every other failure, both database and argument errors, with the table name
            ' and the original message, and keeps the original exception as InnerException for
            ' callers that need the SqlException details.
            Throw New ApplicationException("clsDbVouchers.Update: Error updating record in table ""Vouchers"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Overload that takes every column value from a clsDrVouchers row, looked up through the
    ''' class's FieldName members. Values go to the parameters exactly as drRow returns them, with
    ''' no HasValue or DBNull mapping here. An empty column must therefore already come out of drRow
    ''' as DBNull.Value to be written as NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDbVouchers.clsDrVouchers)

        ' Purpose : Update a row in the Vouchers table 

        Try

            Dim strSQL As String = _
             "UPDATE [Vouchers] " & _
             "SET [Number] = @Number, [DateCreated] = @DateCreated, [DateIssued] = @DateIssued, " & _
             "[DateExpires] = @DateExpires, [CreatedBy] = @CreatedBy, [IssuedBy] = @IssuedBy, " & _
             "[IssuedTo] = @IssuedTo, [Exported] = @Exported, [Issued] = @Issued, [Used] = @Used, " & _
             "[DateUsed] = @DateUsed, [SaleID] = @SaleID, [Inactive] = @Inactive, [Value] = @Value, " & _
             "[Notes] = @Notes " & _
             "WHERE [ID] = @ID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID that selects the record also comes from the row, so whichever row
                    ' object is passed decides which database record is overwritten.
                    scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
                    scCommand.Parameters.Add("@Number", SqlDbType.Int).Value = drRow(FieldNameNumber)
                    scCommand.Parameters.Add("@DateCreated", SqlDbType.DateTime2).Value = drRow(FieldNameDateCreated)
                    scCommand.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = drRow(FieldNameDateIssued)
                    scCommand.Parameters.Add("@DateExpires", SqlDbType.DateTime2).Value = drRow(FieldNameDateExpires)
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.Int).Value = drRow(FieldNameCreatedBy)
                    scCommand.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = drRow(FieldNameIssuedBy)
                    scCommand.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = drRow(FieldNameIssuedTo)
                    scCommand.Parameters.Add("@Exported", SqlDbType.Bit).Value = drRow(FieldNameExported)
                    scCommand.Parameters.Add("@Issued", SqlDbType.Bit).Value = drRow(FieldNameIssued)
                    scCommand.Parameters.Add("@Used", SqlDbType.Bit).Value = drRow(FieldNameUsed)
                    scCommand.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = drRow(FieldNameDateUsed)
                    scCommand.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(FieldNameSaleID)
                    scCommand.Parameters.Add("@Inactive", SqlDbType.Bit).Value = drRow(FieldNameInactive)
                    scCommand.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
                    scCommand.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = drRow(FieldNameNotes)
                    scCommand.ExecuteNonQuery()
                End Using  ' scCommand
                scConnection.Close()
            End Using  ' scConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.Update: Error updating record in table ""Vouchers"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub Update(ByVal intID As Integer, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Purpose : Update a row in the Vouchers table 

        Dim strSQL As String
        Dim lstrParamNames As New List(Of String)

        ' The name-checking loop runs inside the Try. The ApplicationException it throws for a bad
        ' name is therefore caught below and rethrown wrapped in a second ApplicationException,
        ' with the first one as InnerException.
        Try

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A name without a leading '@' would produce an invalid column assignment, so it
                ' is rejected before any connection is opened.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading '@', not only the first. For example, "@Notes"
                ' becomes "[Notes] = @Notes", and "@@Notes" would also give the column [Notes].
                lstrParamNames.Add("[" & spParam.ParameterName.TrimStart("@"c) & "]" & " = " & spParam.ParameterName)
            Next spParam

            ' With an empty aspParams the joined list is empty, producing "UPDATE [Vouchers] SET
            ' WHERE [ID] = @ID". SQL Server rejects this at execution, and the error is wrapped
            ' like any other.
            strSQL = "UPDATE [Vouchers] SET " & String.Join(", ", lstrParamNames.ToArray) & _
             " WHERE [ID] = @ID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' @ID is added first and comes from intID. The WHERE clause always uses it, so
                    ' it must not also be needed as a caller-supplied value.
                    scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                    ' Adds the caller's own SqlParameter objects to this command. Their types,
                    ' sizes and values are used exactly as the caller set them.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using  ' scCommand
                scConnection.Close()
            End Using  ' scConnection

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.Update: Error updating record in table ""Vouchers"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same full-column update as the first overload, but it runs on a connection the caller
    ''' supplies. The connection must already be open, because it is neither opened nor closed here.
    ''' If the connection has a pending local transaction, ADO.NET refuses a command that has no
    ''' transaction, so that case must use the overload that takes a SqlTransaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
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

        ' Purpose : Update a row in the Vouchers table 

        Try

            Dim strSQL As String = _
             "UPDATE [Vouchers] " & _
             "SET [Number] = @Number, [DateCreated] = @DateCreated, [DateIssued] = @DateIssued, " & _
             "[DateExpires] = @DateExpires, [CreatedBy] = @CreatedBy, [IssuedBy] = @IssuedBy, " & _
             "[IssuedTo] = @IssuedTo, [Exported] = @Exported, [Issued] = @Issued, [Used] = @Used, " & _
             "[DateUsed] = @DateUsed, [SaleID] = @SaleID, [Inactive] = @Inactive, [Value] = @Value, " & _
             "[Notes] = @Notes " & _
             "WHERE [ID] = @ID"
            ' The command is bound to the caller's connection. Only the command is disposed by
            ' this Using, so the connection stays open for the caller's later statements.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                scCommand.Parameters.Add("@Number", SqlDbType.Int).Value = intNumber
                scCommand.Parameters.Add("@DateCreated", SqlDbType.DateTime2).Value = dtDateCreated
                ' The nullable-to-DBNull handling below is the same as in the first overload,
                ' because a Nothing Value would count as a missing parameter.
                If dtDateIssued.HasValue = False Then
                    scCommand.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = dtDateIssued
                End If
                scCommand.Parameters.Add("@DateExpires", SqlDbType.DateTime2).Value = dtDateExpires
                scCommand.Parameters.Add("@CreatedBy", SqlDbType.Int).Value = intCreatedBy
                If intIssuedBy.HasValue = False Then
                    scCommand.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = intIssuedBy
                End If
                If intIssuedTo.HasValue = False Then
                    scCommand.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = intIssuedTo
                End If
                scCommand.Parameters.Add("@Exported", SqlDbType.Bit).Value = blnExported
                scCommand.Parameters.Add("@Issued", SqlDbType.Bit).Value = blnIssued
                scCommand.Parameters.Add("@Used", SqlDbType.Bit).Value = blnUsed
                If dtDateUsed.HasValue = False Then
                    scCommand.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = dtDateUsed
                End If
                If intSaleID.HasValue = False Then
                    scCommand.Parameters.Add("@SaleID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
                End If
                scCommand.Parameters.Add("@Inactive", SqlDbType.Bit).Value = blnInactive
                scCommand.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
                scCommand.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = strNotes
                ' No Close follows. The connection belongs to the caller and is left open whether
                ' the update succeeds or fails.
                scCommand.ExecuteNonQuery()
            End Using  ' scCommand

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message text is the same in every overload, so it identifies the table but not
            ' which overload failed. The stack trace of the inner exception does show that.
            Throw New ApplicationException("clsDbVouchers.Update: Error updating record in table ""Vouchers"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-object overload that runs on the caller's open connection. As in the row overload above,
    ''' values are passed through from drRow without any DBNull mapping, and the row's own ID
    ''' selects the record.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbVouchers.clsDrVouchers)

        ' Purpose : Update a row in the Vouchers table 

        Try

            Dim strSQL As String = _
             "UPDATE [Vouchers] " & _
             "SET [Number] = @Number, [DateCreated] = @DateCreated, [DateIssued] = @DateIssued, " & _
             "[DateExpires] = @DateExpires, [CreatedBy] = @CreatedBy, [IssuedBy] = @IssuedBy, " & _
             "[IssuedTo] = @IssuedTo, [Exported] = @Exported, [Issued] = @Issued, [Used] = @Used, " & _
             "[DateUsed] = @DateUsed, [SaleID] = @SaleID, [Inactive] = @Inactive, [Value] = @Value, " & _
             "[Notes] = @Notes " & _
             "WHERE [ID] = @ID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
                scCommand.Parameters.Add("@Number", SqlDbType.Int).Value = drRow(FieldNameNumber)
                scCommand.Parameters.Add("@DateCreated", SqlDbType.DateTime2).Value = drRow(FieldNameDateCreated)
                scCommand.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = drRow(FieldNameDateIssued)
                scCommand.Parameters.Add("@DateExpires", SqlDbType.DateTime2).Value = drRow(FieldNameDateExpires)
                scCommand.Parameters.Add("@CreatedBy", SqlDbType.Int).Value = drRow(FieldNameCreatedBy)
                scCommand.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = drRow(FieldNameIssuedBy)
                scCommand.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = drRow(FieldNameIssuedTo)
                scCommand.Parameters.Add("@Exported", SqlDbType.Bit).Value = drRow(FieldNameExported)
                scCommand.Parameters.Add("@Issued", SqlDbType.Bit).Value = drRow(FieldNameIssued)
                scCommand.Parameters.Add("@Used", SqlDbType.Bit).Value = drRow(FieldNameUsed)
                scCommand.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = drRow(FieldNameDateUsed)
                scCommand.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(FieldNameSaleID)
                scCommand.Parameters.Add("@Inactive", SqlDbType.Bit).Value = drRow(FieldNameInactive)
                scCommand.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
                scCommand.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = drRow(FieldNameNotes)
                ' Runs outside any transaction, so the change commits as soon as this statement
                ' completes, unless the caller's connection is enlisted in an ambient transaction.
                scCommand.ExecuteNonQuery()
            End Using  ' scCommand

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.Update: Error updating record in table ""Vouchers"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Partial-update overload that runs on the caller's open connection. It builds the SET clause
    ''' from aspParams in the same way as the overload above, with the same '@' check and the same
    ''' result on an empty list.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                                        ByVal intID As Integer, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Purpose : Update a row in the Vouchers table 

        Dim strSQL As String
        Dim lstrParamNames As New List(Of String)

        ' The Try also covers the name check, so a rejected name reaches the caller as an
        ' ApplicationException wrapped inside another ApplicationException.
        Try

            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrParamNames.Add("[" & spParam.ParameterName.TrimStart("@"c) & "]" & " = " & spParam.ParameterName)
            Next spParam

            ' Column order in SET follows the order of aspParams. That order does not change the
            ' result, because each column is assigned independently.
            strSQL = "UPDATE [Vouchers] SET " & String.Join(", ", lstrParamNames.ToArray) & _
             " WHERE [ID] = @ID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                ' The caller's parameters follow @ID in the command's collection. ADO.NET matches
                ' parameters by name, not by position.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using  ' scCommand

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbVouchers.Update: Error updating record in table ""Vouchers"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Full-column overload that runs the UPDATE inside the caller's transaction. stTransaction
    ''' must have been started on scConnection. The change becomes permanent only when the caller
    ''' commits, and it is undone if the caller rolls back.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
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

        ' Purpose : Update a row in the Vouchers table 

        Try

            Dim strSQL As String = _
             "UPDATE [Vouchers] " & _
             "SET [Number] = @Number, [DateCreated] = @DateCreated, [DateIssued] = @DateIssued, " & _
             "[DateExpires] = @DateExpires, [CreatedBy] = @CreatedBy, [IssuedBy] = @IssuedBy, " & _
             "[IssuedTo] = @IssuedTo, [Exported] = @Exported, [Issued] = @Issued, [Used] = @Used, " & _
             "[DateUsed] = @DateUsed, [SaleID] = @SaleID, [Inactive] = @Inactive, [Value] = @Value, " & _
             "[Notes] = @Notes " & _
             "WHERE [ID] = @ID"
            ' Passing stTransaction to the constructor enlists the command in that transaction.
            ' This is required because ADO.NET rejects a command on a connection that has a
            ' pending local transaction unless the command carries it.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                scCommand.Parameters.Add("@Number", SqlDbType.Int).Value = intNumber
                scCommand.Parameters.Add("@DateCreated", SqlDbType.DateTime2).Value = dtDateCreated
                If dtDateIssued.HasValue = False Then
                    scCommand.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@DateIssued", SqlDbType.DateTime2).Value = dtDateIssued
                End If
                scCommand.Parameters.Add("@DateExpires", SqlDbType.DateTime2).Value = dtDateExpires
                scCommand.Parameters.Add("@CreatedBy", SqlDbType.Int).Value = intCreatedBy
                If intIssuedBy.HasValue = False Then
                    scCommand.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IssuedBy", SqlDbType.Int).Value = intIssuedBy
                End If
                If intIssuedTo.HasValue = False Then
                    scCommand.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IssuedTo", SqlDbType.Int).Value = intIssuedTo
                End If
                scCommand.Parameters.Add("@Exported", SqlDbType.Bit).Value = blnExported
                scCommand.Parameters.Add("@Issued", SqlDbType.Bit).Value = blnIssued
                scCommand.Parameters.Add("@Used", SqlDbType.Bit).Value = blnUsed
                If dtDateUsed.HasValue = False Then
                    scCommand.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@DateUsed", SqlDbType.DateTime2).Value = dtDateUsed
                End If
                If intSaleID.HasValue = False Then
                    scCommand.Parameters.Add("@SaleID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
                End If
                scCommand.Parameters.Add("@Inactive", SqlDbType.Bit).Value = blnInactive
                scCommand.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
                scCommand.Parameters.Add("@Notes", SqlDbType.NVarChar).Value = strNotes
                ' On failure the transaction is neither committed nor rolled back here. The
                ' wrapped exception propagates, and the caller decides what happens to the
                ' transaction.
                scCommand.ExecuteNonQuery()
            End Using  ' scCommand

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Wraps the failure as in the other overloads. The caller's transaction and connection
            ' are still open when this exception reaches them.
            Throw New ApplicationException("clsDbVouchers.Update: Error updating record in table ""Vouchers"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
