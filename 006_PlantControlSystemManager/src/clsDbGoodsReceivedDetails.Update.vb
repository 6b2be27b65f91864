Partial Friend NotInheritable Class clsDbGoodsReceivedDetails

#Region "Field Name Constants"

#End Region

#Region "Update Functions"

#Region "Update Function: Update(New Connection, Key Parameters, Field Values...)"

    ''' <summary>
    ''' Update a record using a new connection.
    ''' </summary>
    ''' <param name="lngfldGoodsReceivedID">fldGoodsReceivedID: Record ID.</param>
    ''' <param name="strfldProductCode">fldProductCode: Product code.</param>
    ''' <param name="decfldGoodsReceivedWeight">fldGoodsReceivedWeight: Weight.</param>
    ''' <param name="decfldGoodsReceivedQty">fldGoodsReceivedQty: Number.</param>
    ''' <param name="strfldGoodsReceivedType">fldGoodsReceivedType: Type.</param>
    ''' <param name="blnfldGoodsReceivedItemProcessed">fldGoodsReceivedItemProcessed: Item processed flag.</param>
    ''' <param name="strfldGoodsReceivedBatchNo">fldGoodsReceivedBatchNo: Batch number.</param>
    ''' <param name="dtfldGoodsReceivedUsedBy">fldGoodsReceivedUsedBy: Use by date. Set this parameter to Nothing to store a null value.</param>
    ''' <param name="decfldGoodsReceivedTemp">fldGoodsReceivedTemp: Temperature. Set this parameter to Nothing to store a null value.</param>
    ''' <param name="strfldGoodsReceivedItemNote">fldGoodsReceivedItemNote: Item note.</param>
    Friend Shared Sub Update(ByVal lngfldGoodsReceivedID As Long, _
                                ByVal strfldProductCode As String, _
                                ByVal decfldGoodsReceivedWeight As Decimal, _
                                ByVal decfldGoodsReceivedQty As Decimal, _
                                ByVal strfldGoodsReceivedType As String, _
                                ByVal blnfldGoodsReceivedItemProcessed As Boolean, _
                                ByVal strfldGoodsReceivedBatchNo As String, _
                                ByVal dtfldGoodsReceivedUsedBy As Date?, _
                                ByVal decfldGoodsReceivedTemp As Decimal?, _
                                ByVal strfldGoodsReceivedItemNote As String _
                               )
        ' Any failure except ThreadAbortException is rethrown as an ApplicationException carrying
        ' the method and table name. The original exception, such as a SqlException or a timeout
        ' after the 30 seconds set below, is kept as the InnerException. The ThreadAbortException
        ' clause must stay ahead of the general one, or it would be wrapped too.
        Try

            ' Get the SQL to update the record.

            Dim strSQL As String
            ' The ID and product code appear only in the WHERE clause, so these overloads never
            ' change the key. Every row matching both values is updated. If none matches, nothing
            ' changes and no error is raised, because the row count from ExecuteNonQuery is not
            ' checked. This statement is repeated in all six full-record overloads, so a new
            ' column must be added to each copy together with its parameter.
            strSQL = "UPDATE [GoodsReceivedDetails] SET " & _
                         "[" & FieldNamefldGoodsReceivedWeight & "] = @fldGoodsReceivedWeight, " & _
                         "[" & FieldNamefldGoodsReceivedQty & "] = @fldGoodsReceivedQty, " & _
                         "[" & FieldNamefldGoodsReceivedType & "] = @fldGoodsReceivedType, " & _
                         "[" & FieldNamefldGoodsReceivedItemProcessed & "] = @fldGoodsReceivedItemProcessed, " & _
                         "[" & FieldNamefldGoodsReceivedBatchNo & "] = @fldGoodsReceivedBatchNo, " & _
                         "[" & FieldNamefldGoodsReceivedUsedBy & "] = @fldGoodsReceivedUsedBy, " & _
                         "[" & FieldNamefldGoodsReceivedTemp & "] = @fldGoodsReceivedTemp, " & _
                         "[" & FieldNamefldGoodsReceivedItemNote & "] = @fldGoodsReceivedItemNote " & _
                     "WHERE [" & FieldNamefldGoodsReceivedID & "] = @fldGoodsReceivedID AND [" & FieldNamefldProductCode & "] = @fldProductCode"

            ' Connect to the database.

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open the database connection.

                scConnection.Open()

                ' Setup the command to execute.

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Set command timeout.

                    scCommand.CommandTimeout = 30

                    ' Setup parameters for command.

                    scCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                    ' Product code and type have no Nothing check. ADO.NET treats a parameter
                    ' whose Value is Nothing as not supplied, so passing Nothing for either makes
                    ' the command fail. For the same reason, the optional fields below are
                    ' switched to DBNull.Value when Nothing. An empty string is not Nothing, so it
                    ' is stored as an empty string rather than NULL.
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    ' SQL money keeps four decimal places, so a weight, quantity or temperature
                    ' such as 1.23456 is not stored exactly. A value outside the money range makes
                    ' the command fail.
                    scCommand.Parameters.Add("@fldGoodsReceivedWeight", SqlDbType.Money).Value = decfldGoodsReceivedWeight
                    scCommand.Parameters.Add("@fldGoodsReceivedQty", SqlDbType.Money).Value = decfldGoodsReceivedQty
                    scCommand.Parameters.Add("@fldGoodsReceivedType", SqlDbType.VarChar).Value = strfldGoodsReceivedType
                    ' The Boolean is stored as bit 1 or 0. The use-by date below is sent as SQL
                    ' datetime, which has a narrower range than Date, so a value such as
                    ' Date.MinValue fails. Pass Nothing to store NULL instead.
                    scCommand.Parameters.Add("@fldGoodsReceivedItemProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedItemProcessed

                    ' Null value?

                    If strfldGoodsReceivedBatchNo Is Nothing Then

                        ' Yes.

                        scCommand.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = DBNull.Value

                    Else

                        ' No.

                        scCommand.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = strfldGoodsReceivedBatchNo

                    End If

                    ' Null value?

                    If dtfldGoodsReceivedUsedBy Is Nothing Then

                        ' Yes.

                        scCommand.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = DBNull.Value

                    Else

                        ' No.

                        scCommand.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = dtfldGoodsReceivedUsedBy

                    End If

                    ' Null value?

                    If decfldGoodsReceivedTemp Is Nothing Then

                        ' Yes.

                        scCommand.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = DBNull.Value

                    Else

                        ' No.

                        scCommand.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = decfldGoodsReceivedTemp

                    End If

                    ' Null value?

                    If strfldGoodsReceivedItemNote Is Nothing Then

                        ' Yes.

                        scCommand.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = DBNull.Value

                    Else

                        ' No.

                        scCommand.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = strfldGoodsReceivedItemNote

                    End If

                    ' Execute the command.

                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the database connection.

                scConnection.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This type of exception is thrown automatically for nested forms.

            Throw

        Catch ex As Exception

            ' Add information to the error message.

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Update: Error updating record in table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region "Update Function: Update(New Connection, Data Row)"

    ''' <summary>
    ''' Update a record using a new connection. NOTE: The data table must be based on the database table exactly!
    ''' </summary>
    ''' <param name="drRow">A data row object containing the record values.</param>
    Friend Shared Sub Update(ByVal drRow As clsDbGoodsReceivedDetails.clsDrGoodsReceivedDetails)
        ' This overload opens and disposes its own connection with no transaction, so the update
        ' commits as soon as it runs. The Using block closes the connection on failure as well.
        Try

            ' Get the SQL to update the record.

            Dim strSQL As String
            ' The record to change is chosen by the ID and product code held in the row. Editing
            ' those two values in the row targets a different record rather than rewriting the
            ' key.
            strSQL = "UPDATE [GoodsReceivedDetails] SET " & _
                         "[" & FieldNamefldGoodsReceivedWeight & "] = @fldGoodsReceivedWeight, " & _
                         "[" & FieldNamefldGoodsReceivedQty & "] = @fldGoodsReceivedQty, " & _
                         "[" & FieldNamefldGoodsReceivedType & "] = @fldGoodsReceivedType, " & _
                         "[" & FieldNamefldGoodsReceivedItemProcessed & "] = @fldGoodsReceivedItemProcessed, " & _
                         "[" & FieldNamefldGoodsReceivedBatchNo & "] = @fldGoodsReceivedBatchNo, " & _
                         "[" & FieldNamefldGoodsReceivedUsedBy & "] = @fldGoodsReceivedUsedBy, " & _
                         "[" & FieldNamefldGoodsReceivedTemp & "] = @fldGoodsReceivedTemp, " & _
                         "[" & FieldNamefldGoodsReceivedItemNote & "] = @fldGoodsReceivedItemNote " & _
                     "WHERE [" & FieldNamefldGoodsReceivedID & "] = @fldGoodsReceivedID AND [" & FieldNamefldProductCode & "] = @fldProductCode"


            ' Connect to the database.

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open the database connection.

                scConnection.Open()

                ' Setup the command.

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Set command timeout.

                    scCommand.CommandTimeout = 30

                    ' Setup parameters for command.

                    scCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsReceivedID)
                    ' Row values go straight to the parameters without the Nothing-to-DBNull step
                    ' the field-value overloads apply. A value read as Nothing would leave its
                    ' parameter unsupplied. Each value must also convert to its parameter's type,
                    ' for example the ID to bigint and the weight to money, or the command fails.
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    scCommand.Parameters.Add("@fldGoodsReceivedWeight", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedWeight)
                    scCommand.Parameters.Add("@fldGoodsReceivedQty", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedQty)
                    ' Type, batch number and note are sent as varchar exactly as the row holds
                    ' them.
                    scCommand.Parameters.Add("@fldGoodsReceivedType", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedType)
                    scCommand.Parameters.Add("@fldGoodsReceivedItemProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsReceivedItemProcessed)
                    ' A batch number, use-by date, temperature or note is stored as NULL only if
                    ' the row itself returns DBNull for that column.
                    scCommand.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedBatchNo)
                    scCommand.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsReceivedUsedBy)
                    scCommand.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedTemp)
                    scCommand.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedItemNote)

                    ' Execute the command.

                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the database connection.

                scConnection.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This type of exception is thrown automatically for nested forms.

            Throw

        Catch ex As Exception

            ' Add information to the error message.

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Update: Error updating record in table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region "Update Function: Update(New Connection, Key Parameters, SqlParams())"

    ''' <summary>
    ''' Update one or more fields in a record using a new connection.
    ''' </summary>
    ''' <param name="lngfldGoodsReceivedID">fldGoodsReceivedID: Record ID.</param>
    ''' <param name="strfldProductCode">fldProductCode: Product code.</param>
    ''' <param name="aspParams">An array of SqlParameter objects, one for each field to update.</param>
    Friend Shared Sub Update(ByVal lngfldGoodsReceivedID As Long, _
                                ByVal strfldProductCode As String, _
                                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                             )
        ' The SQL is only complete after the loop, once every parameter has passed the '@' check.
        Dim strSQL As String
        ' Holds one "[column] = @column" fragment per parameter, in the order the caller passed
        ' them. The column name is the parameter name with its leading '@' removed. For example, a
        ' parameter named "@" & FieldNamefldGoodsReceivedTemp gives "[fldGoodsReceivedTemp] =
        ' @fldGoodsReceivedTemp". With no parameters the list stays empty, the SET clause is
        ' blank, and the statement fails when executed.
        Dim alstrSQL As New List(Of String)
        ' The '@' check below runs inside this Try, so its ApplicationException is caught by the
        ' general handler and wrapped a second time with the method prefix. Callers see the
        ' original message only in the InnerException.
        Try

            ' Dynamically build the SQL to update selected fields.

            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check that the parameter name is not missing (e.g. if a bug caused a fld... constant not to be passed to the function).

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Add the necessary SQL to update this field value.

                alstrSQL.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Get the final SQL to update the record.

            strSQL = "UPDATE [GoodsReceivedDetails] SET " & String.Join(", ", alstrSQL.ToArray) & " " & _
                     "WHERE [" & FieldNamefldGoodsReceivedID & "] = @fldGoodsReceivedID AND [" & FieldNamefldProductCode & "] = @fldProductCode"

            ' Connect to the database.

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open the database connection.

                scConnection.Open()

                ' Setup the command.

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Set command timeout.

                    scCommand.CommandTimeout = 30

                    ' Setup parameters for command.

                    scCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                    ' The caller's field parameters must not be named @fldGoodsReceivedID or
                    ' @fldProductCode. Those names are added here for the WHERE clause, and a
                    ' second parameter with the same name makes the command fail. A SqlParameter
                    ' can belong to only one parameter collection, so parameter objects already
                    ' added to another command cannot be passed in again.
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode

                    ' Add the field parameters.

                    scCommand.Parameters.AddRange(aspParams)

                    ' Execute the command.

                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the database connection.

                scConnection.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This type of exception is thrown automatically for nested forms.

            Throw

        Catch ex As Exception

            ' Add information to the error message.

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Update: Error updating record in table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

#End Region

#Region "Update Functions (with external connection/transaction)"

#Region "Update Function: Update(With Connection, Key Parameters, Field Values...)"

    ''' <summary>
    ''' Update a record using an existing connection.
    ''' </summary>
    ''' <param name="lngfldGoodsReceivedID">fldGoodsReceivedID: Record ID.</param>
    ''' <param name="strfldProductCode">fldProductCode: Product code.</param>
    ''' <param name="decfldGoodsReceivedWeight">fldGoodsReceivedWeight: Weight.</param>
    ''' <param name="decfldGoodsReceivedQty">fldGoodsReceivedQty: Number.</param>
    ''' <param name="strfldGoodsReceivedType">fldGoodsReceivedType: Type.</param>
    ''' <param name="blnfldGoodsReceivedItemProcessed">fldGoodsReceivedItemProcessed: Item processed flag.</param>
    ''' <param name="strfldGoodsReceivedBatchNo">fldGoodsReceivedBatchNo: Batch number.</param>
    ''' <param name="dtfldGoodsReceivedUsedBy">fldGoodsReceivedUsedBy: Use by date. Set this parameter to Nothing to store a null value.</param>
    ''' <param name="decfldGoodsReceivedTemp">fldGoodsReceivedTemp: Temperature. Set this parameter to Nothing to store a null value.</param>
    ''' <param name="strfldGoodsReceivedItemNote">fldGoodsReceivedItemNote: Item note.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal lngfldGoodsReceivedID As Long, _
                                ByVal strfldProductCode As String, _
                                ByVal decfldGoodsReceivedWeight As Decimal, _
                                ByVal decfldGoodsReceivedQty As Decimal, _
                                ByVal strfldGoodsReceivedType As String, _
                                ByVal blnfldGoodsReceivedItemProcessed As Boolean, _
                                ByVal strfldGoodsReceivedBatchNo As String, _
                                ByVal dtfldGoodsReceivedUsedBy As Date?, _
                                ByVal decfldGoodsReceivedTemp As Decimal?, _
                                ByVal strfldGoodsReceivedItemNote As String _
                               )
        ' The caller owns scConnection: it must already be open, and this method never opens or
        ' closes it. If a local transaction is pending on the connection, use the transaction
        ' overload, because SqlClient rejects a command without that transaction on such a
        ' connection.
        Try

            ' Get the SQL to update the record.

            Dim strSQL As String
            ' Same statement as the other full-record overloads. Only the target row's non-key
            ' fields are written.
            strSQL = "UPDATE [GoodsReceivedDetails] SET " & _
                         "[" & FieldNamefldGoodsReceivedWeight & "] = @fldGoodsReceivedWeight, " & _
                         "[" & FieldNamefldGoodsReceivedQty & "] = @fldGoodsReceivedQty, " & _
                         "[" & FieldNamefldGoodsReceivedType & "] = @fldGoodsReceivedType, " & _
                         "[" & FieldNamefldGoodsReceivedItemProcessed & "] = @fldGoodsReceivedItemProcessed, " & _
                         "[" & FieldNamefldGoodsReceivedBatchNo & "] = @fldGoodsReceivedBatchNo, " & _
                         "[" & FieldNamefldGoodsReceivedUsedBy & "] = @fldGoodsReceivedUsedBy, " & _
                         "[" & FieldNamefldGoodsReceivedTemp & "] = @fldGoodsReceivedTemp, " & _
                         "[" & FieldNamefldGoodsReceivedItemNote & "] = @fldGoodsReceivedItemNote " & _
                     "WHERE [" & FieldNamefldGoodsReceivedID & "] = @fldGoodsReceivedID AND [" & FieldNamefldProductCode & "] = @fldProductCode"

            ' Setup the command to execute.

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout.

                scCommand.CommandTimeout = 30

                ' Setup parameters for command.

                scCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                ' Product code and type must not be Nothing here either, since a Nothing value
                ' leaves the parameter unsupplied. The optional fields below get DBNull.Value
                ' instead.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' Money keeps four decimal places, so finer fractions of weight and quantity are
                ' not stored exactly.
                scCommand.Parameters.Add("@fldGoodsReceivedWeight", SqlDbType.Money).Value = decfldGoodsReceivedWeight
                scCommand.Parameters.Add("@fldGoodsReceivedQty", SqlDbType.Money).Value = decfldGoodsReceivedQty
                scCommand.Parameters.Add("@fldGoodsReceivedType", SqlDbType.VarChar).Value = strfldGoodsReceivedType
                scCommand.Parameters.Add("@fldGoodsReceivedItemProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedItemProcessed

                ' Null value?

                If strfldGoodsReceivedBatchNo Is Nothing Then

                    ' Yes.

                    scCommand.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = DBNull.Value

                Else

                    ' No.

                    scCommand.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = strfldGoodsReceivedBatchNo

                End If

                ' Null value?

                If dtfldGoodsReceivedUsedBy Is Nothing Then

                    ' Yes.

                    scCommand.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = DBNull.Value

                Else

                    ' No.

                    scCommand.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = dtfldGoodsReceivedUsedBy

                End If

                ' Null value?

                If decfldGoodsReceivedTemp Is Nothing Then

                    ' Yes.

                    scCommand.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = DBNull.Value

                Else

                    ' No.

                    scCommand.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = decfldGoodsReceivedTemp

                End If

                ' Null value?

                If strfldGoodsReceivedItemNote Is Nothing Then

                    ' Yes.

                    scCommand.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = DBNull.Value

                Else

                    ' No.

                    scCommand.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = strfldGoodsReceivedItemNote

                End If

                ' Execute the command.

                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This type of exception is thrown automatically for nested forms.

            Throw

        Catch ex As Exception

            ' Add information to the error message.

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Update: Error updating record in table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region "Update Function: Update(With Connection, Data Row)"

    ''' <summary>
    ''' Update a record using an existing connection. NOTE: The data table must be based on the database table exactly!
    ''' </summary>
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="drRow">A data row object containing the record values.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal drRow As clsDbGoodsReceivedDetails.clsDrGoodsReceivedDetails _
                               )
        ' The caller owns scConnection, which must already be open. If a local transaction is
        ' pending on it, use the transaction overload instead, because SqlClient rejects a command
        ' without that transaction.
        Try

            ' Get the SQL to update the record.

            Dim strSQL As String
            strSQL = "UPDATE [GoodsReceivedDetails] SET " & _
                         "[" & FieldNamefldGoodsReceivedWeight & "] = @fldGoodsReceivedWeight, " & _
                         "[" & FieldNamefldGoodsReceivedQty & "] = @fldGoodsReceivedQty, " & _
                         "[" & FieldNamefldGoodsReceivedType & "] = @fldGoodsReceivedType, " & _
                         "[" & FieldNamefldGoodsReceivedItemProcessed & "] = @fldGoodsReceivedItemProcessed, " & _
                         "[" & FieldNamefldGoodsReceivedBatchNo & "] = @fldGoodsReceivedBatchNo, " & _
                         "[" & FieldNamefldGoodsReceivedUsedBy & "] = @fldGoodsReceivedUsedBy, " & _
                         "[" & FieldNamefldGoodsReceivedTemp & "] = @fldGoodsReceivedTemp, " & _
                         "[" & FieldNamefldGoodsReceivedItemNote & "] = @fldGoodsReceivedItemNote " & _
                     "WHERE [" & FieldNamefldGoodsReceivedID & "] = @fldGoodsReceivedID AND [" & FieldNamefldProductCode & "] = @fldProductCode"

            ' Setup the command.

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout.

                scCommand.CommandTimeout = 30

                ' Setup parameters for command.

                scCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsReceivedID)
                ' Row values are passed without any Nothing check, and each must convert to the
                ' parameter's SQL type. The row's ID and product code select the record that is
                ' updated.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                scCommand.Parameters.Add("@fldGoodsReceivedWeight", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedWeight)
                scCommand.Parameters.Add("@fldGoodsReceivedQty", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedQty)
                scCommand.Parameters.Add("@fldGoodsReceivedType", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedType)
                scCommand.Parameters.Add("@fldGoodsReceivedItemProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsReceivedItemProcessed)
                ' Same as the transaction row overload: nullable fields are sent exactly as the
                ' row holds them.
                scCommand.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedBatchNo)
                scCommand.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsReceivedUsedBy)
                scCommand.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedTemp)
                scCommand.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedItemNote)

                ' Execute the command.

                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This type of exception is thrown automatically for nested forms.

            Throw

        Catch ex As Exception

            ' Add information to the error message.

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Update: Error updating record in table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region "Update Function: Update(With Connection, Key Parameters, SqlParams())"

    ''' <summary>
    ''' Update one or more fields in a record using an existing connection.
    ''' </summary>
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="lngfldGoodsReceivedID">fldGoodsReceivedID: Record ID.</param>
    ''' <param name="strfldProductCode">fldProductCode: Product code.</param>
    ''' <param name="aspParams">An array of SqlParameter objects, one for each field to update.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal lngfldGoodsReceivedID As Long, _
                                ByVal strfldProductCode As String, _
                                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                             )
        ' The list and the statement are built before the command is created, so a bad parameter
        ' name fails before anything is sent to the database.
        Dim strSQL As String
        ' The SET list is built the same way as in the new-connection overload: the column name is
        ' the parameter name without its '@'. An empty parameter list leaves the SET clause blank,
        ' and the statement fails.
        Dim alstrSQL As New List(Of String)
        ' The caller owns scConnection: it must already be open, and it is neither opened nor
        ' closed here. The '@' check runs inside this Try, so its exception is wrapped again by
        ' the general handler below.
        Try

            ' Dynamically build the SQL to update selected fields.

            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check that the parameter name is not missing (e.g. if a bug caused a fld... constant not to be passed to the function).

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Add the necessary SQL to update this field value.

                alstrSQL.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Get the final SQL to update the record.

            strSQL = "UPDATE [GoodsReceivedDetails] SET " & String.Join(", ", alstrSQL.ToArray) & " " & _
                     "WHERE [" & FieldNamefldGoodsReceivedID & "] = @fldGoodsReceivedID AND [" & FieldNamefldProductCode & "] = @fldProductCode"

            ' Setup the command.

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout.

                scCommand.CommandTimeout = 30

                ' Setup parameters for command.

                scCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                ' As in the new-connection overload, the caller's parameters must not reuse
                ' @fldGoodsReceivedID or @fldProductCode. Parameter objects already attached to
                ' another command cannot be added here.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode

                ' Add the field parameters.

                scCommand.Parameters.AddRange(aspParams)

                ' Execute the command.

                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This type of exception is thrown automatically for nested forms.

            Throw

        Catch ex As Exception

            ' Add information to the error message.

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Update: Error updating record in table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region "Update Function: Update(With Connection & Transaction, Key Parameters, Field Values...)"

    ''' <summary>
    ''' Update a record using an existing connection and transaction.
    ''' </summary>
    ''' <param name="stTransaction">An existing database transaction.</param>
    ''' <param name="lngfldGoodsReceivedID">fldGoodsReceivedID: Record ID.</param>
    ''' <param name="strfldProductCode">fldProductCode: Product code.</param>
    ''' <param name="decfldGoodsReceivedWeight">fldGoodsReceivedWeight: Weight.</param>
    ''' <param name="decfldGoodsReceivedQty">fldGoodsReceivedQty: Number.</param>
    ''' <param name="strfldGoodsReceivedType">fldGoodsReceivedType: Type.</param>
    ''' <param name="blnfldGoodsReceivedItemProcessed">fldGoodsReceivedItemProcessed: Item processed flag.</param>
    ''' <param name="strfldGoodsReceivedBatchNo">fldGoodsReceivedBatchNo: Batch number.</param>
    ''' <param name="dtfldGoodsReceivedUsedBy">fldGoodsReceivedUsedBy: Use by date. Set this parameter to Nothing to store a null value.</param>
    ''' <param name="decfldGoodsReceivedTemp">fldGoodsReceivedTemp: Temperature. Set this parameter to Nothing to store a null value.</param>
    ''' <param name="strfldGoodsReceivedItemNote">fldGoodsReceivedItemNote: Item note.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                ByVal lngfldGoodsReceivedID As Long, _
                                ByVal strfldProductCode As String, _
                                ByVal decfldGoodsReceivedWeight As Decimal, _
                                ByVal decfldGoodsReceivedQty As Decimal, _
                                ByVal strfldGoodsReceivedType As String, _
                                ByVal blnfldGoodsReceivedItemProcessed As Boolean, _
                                ByVal strfldGoodsReceivedBatchNo As String, _
                                ByVal dtfldGoodsReceivedUsedBy As Date?, _
                                ByVal decfldGoodsReceivedTemp As Decimal?, _
                                ByVal strfldGoodsReceivedItemNote As String _
                               )
        ' stTransaction must belong to scConnection. Commit and rollback are left to the caller. A
        ' failure here is wrapped and rethrown without this method rolling back, so the caller
        ' decides what happens to the rest of the transaction.
        Try

            ' Get the SQL to update the record.

            Dim strSQL As String
            ' The key pair appears only in the WHERE clause. No match means no change and no
            ' error.
            strSQL = "UPDATE [GoodsReceivedDetails] SET " & _
                         "[" & FieldNamefldGoodsReceivedWeight & "] = @fldGoodsReceivedWeight, " & _
                         "[" & FieldNamefldGoodsReceivedQty & "] = @fldGoodsReceivedQty, " & _
                         "[" & FieldNamefldGoodsReceivedType & "] = @fldGoodsReceivedType, " & _
                         "[" & FieldNamefldGoodsReceivedItemProcessed & "] = @fldGoodsReceivedItemProcessed, " & _
                         "[" & FieldNamefldGoodsReceivedBatchNo & "] = @fldGoodsReceivedBatchNo, " & _
                         "[" & FieldNamefldGoodsReceivedUsedBy & "] = @fldGoodsReceivedUsedBy, " & _
                         "[" & FieldNamefldGoodsReceivedTemp & "] = @fldGoodsReceivedTemp, " & _
                         "[" & FieldNamefldGoodsReceivedItemNote & "] = @fldGoodsReceivedItemNote " & _
                     "WHERE [" & FieldNamefldGoodsReceivedID & "] = @fldGoodsReceivedID AND [" & FieldNamefldProductCode & "] = @fldProductCode"

            ' Setup the command to execute.

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout.

                scCommand.CommandTimeout = 30

                ' Setup parameters for command.

                scCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                ' Nothing handling matches the other field-value overloads: product code and type
                ' must be supplied, and the optional fields below become DBNull.Value when
                ' Nothing.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' Money keeps four decimal places. Values outside its range make the command fail
                ' inside the caller's transaction.
                scCommand.Parameters.Add("@fldGoodsReceivedWeight", SqlDbType.Money).Value = decfldGoodsReceivedWeight
                scCommand.Parameters.Add("@fldGoodsReceivedQty", SqlDbType.Money).Value = decfldGoodsReceivedQty
                scCommand.Parameters.Add("@fldGoodsReceivedType", SqlDbType.VarChar).Value = strfldGoodsReceivedType
                scCommand.Parameters.Add("@fldGoodsReceivedItemProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedItemProcessed

                ' Null value?

                If strfldGoodsReceivedBatchNo Is Nothing Then

                    ' Yes.

                    scCommand.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = DBNull.Value

                Else

                    ' No.

                    scCommand.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = strfldGoodsReceivedBatchNo

                End If

                ' Null value?

                If dtfldGoodsReceivedUsedBy Is Nothing Then

                    ' Yes.

                    scCommand.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = DBNull.Value

                Else

                    ' No.

                    scCommand.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = dtfldGoodsReceivedUsedBy

                End If

                ' Null value?

                If decfldGoodsReceivedTemp Is Nothing Then

                    ' Yes.

                    scCommand.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = DBNull.Value

                Else

                    ' No.

                    scCommand.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = decfldGoodsReceivedTemp

                End If

                ' Null value?

                If strfldGoodsReceivedItemNote Is Nothing Then

                    ' Yes.

                    scCommand.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = DBNull.Value

                Else

                    ' No.

                    scCommand.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = strfldGoodsReceivedItemNote

                End If

                ' Execute the command.

                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This type of exception is thrown automatically for nested forms.

            Throw

        Catch ex As Exception

            ' Add information to the error message.

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Update: Error updating record in table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region "Update Function: Update(With Connection & Transaction, Data Row)"

    ''' <summary>
    ''' Update a record using an existing connection and transaction. NOTE: The data table must be based on the database table exactly!
    ''' </summary>
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="stTransaction">An existing database transaction.</param>
    ''' <param name="drRow">A data row object containing the record values.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                ByVal drRow As clsDbGoodsReceivedDetails.clsDrGoodsReceivedDetails _
                               )
        ' stTransaction must belong to scConnection. Commit and rollback stay with the caller, and
        ' this method does not roll back on failure.
        Try

            ' Get the SQL to update the record.

            Dim strSQL As String
            strSQL = "UPDATE [GoodsReceivedDetails] SET " & _
                         "[" & FieldNamefldGoodsReceivedWeight & "] = @fldGoodsReceivedWeight, " & _
                         "[" & FieldNamefldGoodsReceivedQty & "] = @fldGoodsReceivedQty, " & _
                         "[" & FieldNamefldGoodsReceivedType & "] = @fldGoodsReceivedType, " & _
                         "[" & FieldNamefldGoodsReceivedItemProcessed & "] = @fldGoodsReceivedItemProcessed, " & _
                         "[" & FieldNamefldGoodsReceivedBatchNo & "] = @fldGoodsReceivedBatchNo, " & _
                         "[" & FieldNamefldGoodsReceivedUsedBy & "] = @fldGoodsReceivedUsedBy, " & _
                         "[" & FieldNamefldGoodsReceivedTemp & "] = @fldGoodsReceivedTemp, " & _
                         "[" & FieldNamefldGoodsReceivedItemNote & "] = @fldGoodsReceivedItemNote " & _
                     "WHERE [" & FieldNamefldGoodsReceivedID & "] = @fldGoodsReceivedID AND [" & FieldNamefldProductCode & "] = @fldProductCode"

            ' Setup the command.

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout.

                scCommand.CommandTimeout = 30

                ' Setup parameters for command.

                scCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsReceivedID)
                ' Row values are passed as read from the row, with no Nothing-to-DBNull step. The
                ' row's ID and product code choose the record to update.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                scCommand.Parameters.Add("@fldGoodsReceivedWeight", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedWeight)
                scCommand.Parameters.Add("@fldGoodsReceivedQty", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedQty)
                scCommand.Parameters.Add("@fldGoodsReceivedType", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedType)
                scCommand.Parameters.Add("@fldGoodsReceivedItemProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsReceivedItemProcessed)
                ' Batch number, use-by date, temperature and note are sent as the row holds them.
                ' Whether NULL is stored depends on the value the row returns.
                scCommand.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedBatchNo)
                scCommand.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsReceivedUsedBy)
                scCommand.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedTemp)
                scCommand.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedItemNote)

                ' Execute the command.

                scCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' This type of exception is thrown automatically for nested forms.

            Throw

        Catch ex As Exception

            ' Add information to the error message.

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Update: Error updating record in table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

#End Region

End Class
