' Reads and updates rows of the DryGoods table in SQL Server through ADO.NET commands built from
' fixed or generated SQL text. The Update overloads come in three families: one opens its own
' connection from modGlobals.Connection.PcsConnectionString, one runs on a caller's connection,
' and one also joins the caller's transaction. Each family takes explicit column values, a
' clsDrDryGoods row, or a ParamArray of SqlParameters whose names become the SET columns. The
' GetDataRow variants fill a clsDtDryGoods with the ten DryGoods columns and return the first row
' or Nothing, while GetDataTable returns every row. Each method rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException carrying the original as
' InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDryGoods

#Region "Constants"

#End Region

#Region "UPDATE DRY GOOD"

    ''' <summary>
    ''' Updates record in the DryGoods table.
    ''' </summary>
    ''' <param name="aspParams">For Example: New SqlParameter("@param1", param1Val), 
    '''                         New SqlParameter("@param2", param2Val)</param>
    Friend Shared Sub Update(ByVal strfldDryGoodCode As String, ByVal ParamArray aspParams() As SqlParameter)

        ' Holds the generated UPDATE text, which exists only after the loop below has checked
        ' every parameter name.
        Dim strUpdate As String
        ' Collects one "[column] = @column" fragment per caller parameter, in the order the caller
        ' passed them.
        Dim asFieldNames As New List(Of String)

        Try
            ' Each parameter name doubles as a column name, so New
            ' SqlParameter("@fldDryGoodPrice", 1.5D) yields the fragment "[fldDryGoodPrice] =
            ' @fldDryGoodPrice".
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' would give a column reference that matches no parameter in
                ' the command, so it is rejected before any connection is opened; the throw is
                ' caught below and rewrapped with the Update prefix.
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading '@', so the bracketed part is the bare column
                ' name while the right-hand side keeps the original parameter name.
                asFieldNames.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            ' With an empty ParamArray the SET list is empty, the statement cannot run, and the
            ' server error reaches the caller wrapped in the ApplicationException below.
            strUpdate = "UPDATE [DryGoods] SET " & String.Join(", ", asFieldNames.ToArray()) & _
                        " WHERE [fldDryGoodCode] = @fldDryGoodCode"

            ' This overload owns its connection; the Using block disposes it even when the command
            ' throws.
            Using oConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                oConnection.Open()

                Using oCommand As New SqlClient.SqlCommand(strUpdate, oConnection)

                    ' CommandTimeout is in seconds, so each statement may run for up to thirty
                    ' seconds before the provider cancels it.
                    oCommand.CommandTimeout = 30

                    ' The key is bound separately from the caller's parameters and typed as
                    ' VarChar, so the WHERE clause always targets exactly one fldDryGoodCode
                    ' value.
                    oCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = strfldDryGoodCode
                    ' AddRange attaches the caller's own SqlParameter objects rather than copies,
                    ' and a SqlParameter can belong to only one parameter collection at a time.
                    oCommand.Parameters.AddRange(aspParams)

                    ' The affected-row count is discarded, so an unknown code updates nothing and
                    ' raises no error.
                    oCommand.ExecuteNonQuery()

                End Using

                oConnection.Close()

            End Using

        Catch tae As System.Threading.ThreadAbortException
            ' Rethrowing keeps a thread abort from being wrapped and mistaken for a database
            ' error.
            Throw
        Catch ex As Exception
            ' The message prefix names the method and table, and the original exception stays
            ' available as InnerException.
            Throw New ApplicationException("clsDbDryGoods.Update: " & _
                             "Error updating record in table ""DryGoods"": " & _
                              ex.Message, ex)
        End Try

    End Sub 'Update

    ''' <summary>
    ''' Updates record in the DryGoods table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                                    ByVal strfldDryGoodCode As String, ByVal strfldDryGoodDescription As String, ByVal decfldDryGoodPrice As Decimal, ByVal decfldDryGoodLevel As Decimal, _
                                    ByVal decfldDryGoodMinLevel As Decimal, ByVal decfldDryGoodReorderLevel As Decimal, ByVal blnfldDryGoodActive As Boolean, _
                                    ByVal strfldUnitMeasure As String, ByVal strfldSupplierCode As String, ByVal decfldDryGoodReadLEvel As Decimal)

        ' The caller supplies an open connection here; this method neither opens nor closes it, so
        ' several calls can share one connection.
        Try

            ' Every non-key column is overwritten on each call, so callers must pass current
            ' values for the fields they do not mean to change.
            Dim strUpdate As String = "UPDATE [DryGoods] SET [fldDryGoodDescription] = @fldDryGoodDescription, [fldDryGoodPrice] = @fldDryGoodPrice, [fldDryGoodLevel] = @fldDryGoodLevel, [fldDryGoodMinLevel] = @fldDryGoodMinLevel, [fldDryGoodReorderLevel] = @fldDryGoodReorderLevel, [fldDryGoodActive] = @fldDryGoodActive, [fldUnitMeasure] = @fldUnitMeasure, [fldSupplierCode] = @fldSupplierCode, [fldDryGoodReadLEvel] = @fldDryGoodReadLEvel WHERE [fldDryGoodCode] = @fldDryGoodCode"

            ' The command runs on scConnection as given, and SqlCommand requires that connection
            ' to be open before execution.
            Using oCommand As New SqlClient.SqlCommand(strUpdate, scConnection)

                oCommand.CommandTimeout = 30

                ' A Nothing string is assigned as a null Value rather than DBNull.Value, so these
                ' string arguments are expected to hold actual values.
                oCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = strfldDryGoodCode
                oCommand.Parameters.Add("@fldDryGoodDescription", SqlDbType.VarChar).Value = strfldDryGoodDescription
                ' Price is bound as Decimal, while the four level fields below are bound as Money,
                ' SQL Server's fixed four-decimal-place type.
                oCommand.Parameters.Add("@fldDryGoodPrice", SqlDbType.Decimal).Value = decfldDryGoodPrice
                oCommand.Parameters.Add("@fldDryGoodLevel", SqlDbType.Money).Value = decfldDryGoodLevel
                oCommand.Parameters.Add("@fldDryGoodMinLevel", SqlDbType.Money).Value = decfldDryGoodMinLevel
                oCommand.Parameters.Add("@fldDryGoodReorderLevel", SqlDbType.Money).Value = decfldDryGoodReorderLevel
                ' The Boolean goes out as a Bit, stored as 1 for True and 0 for False.
                oCommand.Parameters.Add("@fldDryGoodActive", SqlDbType.Bit).Value = blnfldDryGoodActive
                oCommand.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure
                oCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode
                oCommand.Parameters.Add("@fldDryGoodReadLEvel", SqlDbType.Money).Value = decfldDryGoodReadLEvel

                ' As in the other overloads, zero matched rows is not treated as a failure.
                oCommand.ExecuteNonQuery()

            End Using

        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.Update: " & _
                             "Error updating record in table ""DryGoods"": " & _
                              ex.Message, ex)
        End Try

    End Sub 'Update

    ''' <summary>
    ''' Updates record in the DryGoods table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrDryGoods)

        ' The row overload copies all ten columns from drRow by the column-name constants, so the
        ' row's key decides which record is overwritten.
        Try

            ' The SQL text is the same as in the explicit-value overload; only the source of the
            ' parameter values differs.
            Dim strUpdate As String = "UPDATE [DryGoods] SET [fldDryGoodDescription] = @fldDryGoodDescription, [fldDryGoodPrice] = @fldDryGoodPrice, [fldDryGoodLevel] = @fldDryGoodLevel, [fldDryGoodMinLevel] = @fldDryGoodMinLevel, [fldDryGoodReorderLevel] = @fldDryGoodReorderLevel, [fldDryGoodActive] = @fldDryGoodActive, [fldUnitMeasure] = @fldUnitMeasure, [fldSupplierCode] = @fldSupplierCode, [fldDryGoodReadLEvel] = @fldDryGoodReadLEvel WHERE [fldDryGoodCode] = @fldDryGoodCode"

            Using oCommand As New SqlClient.SqlCommand(strUpdate, scConnection)

                oCommand.CommandTimeout = 30

                ' drRow(...) returns an Object, so a DBNull in any row field is sent as SQL NULL
                ' rather than failing here.
                oCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodCode)
                oCommand.Parameters.Add("@fldDryGoodDescription", SqlDbType.VarChar).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodDescription)
                oCommand.Parameters.Add("@fldDryGoodPrice", SqlDbType.Decimal).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodPrice)
                oCommand.Parameters.Add("@fldDryGoodLevel", SqlDbType.Money).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodLevel)
                oCommand.Parameters.Add("@fldDryGoodMinLevel", SqlDbType.Money).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodMinLevel)
                oCommand.Parameters.Add("@fldDryGoodReorderLevel", SqlDbType.Money).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodReorderLevel)
                oCommand.Parameters.Add("@fldDryGoodActive", SqlDbType.Bit).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodActive)
                oCommand.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = drRow(clsDbDryGoods.FieldNamefldUnitMeasure)
                oCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = drRow(clsDbDryGoods.FieldNamefldSupplierCode)
                oCommand.Parameters.Add("@fldDryGoodReadLEvel", SqlDbType.Money).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodReadLEvel)

                ' The connection is left open for the caller, who owns its lifetime.
                oCommand.ExecuteNonQuery()

            End Using

        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.Update: " & _
                             "Error updating record in table ""DryGoods"": " & _
                              ex.Message, ex)
        End Try

    End Sub 'Update

    ''' <summary>
    ''' Updates record in the DryGoods table.
    ''' </summary>
    ''' <param name="aspParams">For Example: New SqlParameter("@param1", param1Val), 
    '''                         New SqlParameter("@param2", param2Val)</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                                    ByVal strfldDryGoodCode As String, ByVal ParamArray aspParams() As SqlParameter)

        ' This version matches the self-opening ParamArray overload but runs on the caller's open
        ' connection.
        Dim strUpdate As String
        Dim asFieldNames As New List(Of String)

        Try
            ' Fragments are built the same way: "@fldUnitMeasure" becomes "[fldUnitMeasure] =
            ' @fldUnitMeasure".
            For Each spParam As SqlParameter In aspParams
                ' The check runs before the command exists, so a bad name fails without sending
                ' anything to the server.
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asFieldNames.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            ' Fragments are joined with commas in the order the parameters were passed.
            strUpdate = "UPDATE [DryGoods] SET " & String.Join(", ", asFieldNames.ToArray()) & _
                        " WHERE [fldDryGoodCode] = @fldDryGoodCode"

            Using oCommand As New SqlClient.SqlCommand(strUpdate, scConnection)

                oCommand.CommandTimeout = 30

                oCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = strfldDryGoodCode
                ' The caller's parameter objects join this command's collection after the key
                ' parameter.
                oCommand.Parameters.AddRange(aspParams)

                oCommand.ExecuteNonQuery()

            End Using

        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.Update: " & _
                             "Error updating record in table ""DryGoods"": " & _
                              ex.Message, ex)
        End Try

    End Sub 'Update

    ''' <summary>
    ''' Updates record in the DryGoods table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                    ByVal strfldDryGoodCode As String, ByVal strfldDryGoodDescription As String, ByVal decfldDryGoodPrice As Decimal, ByVal decfldDryGoodLevel As Decimal, _
                                    ByVal decfldDryGoodMinLevel As Decimal, ByVal decfldDryGoodReorderLevel As Decimal, ByVal blnfldDryGoodActive As Boolean, _
                                    ByVal strfldUnitMeasure As String, ByVal strfldSupplierCode As String, ByVal decfldDryGoodReadLEvel As Decimal)

        ' Same column set as the connection-only explicit-value overload, with the command
        ' enlisted in stTransaction so the change commits or rolls back with the caller's other
        ' work.
        Try

            Dim strUpdate As String = "UPDATE [DryGoods] SET [fldDryGoodDescription] = @fldDryGoodDescription, [fldDryGoodPrice] = @fldDryGoodPrice, [fldDryGoodLevel] = @fldDryGoodLevel, [fldDryGoodMinLevel] = @fldDryGoodMinLevel, [fldDryGoodReorderLevel] = @fldDryGoodReorderLevel, [fldDryGoodActive] = @fldDryGoodActive, [fldUnitMeasure] = @fldUnitMeasure, [fldSupplierCode] = @fldSupplierCode, [fldDryGoodReadLEvel] = @fldDryGoodReadLEvel WHERE [fldDryGoodCode] = @fldDryGoodCode"

            ' When a connection has a pending local transaction, SqlCommand requires it to be set
            ' on the command; stTransaction must belong to scConnection.
            Using oCommand As New SqlClient.SqlCommand(strUpdate, scConnection, stTransaction)

                oCommand.CommandTimeout = 30

                ' The same ten parameters as the non-transactional version are bound here, so the
                ' two overloads write identical column sets.
                oCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = strfldDryGoodCode
                oCommand.Parameters.Add("@fldDryGoodDescription", SqlDbType.VarChar).Value = strfldDryGoodDescription
                oCommand.Parameters.Add("@fldDryGoodPrice", SqlDbType.Decimal).Value = decfldDryGoodPrice
                oCommand.Parameters.Add("@fldDryGoodLevel", SqlDbType.Money).Value = decfldDryGoodLevel
                oCommand.Parameters.Add("@fldDryGoodMinLevel", SqlDbType.Money).Value = decfldDryGoodMinLevel
                oCommand.Parameters.Add("@fldDryGoodReorderLevel", SqlDbType.Money).Value = decfldDryGoodReorderLevel
                oCommand.Parameters.Add("@fldDryGoodActive", SqlDbType.Bit).Value = blnfldDryGoodActive
                oCommand.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure
                oCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode
                oCommand.Parameters.Add("@fldDryGoodReadLEvel", SqlDbType.Money).Value = decfldDryGoodReadLEvel

                ' The update becomes permanent only when the caller commits stTransaction; this
                ' method never commits or rolls back.
                oCommand.ExecuteNonQuery()

            End Using

        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.Update: " & _
                             "Error updating record in table ""DryGoods"": " & _
                              ex.Message, ex)
        End Try

    End Sub 'Update

    ''' <summary>
    ''' Updates record in the DryGoods table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrDryGoods)

        ' The transactional variant of the row overload, reading all ten values from drRow by
        ' column-name constants.
        Try

            Dim strUpdate As String = "UPDATE [DryGoods] SET [fldDryGoodDescription] = @fldDryGoodDescription, [fldDryGoodPrice] = @fldDryGoodPrice, [fldDryGoodLevel] = @fldDryGoodLevel, [fldDryGoodMinLevel] = @fldDryGoodMinLevel, [fldDryGoodReorderLevel] = @fldDryGoodReorderLevel, [fldDryGoodActive] = @fldDryGoodActive, [fldUnitMeasure] = @fldUnitMeasure, [fldSupplierCode] = @fldSupplierCode, [fldDryGoodReadLEvel] = @fldDryGoodReadLEvel WHERE [fldDryGoodCode] = @fldDryGoodCode"

            ' The command is bound to both the caller's connection and transaction, and neither is
            ' closed or completed here.
            Using oCommand As New SqlClient.SqlCommand(strUpdate, scConnection, stTransaction)

                oCommand.CommandTimeout = 30

                ' The key comes from the row itself, so the row's fldDryGoodCode value selects the
                ' record to overwrite.
                oCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodCode)
                oCommand.Parameters.Add("@fldDryGoodDescription", SqlDbType.VarChar).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodDescription)
                oCommand.Parameters.Add("@fldDryGoodPrice", SqlDbType.Decimal).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodPrice)
                oCommand.Parameters.Add("@fldDryGoodLevel", SqlDbType.Money).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodLevel)
                oCommand.Parameters.Add("@fldDryGoodMinLevel", SqlDbType.Money).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodMinLevel)
                oCommand.Parameters.Add("@fldDryGoodReorderLevel", SqlDbType.Money).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodReorderLevel)
                oCommand.Parameters.Add("@fldDryGoodActive", SqlDbType.Bit).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodActive)
                oCommand.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = drRow(clsDbDryGoods.FieldNamefldUnitMeasure)
                oCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = drRow(clsDbDryGoods.FieldNamefldSupplierCode)
                oCommand.Parameters.Add("@fldDryGoodReadLEvel", SqlDbType.Money).Value = drRow(clsDbDryGoods.FieldNamefldDryGoodReadLEvel)

                ' Nothing is returned; a failure surfaces as the wrapped exception, after which
                ' the caller decides whether to roll back.
                oCommand.ExecuteNonQuery()

            End Using

        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.Update: " & _
                             "Error updating record in table ""DryGoods"": " & _
                              ex.Message, ex)
        End Try

    End Sub 'Update

    ''' <summary>
    ''' Updates record in the DryGoods table.
    ''' </summary>
    ''' <param name="aspParams">For Example: New SqlParameter("@param1", param1Val), 
    '''                         New SqlParameter("@param2", param2Val)</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                    ByVal strfldDryGoodCode As String, ByVal ParamArray aspParams() As SqlParameter)

        ' The transactional variant of the ParamArray update: only the named columns change,
        ' inside the caller's transaction.
        Dim strUpdate As String
        Dim asFieldNames As New List(Of String)

        Try
            ' Each parameter must start with '@', and its name minus the leading '@' characters
            ' becomes the SET column.
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asFieldNames.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            ' The WHERE clause always keys on @fldDryGoodCode, which is bound separately below.
            strUpdate = "UPDATE [DryGoods] SET " & String.Join(", ", asFieldNames.ToArray()) & _
                        " WHERE [fldDryGoodCode] = @fldDryGoodCode"

            Using oCommand As New SqlClient.SqlCommand(strUpdate, scConnection, stTransaction)

                oCommand.CommandTimeout = 30

                oCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = strfldDryGoodCode
                ' The key parameter is added first, then the caller's parameters in their original
                ' order.
                oCommand.Parameters.AddRange(aspParams)

                oCommand.ExecuteNonQuery()

            End Using

        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.Update: " & _
                             "Error updating record in table ""DryGoods"": " & _
                              ex.Message, ex)
        End Try

    End Sub 'Update

#End Region

#Region "GET DATA ROW"

    ''' <summary>
    ''' Returns a data row object.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDbDryGoods.clsDrDryGoods

        ' Starts as Nothing so that an empty result returns Nothing instead of throwing.
        Dim drRow As clsDbDryGoods.clsDrDryGoods = Nothing

        Try
            ' There is no WHERE or ORDER BY, so the returned row is whichever one the server
            ' delivers first.
            Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice]," & _
                                      " [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            ' A fresh connection is opened per call from the shared connection string.
            Using oConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                oConnection.Open()

                Using oCommand As New SqlClient.SqlCommand(strSelect, oConnection)

                    oCommand.CommandTimeout = 30

                    Using oAdapter As New SqlDataAdapter(oCommand)
                        ' Fill maps the result columns by name onto the clsDtDryGoods columns.
                        Using oDataTable As New clsDbDryGoods.clsDtDryGoods()

                            oAdapter.Fill(oDataTable)

                            ' Zero rows leaves drRow as Nothing, which is the not-found result
                            ' callers must check for.
                            If (oDataTable.Rows.Count > 0) Then
                                ' Rows.Item returns a DataRow, so this assignment relies on a
                                ' runtime conversion that succeeds only when clsDtDryGoods creates
                                ' clsDrDryGoods rows.
                                drRow = oDataTable.Rows.Item(0)
                            End If

                        End Using 'oDataTable
                    End Using 'oAdapter

                End Using

                oConnection.Close()

            End Using

        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataRow: " & _
                                           "Error retrieving data from table ""DryGoods"": " & _
            ex.Message, ex)
        End Try

        ' The return value is either the first row or Nothing; failures never reach this line
        ' because they are rethrown above.
        Return drRow

    End Function 'GetDataRow

    ''' <summary>
    ''' Returns a data row object.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDbDryGoods.clsDrDryGoods

        ' Filters by any columns the caller names, combining conditions with AND and returning the
        ' first match.
        Dim drRow As clsDbDryGoods.clsDrDryGoods = Nothing

        Try
            Dim strSelect As String
            Dim asFieldNames As New List(Of String)

            ' The SELECT list is fixed; only the WHERE clause varies with the parameters.
            strSelect = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel]," & _
                        " [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            ' Each parameter becomes an equality test on the column of the same name.
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Unlike the Update overloads, Trim strips '@' from both ends, so
                ' "@fldSupplierCode" gives "[fldSupplierCode] = @fldSupplierCode".
                asFieldNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters no WHERE clause is added, and the result is the first row of the
            ' whole table.
            If (asFieldNames.Count > 0) Then
                ' Two parameters, @fldSupplierCode and @fldDryGoodActive, give " WHERE
                ' [fldSupplierCode] = @fldSupplierCode AND [fldDryGoodActive] =
                ' @fldDryGoodActive".
                strSelect &= " WHERE " & Join(asFieldNames.ToArray(), " AND ")
            End If

            Using oConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                oConnection.Open()

                Using oCommand As New SqlClient.SqlCommand(strSelect, oConnection)

                    oCommand.CommandTimeout = 30

                    ' The caller's parameters are attached after the SQL text is fixed, so their
                    ' names must match the fragments built above.
                    oCommand.Parameters.AddRange(aspParams)

                    Using oAdapter As New SqlDataAdapter(oCommand)
                        Using oDataTable As New clsDbDryGoods.clsDtDryGoods()

                            oAdapter.Fill(oDataTable)

                            If (oDataTable.Rows.Count > 0) Then
                                ' Only the first matching row is kept; any further matches are
                                ' ignored.
                                drRow = oDataTable.Rows.Item(0)
                            End If

                        End Using 'oDataTable
                    End Using 'oAdapter

                End Using

                oConnection.Close()

            End Using

        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataRow: " & _
                                           "Error retrieving data from table ""DryGoods"": " & _
            ex.Message, ex)
        End Try

        Return drRow

    End Function 'GetDataRow

    ''' <summary>
    ''' Returns a data row object.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbDryGoods.clsDrDryGoods

        ' Like the filtered GetDataRow, except that string values are matched with LIKE so callers
        ' can pass SQL wildcards.
        Dim drRow As clsDbDryGoods.clsDrDryGoods = Nothing

        Try
            Dim strSelect As String
            Dim asFieldNames As New List(Of String)

            strSelect = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel]," & _
                        " [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            ' The same '@' rule applies, and the parameter's Value decides whether the test is
            ' LIKE or '='.
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values use LIKE: a value of "FLO%" matches every code beginning with
                ' FLO, while a value with no wildcard behaves as an equality test.
                If (TypeOf spParam.Value Is String) Then
                    asFieldNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, Booleans and a Nothing value fall here, because TypeOf Nothing Is
                    ' String is False, and are compared with '='.
                    asFieldNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If (asFieldNames.Count > 0) Then
                ' Conditions are combined with AND, so a row must satisfy every pattern and every
                ' equality.
                strSelect &= " WHERE " & Join(asFieldNames.ToArray(), " AND ")
            End If

            Using oConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                oConnection.Open()

                Using oCommand As New SqlClient.SqlCommand(strSelect, oConnection)

                    oCommand.CommandTimeout = 30

                    oCommand.Parameters.AddRange(aspParams)

                    Using oAdapter As New SqlDataAdapter(oCommand)
                        Using oDataTable As New clsDbDryGoods.clsDtDryGoods()

                            oAdapter.Fill(oDataTable)

                            If (oDataTable.Rows.Count > 0) Then
                                ' With wildcards several rows can match, and only the first one
                                ' delivered is returned.
                                drRow = oDataTable.Rows.Item(0)
                            End If

                        End Using 'oDataTable
                    End Using 'oAdapter

                End Using

                oConnection.Close()

            End Using

        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message prefix reads GetDataRow, so errors from this method carry that label.
            Throw New ApplicationException("clsDbDryGoods.GetDataRow: " & _
                                           "Error retrieving data from table ""DryGoods"": " & _
            ex.Message, ex)
        End Try

        Return drRow

    End Function 'GetDataRowLike

    ''' <summary>
    ''' Returns a data row object.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal strfldDryGoodCode As String) As clsDbDryGoods.clsDrDryGoods

        ' Looks up a single record by its code and returns Nothing when the code does not exist.
        Dim drRow As clsDbDryGoods.clsDrDryGoods = Nothing

        Try
            ' The WHERE clause tests only the key column, so at most the rows with that exact code
            ' are read.
            Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice]," & _
                                      " [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode"

            Using oConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                oConnection.Open()

                Using oCommand As New SqlClient.SqlCommand(strSelect, oConnection)

                    oCommand.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the .NET value, so a String is sent as
                    ' NVarChar instead of the explicit VarChar used in Update.
                    oCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

                    Using oAdapter As New SqlDataAdapter(oCommand)
                        Using oDataTable As New clsDbDryGoods.clsDtDryGoods()

                            oAdapter.Fill(oDataTable)

                            If (oDataTable.Rows.Count > 0) Then
                                ' Only the first match is returned if more than one row shares the
                                ' code.
                                drRow = oDataTable.Rows.Item(0)
                            End If

                        End Using 'oDataTable
                    End Using 'oAdapter

                End Using

                oConnection.Close()

            End Using

        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataRow: " & _
                                           "Error retrieving data from table ""DryGoods"": " & _
            ex.Message, ex)
        End Try

        ' Callers distinguish a missing code from an error by the Nothing result, since errors
        ' throw instead.
        Return drRow

    End Function 'GetDataRow

    ''' <summary>
    ''' Returns a data table with all rows from 
    ''' the DryGoods table.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDbDryGoods.clsDtDryGoods

        ' Assigned only inside the Try, and any failure throws before the Return, so the Return
        ' sees a filled table.
        Dim oDataTable As clsDbDryGoods.clsDtDryGoods

        Try
            ' Reads every row and all ten columns with no filter and no ordering.
            Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice]," & _
                                      " [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            Using oConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                oConnection.Open()

                Using oCommand As New SqlClient.SqlCommand(strSelect, oConnection)

                    oCommand.CommandTimeout = 30

                    Using oAdapter As New SqlDataAdapter(oCommand)

                        ' The table is created inside the adapter block but is not disposed here;
                        ' ownership passes to the caller.
                        oDataTable = New clsDbDryGoods.clsDtDryGoods()
                        ' An empty DryGoods table gives an empty clsDtDryGoods rather than
                        ' Nothing.
                        oAdapter.Fill(oDataTable)

                    End Using 'oAdapter

                End Using

                oConnection.Close()

            End Using

        Catch tae As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoods.GetDataTable: " & _
                                           "Error retrieving data from table ""DryGoods"": " & _
            ex.Message, ex)
        End Try

        ' Returns the filled table, whose rows the caller can read after this connection has
        ' closed.
        Return oDataTable

    End Function 'GetDataTable

#End Region

End Class 'clsDbDryGoods
