' Reads and writes rows of the PosOnSpecial table, where each row holds a product code, start and
' end dates, a tax-inclusive price and Enabled and IsDeleted flags, keyed by an integer ID. Every
' method builds a parameterised SQL statement and binds values from plain arguments, from a
' clsDrPosOnSpecial row or from SqlParameter objects the caller builds. It runs the statement with
' a 30-second timeout and wraps any failure other than a thread abort in an ApplicationException,
' keeping the original as the inner exception. Overloads with no connection argument open and
' close their own connection from Connection.PcsConnectionString. Overloads that take a connection
' expect it to be open already, and those that also take a transaction enlist the command in it,
' so the caller decides whether to commit or roll back. The read methods fill a clsDtPosOnSpecial
' table and return only its first row, or Nothing when no row matches.
Partial Friend NotInheritable Class clsDbPosOnSpecial

#Region " Field Name Constants "

#End Region

#Region " Methods "

#Region " Insert with manual keys "

    ''' <summary>
    ''' Inserts one row on the caller's open connection inside the caller's transaction, taking
    ''' every column from drRow, ID included. The key is supplied by the caller rather than
    ''' generated by this statement. Nothing is made permanent here: the row stays only if the
    ''' caller commits stTransaction, and a rollback removes it.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrPosOnSpecial)

        Try

            ' The column list and the VALUES list are in the same order. Adding a column means
            ' adding it to both lists and binding a matching parameter below.
            Dim strSql As String = _
                "INSERT INTO [PosOnSpecial] " & _
                    "([ID], " & _
                    "[ProductCode], " & _
                    "[DateStart], " & _
                    "[DateEnd], " & _
                    "[PriceIncTax], " & _
                    "[Enabled], " & _
                    "[IsDeleted]" & _
                    ") VALUES " & _
                    "(@ID, " & _
                    "@ProductCode, " & _
                    "@DateStart, " & _
                    "@DateEnd, " & _
                    "@PriceIncTax, " & _
                    "@Enabled, " & _
                    "@IsDeleted" & _
                    ")"

            ' stTransaction has to be passed because SqlCommand refuses to run on a connection
            ' that has a pending local transaction unless the command is enlisted in it. The
            ' transaction must also belong to scConnection.
            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' The timeout is in seconds. A slower statement raises an exception that the
                ' general handler below wraps.
                cmdToExecute.CommandTimeout = 30

                ' Add Parameters and Values
                cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
                ' Values come straight from the row's indexer, so a null column arrives as
                ' DBNull.Value and is written as SQL NULL with no conversion here. The declared
                ' SqlDbType fixes the server type sent for each value.
                cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCode)
                cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = drRow(FieldNameDateStart)
                cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = drRow(FieldNameDateEnd)
                ' No precision or scale is set on this Decimal parameter, so SqlClient infers them
                ' from the value being sent.
                cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = drRow(FieldNamePriceIncTax)
                cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)
                cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = drRow(FieldNameIsDeleted)

                ' Execute query
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so it still reaches
            ' callers as an abort.
            Throw
        Catch ex As Exception
            ' Any other error, such as a constraint violation or a timeout, is wrapped with the
            ' table name. The original exception is kept as InnerException, so its message and
            ' stack survive.
            Throw New ApplicationException("clsDbPosOnSpecial.Insert: Error inserting record to table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Update with params "

    ''' <summary>
    ''' Overwrites every non-key column of the row whose ID equals intID, on a connection of its
    ''' own. The affected-row count from ExecuteNonQuery is discarded, so an ID that matches no row
    ''' changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal intID As Integer, _
        ByVal strProductCode As String, _
        ByVal dtDateStart As Date?, _
        ByVal dtDateEnd As Date?, _
        ByVal decPriceIncTax As Decimal, _
        ByVal blnEnabled As Boolean, _
        ByVal blnIsDeleted As Boolean)


        Try

            ' ID appears only in the WHERE clause, so this statement never changes the key itself.
            Dim strSql As String = _
       "UPDATE [PosOnSpecial] SET " & _
           "[ProductCode] = @ProductCode, " & _
           "[DateStart] = @DateStart, " & _
           "[DateEnd] = @DateEnd, " & _
           "[PriceIncTax] = @PriceIncTax, " & _
           "[Enabled] = @Enabled, " & _
           "[IsDeleted] = @IsDeleted " & _
       "WHERE [ID] = @ID"


            ' The connection is created, opened and disposed within this call. The update
            ' therefore commits on its own and cannot take part in a caller's transaction.
            Using cnOpen As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnOpen.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strSql, cnOpen)

                    cmdToExecute.CommandTimeout = 30

                    ' Add Parameters and Values
                    cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                    cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = strProductCode
                    ' An empty Date? boxes to Nothing, which SqlClient treats as a parameter with
                    ' no value rather than as NULL, so it is replaced with DBNull.Value. For
                    ' example, dtDateStart = Nothing writes NULL to DateStart.
                    If (dtDateStart.HasValue = False) Then
                        cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = dtDateStart
                    End If
                    ' The end date follows the same rule. A value that is present is sent as a
                    ' Date parameter, so only its date part is stored.
                    If (dtDateEnd.HasValue = False) Then
                        cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = dtDateEnd
                    End If
                    ' Price and both flags are non-nullable arguments, so this overload can never
                    ' write NULL into those columns.
                    cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = decPriceIncTax
                    cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled
                    cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = blnIsDeleted

                    ' Execute query
                    cmdToExecute.ExecuteNonQuery()

                End Using

                ' Close runs only on success. If anything above throws, the Using block still
                ' disposes the connection, which closes it.
                cnOpen.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Update: Error updating record in table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#Region " Update with DataRow "

    ''' <summary>
    ''' Performs the same full-column update as the argument overload, but reads every value from
    ''' drRow, including the key used in the WHERE clause, and uses a connection of its own. If the
    ''' row's ID was edited in memory, the row matching the new ID is the one updated.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrPosOnSpecial)

        Try

            Dim strSql As String = _
                "UPDATE [PosOnSpecial] SET " & _
                    "[ProductCode] = @ProductCode, " & _
                    "[DateStart] = @DateStart, " & _
                    "[DateEnd] = @DateEnd, " & _
                    "[PriceIncTax] = @PriceIncTax, " & _
                    "[Enabled] = @Enabled, " & _
                    "[IsDeleted] = @IsDeleted " & _
                "WHERE [ID] = @ID"

            ' Each call opens its own connection, so each call is a separate statement that
            ' commits automatically.
            Using cnOpen As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnOpen.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strSql, cnOpen)

                    cmdToExecute.CommandTimeout = 30

                    ' Add Parameters and Values
                    cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
                    cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCode)
                    ' There is no HasValue check here, because a null column already reads as
                    ' DBNull.Value from the row and is sent as NULL.
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = drRow(FieldNameDateStart)
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = drRow(FieldNameDateEnd)
                    cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = drRow(FieldNamePriceIncTax)
                    cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)
                    cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = drRow(FieldNameIsDeleted)

                    ' Execute query
                    cmdToExecute.ExecuteNonQuery()

                End Using

                cnOpen.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Update: Error updating record in table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Update with dynamic SET and params "

    Friend Shared Sub Update(ByVal intID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String
        Dim aszSetStatements As New List(Of String)

        Try

            ' Create a list of dynamic SET statements.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A name without a leading @ is rejected before any SQL is built, because the name
                ' serves both as the column name once stripped and as the placeholder. This
                ' exception is thrown inside the Try, so the general handler catches it and wraps
                ' it again.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart removes every leading @, so a name such as @@X maps to column [X]
                ' while its placeholder stays @@X.
                aszSetStatements.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With an empty ParamArray the SET list is empty, which makes the statement invalid.
            ' The server's error then comes back wrapped, so at least one parameter is required.
            strSql = _
                "UPDATE [PosOnSpecial] SET " & _
                String.Join(", ", aszSetStatements.ToArray) & " " & _
                "WHERE [ID] = @ID"

            Using cnOpen As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnOpen.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strSql, cnOpen)

                    cmdToExecute.CommandTimeout = 30

                    ' Add Parameters and Values
                    cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                    ' The caller's parameter objects are attached as they are, keeping their own
                    ' types and values. A SqlParameter can belong to only one parameter collection
                    ' at a time, so passing instances still held by another command throws an
                    ' ArgumentException. A parameter named @ID would clash with the key parameter
                    ' added just above.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' Execute query
                    cmdToExecute.ExecuteNonQuery()

                End Using

                cnOpen.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Update: Error updating record in table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Update with connection "

    ''' <summary>
    ''' Performs the full-column update on a connection the caller owns and has already opened. The
    ''' method neither opens nor closes it, so several calls can share one connection.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intID As Integer, _
        ByVal strProductCode As String, _
        ByVal dtDateStart As Date?, _
        ByVal dtDateEnd As Date?, _
        ByVal decPriceIncTax As Decimal, _
        ByVal blnEnabled As Boolean, _
        ByVal blnIsDeleted As Boolean)


        Try

            Dim strSql As String = _
                "UPDATE [PosOnSpecial] SET " & _
                "[ProductCode] = @ProductCode, " & _
                "[DateStart] = @DateStart, " & _
                "[DateEnd] = @DateEnd, " & _
                "[PriceIncTax] = @PriceIncTax, " & _
                "[Enabled] = @Enabled, " & _
                "[IsDeleted] = @IsDeleted " & _
                "WHERE [ID] = @ID"


            ' No transaction is passed. If the caller has begun a transaction on scConnection,
            ' SqlCommand throws instead of executing, and the transaction overloads must be used
            ' instead.
            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)

                cmdToExecute.CommandTimeout = 30

                ' Add Parameters and Values
                cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = strProductCode
                ' Missing dates become DBNull.Value for the same reason as in the overload that
                ' opens its own connection.
                If (dtDateStart.HasValue = False) Then
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = dtDateStart
                End If
                If (dtDateEnd.HasValue = False) Then
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = dtDateEnd
                End If
                cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = decPriceIncTax
                cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled
                cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = blnIsDeleted

                ' Execute query
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Update: Error updating record in table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Update with DataRow and connection "

    ''' <summary>
    ''' Updates from a row on the caller's open connection without a transaction, so the statement
    ''' commits as soon as it completes.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrPosOnSpecial)

        Try

            Dim strSql As String = _
                "UPDATE [PosOnSpecial] SET " & _
                    "[ProductCode] = @ProductCode, " & _
                    "[DateStart] = @DateStart, " & _
                    "[DateEnd] = @DateEnd, " & _
                    "[PriceIncTax] = @PriceIncTax, " & _
                    "[Enabled] = @Enabled, " & _
                    "[IsDeleted] = @IsDeleted " & _
                "WHERE [ID] = @ID"


            ' The caller must have opened scConnection. A pending transaction on it makes this
            ' command fail.
            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)

                cmdToExecute.CommandTimeout = 30

                ' Add Parameters and Values
                cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
                cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCode)
                cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = drRow(FieldNameDateStart)
                cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = drRow(FieldNameDateEnd)
                cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = drRow(FieldNamePriceIncTax)
                cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)
                cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = drRow(FieldNameIsDeleted)

                ' Execute query
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Update: Error updating record in table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Update with dynamic SET and params and connection "

    ''' <summary>
    ''' Performs the partial-column update on the caller's open connection. The same rules apply:
    ''' every name needs a leading @, every name must be a column, and at least one parameter is
    ''' required.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String
        Dim aszSetStatements As New List(Of String)

        Try

            ' Create a list of dynamic SET statements.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aszSetStatements.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' If a name does not match a column, the statement is still built here, and the
            ' server's error surfaces through the wrapper below.
            strSql = _
                "UPDATE [PosOnSpecial] SET " & _
                String.Join(", ", aszSetStatements.ToArray) & " " & _
                "WHERE [ID] = @ID"


            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)

                cmdToExecute.CommandTimeout = 30

                ' Add Parameters and Values
                cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                ' These parameter instances become owned by this command's collection for as long
                ' as it holds them.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute query
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Update: Error updating record in table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Update with transaction "

    ''' <summary>
    ''' Performs the full-column update inside the caller's transaction. The change becomes
    ''' permanent only when the caller commits and is undone on rollback.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal intID As Integer, _
        ByVal strProductCode As String, _
        ByVal dtDateStart As Date?, _
        ByVal dtDateEnd As Date?, _
        ByVal decPriceIncTax As Decimal, _
        ByVal blnEnabled As Boolean, _
        ByVal blnIsDeleted As Boolean)


        Try

            Dim strSql As String = _
                "UPDATE [PosOnSpecial] SET " & _
                "[ProductCode] = @ProductCode, " & _
                "[DateStart] = @DateStart, " & _
                "[DateEnd] = @DateEnd, " & _
                "[PriceIncTax] = @PriceIncTax, " & _
                "[Enabled] = @Enabled, " & _
                "[IsDeleted] = @IsDeleted " & _
                "WHERE [ID] = @ID"


            ' stTransaction must belong to scConnection, and SqlCommand rejects a transaction from
            ' another connection when it executes.
            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' Add Parameters and Values
                cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = strProductCode
                ' Missing dates are sent as NULL, exactly as in the other argument overloads.
                If (dtDateStart.HasValue = False) Then
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = dtDateStart
                End If
                If (dtDateEnd.HasValue = False) Then
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = dtDateEnd
                End If
                cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = decPriceIncTax
                cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled
                cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = blnIsDeleted

                ' Execute query
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Update: Error updating record in table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Update with DataRow and transaction "

    ''' <summary>
    ''' Performs the row-based update inside the caller's transaction. With InsertManualKeys on the
    ''' same transaction, an insert and later updates of that row can be committed or rolled back
    ''' together.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrPosOnSpecial)

        Try

            Dim strSql As String = _
                "UPDATE [PosOnSpecial] SET " & _
                    "[ProductCode] = @ProductCode, " & _
                    "[DateStart] = @DateStart, " & _
                    "[DateEnd] = @DateEnd, " & _
                    "[PriceIncTax] = @PriceIncTax, " & _
                    "[Enabled] = @Enabled, " & _
                    "[IsDeleted] = @IsDeleted " & _
                "WHERE [ID] = @ID"

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' Add Parameters and Values
                cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
                cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCode)
                ' A null date in the row is already DBNull.Value and is sent as NULL without any
                ' check.
                cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = drRow(FieldNameDateStart)
                cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = drRow(FieldNameDateEnd)
                cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = drRow(FieldNamePriceIncTax)
                cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)
                cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = drRow(FieldNameIsDeleted)

                ' Execute query
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Update: Error updating record in table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Update with dynamic SET and params and transaction "

    ''' <summary>
    ''' Performs the partial-column update inside the caller's transaction, building the SET clause
    ''' from the parameter names as the other dynamic overloads do.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String
        Dim aszSetStatements As New List(Of String)

        Try

            ' Create a list of dynamic SET statements.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aszSetStatements.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' For example, @DateEnd alone gives UPDATE [PosOnSpecial] SET [DateEnd] = @DateEnd
            ' WHERE [ID] = @ID.
            strSql = _
                "UPDATE [PosOnSpecial] SET " & _
                String.Join(", ", aszSetStatements.ToArray) & " " & _
                "WHERE [ID] = @ID"


            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' Add Parameters and Values
                cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                ' The @ID parameter is added first and the caller's parameters after it. Order
                ' does not matter to SQL Server, because placeholders are matched by name.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute query
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Update: Error updating record in table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Get DataRow "

    ''' <summary>
    ''' Returns the first row the server yields for an unfiltered SELECT over the whole table, or
    ''' Nothing if the table is empty. There is no ORDER BY, so which row comes first is up to the
    ''' server.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrPosOnSpecial

        Dim drRow As clsDrPosOnSpecial = Nothing

        Try

            Dim strSql As String = _
                "SELECT [ID], " & _
                    "[ProductCode], " & _
                    "[DateStart], " & _
                    "[DateEnd], " & _
                    "[PriceIncTax], " & _
                    "[Enabled], " & _
                    "[IsDeleted] " & _
                "FROM [PosOnSpecial]"

            Using cnOpen As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnOpen.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strSql, cnOpen)

                    cmdToExecute.CommandTimeout = 30

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)

                        ' Fill loads every row of the table before only the first is kept, so the
                        ' work grows with the size of the table.
                        Using dtTable As New clsDtPosOnSpecial

                            ' Fill table and take the first row
                            daAdapter.Fill(dtTable)
                            ' An empty result leaves drRow as Nothing, and that is what the caller
                            ' receives.
                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsDrPosOnSpecial)
                            End If

                        End Using

                    End Using

                End Using

                cnOpen.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataRow: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

        ' This line is reached only on success. On error the wrapped exception propagates and no
        ' value is returned.
        Return drRow

    End Function

#End Region

#Region " Get DataRow with params "

    ''' <summary>
    ''' Filters by equality on every supplied parameter, with the conditions joined by AND, and
    ''' returns the first matching row or Nothing. With no parameters it reads the whole table, as
    ''' the parameterless overload does.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosOnSpecial

        Dim drRow As clsDrPosOnSpecial = Nothing

        Try

            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aszWhereStatements As New List(Of String)

            strSql = _
                "SELECT [ID], " & _
                    "[ProductCode], " & _
                    "[DateStart], " & _
                    "[DateEnd], " & _
                    "[PriceIncTax], " & _
                    "[Enabled], " & _
                    "[IsDeleted] " & _
                "FROM [PosOnSpecial]"

            ' Create a list of dynamic WHERE statements.
            For Each spParam In aspParams
                ' The same leading-@ rule applies as in the updates, and the general handler below
                ' wraps this exception too.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips @ from both ends of the name, so @ProductCode gives [ProductCode] =
                ' @ProductCode. A parameter whose value is DBNull matches no row, because equality
                ' with NULL is never true under the default ANSI_NULLS setting.
                aszWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' WHERE is added only when at least one condition exists, so an empty ParamArray still
            ' yields a valid query.
            If aszWhereStatements.Count > 0 Then
                ' For example, @ProductCode and @Enabled give WHERE [ProductCode] = @ProductCode
                ' AND [Enabled] = @Enabled.
                strSql = strSql & " WHERE " & Join(aszWhereStatements.ToArray, " AND ")
            End If

            Using cnOpen As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnOpen.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strSql, cnOpen)

                    cmdToExecute.CommandTimeout = 30

                    ' Add Parameters and Values
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dtTable As New clsDtPosOnSpecial

                            ' Fill table and take the first row
                            daAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' Any further matching rows are dropped, so callers needing all
                                ' matches cannot use this method.
                                drRow = CType(dtTable.Rows(0), clsDrPosOnSpecial)
                            End If

                        End Using

                    End Using

                End Using

                cnOpen.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataRow: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function

#End Region

#Region " Get DataRow with LIKE params "

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosOnSpecial

        Dim drRow As clsDrPosOnSpecial = Nothing

        Try

            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim aszWhereStatements As New List(Of String)

            strSql = _
                "SELECT [ID], " & _
                    "[ProductCode], " & _
                    "[DateStart], " & _
                    "[DateEnd], " & _
                    "[PriceIncTax], " & _
                    "[Enabled], " & _
                    "[IsDeleted] " & _
                "FROM [PosOnSpecial]"

            ' Create a list of dynamic WHERE statements, strings compared with LIKE.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice is made from the parameter's Value at run time, not from its
                ' SqlDbType. A VarChar parameter whose Value is DBNull or Nothing is not a String,
                ' so it falls back to =.
                If TypeOf spParam.Value Is String Then
                    aszWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aszWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If aszWhereStatements.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every LIKE and every
                ' equality to match.
                strSql = strSql & " WHERE " & Join(aszWhereStatements.ToArray, " AND ")
            End If

            Using cnOpen As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnOpen.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strSql, cnOpen)

                    cmdToExecute.CommandTimeout = 30

                    ' Add Parameters and Values
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dtTable As New clsDtPosOnSpecial

                            ' Fill table and take the first row
                            daAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' Only the first match is returned. With broad wildcard patterns
                                ' and no ORDER BY, which matching row comes back is up to the
                                ' server.
                                drRow = CType(dtTable.Rows(0), clsDrPosOnSpecial)
                            End If

                        End Using

                    End Using

                End Using

                cnOpen.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.GetDataRow: Error retrieving data from table ""PosOnSpecial"": " & ex.Message, ex)
        End Try

        ' The result is Nothing when no row matched the combined conditions.
        Return drRow

    End Function

#End Region

#End Region

End Class
