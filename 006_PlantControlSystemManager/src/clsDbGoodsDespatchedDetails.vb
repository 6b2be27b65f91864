' Writes rows to the GoodsDespatchedDetails table in SQL Server using parameterised INSERT and
' UPDATE statements, one statement per call. The overloads differ in who owns the connection: some
' open their own from Connection.PcsConnectionString and close it, some run on a connection the
' caller has already opened, and some also enlist in the caller's SqlTransaction. Values arrive
' either as typed arguments or as a clsDrGoodsDespatchedDetails row read by column name through
' the FieldName constants. A row is identified by the pair fldGoodsDespatchedID and
' fldProductCode, which the updates match in their WHERE clause and never assign. Each failure
' other than a thread abort reaches the caller as an ApplicationException that names the method
' and table and keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsDespatchedDetails
    ''' <summary>
    ''' Column name and SqlDbType pairs for the table. The drRow overloads look values up by these
    ''' names, but the SQL text and parameter declarations spell the same names and types out
    ''' literally, so renaming or retyping a column means changing both places.
    ''' </summary>
    Public Const FieldNamefldGoodsDespatchedID As String = "fldGoodsDespatchedID"
    Public Const FieldTypefldGoodsDespatchedID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldProductCode As String = "fldProductCode"
    Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldGoodsDespatchedType As String = "fldGoodsDespatchedType"
    Public Const FieldTypefldGoodsDespatchedType As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldGoodsDespatchedQty As String = "fldGoodsDespatchedQty"
    ''' <summary>
    ''' Quantity and weight are sent as SQL money, which keeps four decimal places, so Decimal
    ''' arguments with a finer scale are not stored exactly.
    ''' </summary>
    Public Const FieldTypefldGoodsDespatchedQty As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldGoodsDespatchedWeight As String = "fldGoodsDespatchedWeight"
    Public Const FieldTypefldGoodsDespatchedWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldGoodsDespatchedItemProcessed As String = "fldGoodsDespatchedItemProcessed"
    ''' <summary>
    ''' The processed flag is the only nullable argument in the typed overloads; Nothing is written
    ''' as SQL NULL, not as false.
    ''' </summary>
    Public Const FieldTypefldGoodsDespatchedItemProcessed As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' Opens its own connection, inserts one row from the typed arguments and closes the connection
    ''' again, so the insert stands on its own and cannot be rolled back together with other work;
    ''' use the transaction overload for that. No generated key is read back, because the caller
    ''' supplies the full key.
    ''' </summary>
    Friend Shared Sub Insert( _
            ByVal lngfldGoodsDespatchedID As Long, _
            ByVal strfldProductCode As String, _
            ByVal strfldGoodsDespatchedType As String, _
            ByVal decfldGoodsDespatchedQty As Decimal, _
            ByVal decfldGoodsDespatchedWeight As Decimal, _
            ByVal blnfldGoodsDespatchedItemProcessed As Nullable(Of Boolean))

        Try
            Dim strSQL As String
            ' All six columns are listed explicitly, so the statement does not depend on the
            ' table's column order; each @ name here must match a parameter added below.
            strSQL = "INSERT INTO [GoodsDespatchedDetails] ([fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]) VALUES " & _
                     "(@fldGoodsDespatchedID, @fldProductCode, @fldGoodsDespatchedType, @fldGoodsDespatchedQty, @fldGoodsDespatchedWeight, @fldGoodsDespatchedItemProcessed)"

            Using cnInsert As New SqlConnection(Connection.PcsConnectionString)
                cnInsert.Open()
                Using cmInsert As New SqlCommand(strSQL, cnInsert)
                    ' Thirty seconds, the same as SqlCommand's default; a longer wait raises a
                    ' SqlException that is wrapped below.
                    cmInsert.CommandTimeout = 30

                    ' Types match the FieldType constants. VarChar parameters are given no size,
                    ' so SqlClient sizes each one from the string passed; a Nothing string counts
                    ' as a parameter that was not supplied, and the statement fails instead of
                    ' storing NULL.
                    cmInsert.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                    cmInsert.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    cmInsert.Parameters.Add("@fldGoodsDespatchedType", SqlDbType.VarChar).Value = strfldGoodsDespatchedType
                    cmInsert.Parameters.Add("@fldGoodsDespatchedQty", SqlDbType.Money).Value = decfldGoodsDespatchedQty
                    cmInsert.Parameters.Add("@fldGoodsDespatchedWeight", SqlDbType.Money).Value = decfldGoodsDespatchedWeight
                    ' A Nullable(Of Boolean) without a value boxes to Nothing, which SqlClient
                    ' treats as a missing parameter, so it is mapped to DBNull.Value explicitly:
                    ' Nothing stores NULL, True stores 1 and False stores 0.
                    If Not blnfldGoodsDespatchedItemProcessed.HasValue Then
                        cmInsert.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmInsert.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedItemProcessed
                    End If

                    ' The affected-row count is discarded; any server error surfaces as a
                    ' SqlException and is wrapped below.
                    cmInsert.ExecuteNonQuery()
                End Using
                ' Disposal at End Using would close the connection anyway; when ExecuteNonQuery
                ' throws, this line is skipped and the Using block alone releases the connection.
                cnInsert.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort reaches callers as itself rather than being
            ' turned into an ApplicationException; this Catch must stay before the general one,
            ' because VB tries Catch clauses in order.
            Throw
        Catch ex As Exception
            ' Wraps everything else, keeping the original as InnerException, so a timeout arrives
            ' as "clsDbGoodsDespatchedDetails.Insert: Error inserting record to table ..."
            ' followed by the SqlException's own message.
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Insert: Error inserting record to table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same insert as above, but each value is read from drRow by column name and handed to the
    ''' parameter unchanged, so a DBNull already in the row stores NULL and no Nullable check is
    ''' needed.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
            ByVal drRow As clsDbGoodsDespatchedDetails.clsDrGoodsDespatchedDetails)

        Try
            Dim strSQL As String
            strSQL = "INSERT INTO [GoodsDespatchedDetails] ([fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]) VALUES " & _
                     "(@fldGoodsDespatchedID, @fldProductCode, @fldGoodsDespatchedType, @fldGoodsDespatchedQty, @fldGoodsDespatchedWeight, @fldGoodsDespatchedItemProcessed)"

            Using cnInsert As New SqlConnection(Connection.PcsConnectionString)
                cnInsert.Open()
                Using cmInsert As New SqlCommand(strSQL, cnInsert)
                    cmInsert.CommandTimeout = 30

                    cmInsert.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsDespatchedID)
                    cmInsert.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    cmInsert.Parameters.Add("@fldGoodsDespatchedType", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedType)
                    cmInsert.Parameters.Add("@fldGoodsDespatchedQty", SqlDbType.Money).Value = drRow(FieldNamefldGoodsDespatchedQty)
                    cmInsert.Parameters.Add("@fldGoodsDespatchedWeight", SqlDbType.Money).Value = drRow(FieldNamefldGoodsDespatchedWeight)
                    cmInsert.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedItemProcessed)

                    cmInsert.ExecuteNonQuery()
                End Using
                cnInsert.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message prefix says Insert, so errors from this method read the same as those
            ' from the typed overload.
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Insert: Error inserting record to table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on a connection the caller owns and neither opens nor closes it. The connection must
    ''' already be open, since ExecuteNonQuery fails on a closed one, and it stays open afterwards
    ''' for further calls. While a local transaction is pending on that connection, SqlClient
    ''' rejects a command without that transaction; the stTransaction overload covers that case.
    ''' </summary>
    Friend Shared Sub Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldGoodsDespatchedID As Long, _
            ByVal strfldProductCode As String, _
            ByVal strfldGoodsDespatchedType As String, _
            ByVal decfldGoodsDespatchedQty As Decimal, _
            ByVal decfldGoodsDespatchedWeight As Decimal, _
            ByVal blnfldGoodsDespatchedItemProcessed As Nullable(Of Boolean))

        Try
            Dim strSQL As String
            strSQL = "INSERT INTO [GoodsDespatchedDetails] ([fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]) VALUES " & _
                     "(@fldGoodsDespatchedID, @fldProductCode, @fldGoodsDespatchedType, @fldGoodsDespatchedQty, @fldGoodsDespatchedWeight, @fldGoodsDespatchedItemProcessed)"

            ' Only the command is disposed at End Using; scConnection remains open for the caller.
            Using cmInsert As New SqlCommand(strSQL, scConnection)
                cmInsert.CommandTimeout = 30

                cmInsert.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                cmInsert.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmInsert.Parameters.Add("@fldGoodsDespatchedType", SqlDbType.VarChar).Value = strfldGoodsDespatchedType
                cmInsert.Parameters.Add("@fldGoodsDespatchedQty", SqlDbType.Money).Value = decfldGoodsDespatchedQty
                cmInsert.Parameters.Add("@fldGoodsDespatchedWeight", SqlDbType.Money).Value = decfldGoodsDespatchedWeight
                If Not blnfldGoodsDespatchedItemProcessed.HasValue Then
                    cmInsert.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmInsert.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedItemProcessed
                End If

                cmInsert.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Insert: Error inserting record to table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert on a caller-owned open connection, with row values passed through unchanged
    ''' as in the other InsertManualKeys.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
            ByVal scConnection As SqlConnection, _
            ByVal drRow As clsDbGoodsDespatchedDetails.clsDrGoodsDespatchedDetails)

        Try
            Dim strSQL As String
            strSQL = "INSERT INTO [GoodsDespatchedDetails] ([fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]) VALUES " & _
                     "(@fldGoodsDespatchedID, @fldProductCode, @fldGoodsDespatchedType, @fldGoodsDespatchedQty, @fldGoodsDespatchedWeight, @fldGoodsDespatchedItemProcessed)"

            Using cmInsert As New SqlCommand(strSQL, scConnection)
                cmInsert.CommandTimeout = 30

                cmInsert.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsDespatchedID)
                cmInsert.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmInsert.Parameters.Add("@fldGoodsDespatchedType", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedType)
                cmInsert.Parameters.Add("@fldGoodsDespatchedQty", SqlDbType.Money).Value = drRow(FieldNamefldGoodsDespatchedQty)
                cmInsert.Parameters.Add("@fldGoodsDespatchedWeight", SqlDbType.Money).Value = drRow(FieldNamefldGoodsDespatchedWeight)
                cmInsert.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedItemProcessed)

                cmInsert.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Insert: Error inserting record to table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts inside the caller's transaction, so the row becomes permanent only when the caller
    ''' commits and disappears on rollback. stTransaction must have been started on scConnection;
    ''' SqlClient rejects a command whose transaction belongs to another connection.
    ''' </summary>
    Friend Shared Sub Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldGoodsDespatchedID As Long, _
            ByVal strfldProductCode As String, _
            ByVal strfldGoodsDespatchedType As String, _
            ByVal decfldGoodsDespatchedQty As Decimal, _
            ByVal decfldGoodsDespatchedWeight As Decimal, _
            ByVal blnfldGoodsDespatchedItemProcessed As Nullable(Of Boolean))

        Try
            Dim strSQL As String
            strSQL = "INSERT INTO [GoodsDespatchedDetails] ([fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]) VALUES " & _
                     "(@fldGoodsDespatchedID, @fldProductCode, @fldGoodsDespatchedType, @fldGoodsDespatchedQty, @fldGoodsDespatchedWeight, @fldGoodsDespatchedItemProcessed)"

            ' Giving the command the transaction is what enlists the insert; the connection alone
            ' is not accepted while a local transaction is pending on it.
            Using cmInsert As New SqlCommand(strSQL, scConnection, stTransaction)
                cmInsert.CommandTimeout = 30

                cmInsert.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                cmInsert.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmInsert.Parameters.Add("@fldGoodsDespatchedType", SqlDbType.VarChar).Value = strfldGoodsDespatchedType
                cmInsert.Parameters.Add("@fldGoodsDespatchedQty", SqlDbType.Money).Value = decfldGoodsDespatchedQty
                cmInsert.Parameters.Add("@fldGoodsDespatchedWeight", SqlDbType.Money).Value = decfldGoodsDespatchedWeight
                If Not blnfldGoodsDespatchedItemProcessed.HasValue Then
                    cmInsert.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmInsert.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedItemProcessed
                End If

                cmInsert.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The exception is wrapped but the transaction is left as it is; the caller decides
            ' whether to roll back.
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Insert: Error inserting record to table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert within the caller's transaction, combining the value handling of the other
    ''' InsertManualKeys overloads with the enlisting of the overload above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsDbGoodsDespatchedDetails.clsDrGoodsDespatchedDetails)

        Try
            Dim strSQL As String
            strSQL = "INSERT INTO [GoodsDespatchedDetails] ([fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed]) VALUES " & _
                     "(@fldGoodsDespatchedID, @fldProductCode, @fldGoodsDespatchedType, @fldGoodsDespatchedQty, @fldGoodsDespatchedWeight, @fldGoodsDespatchedItemProcessed)"

            Using cmInsert As New SqlCommand(strSQL, scConnection, stTransaction)
                cmInsert.CommandTimeout = 30

                cmInsert.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsDespatchedID)
                cmInsert.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmInsert.Parameters.Add("@fldGoodsDespatchedType", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedType)
                cmInsert.Parameters.Add("@fldGoodsDespatchedQty", SqlDbType.Money).Value = drRow(FieldNamefldGoodsDespatchedQty)
                cmInsert.Parameters.Add("@fldGoodsDespatchedWeight", SqlDbType.Money).Value = drRow(FieldNamefldGoodsDespatchedWeight)
                cmInsert.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedItemProcessed)

                cmInsert.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Insert: Error inserting record to table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites type, quantity, weight and processed flag of the row matching the ID and product
    ''' code pair, on a connection opened and closed here. The two key arguments are only matched,
    ''' so this cannot move a row to a new key. If nothing matches, zero rows are affected and no
    ''' error is raised; if the pair matches several rows, all of them change.
    ''' </summary>
    Friend Overloads Shared Sub Update( _
            ByVal lngfldGoodsDespatchedID As Long, _
            ByVal strfldProductCode As String, _
            ByVal strfldGoodsDespatchedType As String, _
            ByVal decfldGoodsDespatchedQty As Decimal, _
            ByVal decfldGoodsDespatchedWeight As Decimal, _
            ByVal blnfldGoodsDespatchedItemProcessed As Nullable(Of Boolean))

        Try
            Dim strSQL As String
            ' The SET list names every non-key column, so all four are rewritten even when
            ' unchanged; the ParamArray overload sets only chosen columns.
            strSQL = "UPDATE [GoodsDespatchedDetails] SET [fldGoodsDespatchedType] = @fldGoodsDespatchedType, [fldGoodsDespatchedQty] = @fldGoodsDespatchedQty, [fldGoodsDespatchedWeight] = @fldGoodsDespatchedWeight, [fldGoodsDespatchedItemProcessed] = @fldGoodsDespatchedItemProcessed " & _
                     "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

            Using cnUpdate As New SqlConnection(Connection.PcsConnectionString)
                cnUpdate.Open()
                Using cmUpdate As New SqlCommand(strSQL, cnUpdate)
                    cmUpdate.CommandTimeout = 30

                    cmUpdate.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                    cmUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    cmUpdate.Parameters.Add("@fldGoodsDespatchedType", SqlDbType.VarChar).Value = strfldGoodsDespatchedType
                    cmUpdate.Parameters.Add("@fldGoodsDespatchedQty", SqlDbType.Money).Value = decfldGoodsDespatchedQty
                    cmUpdate.Parameters.Add("@fldGoodsDespatchedWeight", SqlDbType.Money).Value = decfldGoodsDespatchedWeight
                    ' As in Insert, Nothing for the processed flag writes NULL and so clears any
                    ' stored value.
                    If Not blnfldGoodsDespatchedItemProcessed.HasValue Then
                        cmUpdate.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmUpdate.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedItemProcessed
                    End If

                    cmUpdate.ExecuteNonQuery()
                End Using
                cnUpdate.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Update: Error updating record in table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update: the key values also come from drRow, so the row's current ID and product
    ''' code decide which record is changed.
    ''' </summary>
    Friend Overloads Shared Sub Update( _
            ByVal drRow As clsDbGoodsDespatchedDetails.clsDrGoodsDespatchedDetails)

        Try
            Dim strSQL As String
            strSQL = "UPDATE [GoodsDespatchedDetails] SET [fldGoodsDespatchedType] = @fldGoodsDespatchedType, [fldGoodsDespatchedQty] = @fldGoodsDespatchedQty, [fldGoodsDespatchedWeight] = @fldGoodsDespatchedWeight, [fldGoodsDespatchedItemProcessed] = @fldGoodsDespatchedItemProcessed " & _
                     "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

            Using cnUpdate As New SqlConnection(Connection.PcsConnectionString)
                cnUpdate.Open()
                Using cmUpdate As New SqlCommand(strSQL, cnUpdate)
                    cmUpdate.CommandTimeout = 30

                    cmUpdate.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsDespatchedID)
                    cmUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    cmUpdate.Parameters.Add("@fldGoodsDespatchedType", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedType)
                    cmUpdate.Parameters.Add("@fldGoodsDespatchedQty", SqlDbType.Money).Value = drRow(FieldNamefldGoodsDespatchedQty)
                    cmUpdate.Parameters.Add("@fldGoodsDespatchedWeight", SqlDbType.Money).Value = drRow(FieldNamefldGoodsDespatchedWeight)
                    cmUpdate.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedItemProcessed)

                    cmUpdate.ExecuteNonQuery()
                End Using
                cnUpdate.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Update: Error updating record in table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Partial update that sets only the columns named by aspParams, each parameter name being a
    ''' column name with a leading '@'. Values and types come from the caller's SqlParameter
    ''' objects, which are attached to this command's collection.
    ''' </summary>
    Friend Overloads Shared Sub Update( _
            ByVal lngfldGoodsDespatchedID As Long, _
            ByVal strfldProductCode As String, _
            ByVal ParamArray aspParams() As SqlParameter)

        Dim lst As New List(Of String)
        Dim strSQL As String

        Try
            For Each sp As SqlParameter In aspParams
                ' Checked before any connection is opened; the ApplicationException thrown here is
                ' caught by the general handler below and reaches the caller wrapped with the
                ' Update prefix.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' Turns a name into an assignment: "@fldGoodsDespatchedQty" gives
                    ' "[fldGoodsDespatchedQty] = @fldGoodsDespatchedQty". TrimStart removes every
                    ' leading '@', not just one.
                    lst.Add("[" & sp.ParameterName.TrimStart(CType("@", Char)) & "] = " & sp.ParameterName)
                End If
            Next

            ' With Qty and Weight parameters this reads SET [fldGoodsDespatchedQty] =
            ' @fldGoodsDespatchedQty, [fldGoodsDespatchedWeight] = @fldGoodsDespatchedWeight WHERE
            ' .... With no parameters the SET list is empty, the server rejects the statement, and
            ' the SqlException comes back wrapped.
            strSQL = "UPDATE [GoodsDespatchedDetails] SET " & String.Join(", ", lst.ToArray()) & " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

            Using cnUpdate As New SqlConnection(Connection.PcsConnectionString)
                cnUpdate.Open()
                Using cmUpdate As New SqlCommand(strSQL, cnUpdate)
                    cmUpdate.CommandTimeout = 30

                    cmUpdate.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                    cmUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    ' The key parameters are added first and the caller's after. The caller's
                    ' names must differ from @fldGoodsDespatchedID and @fldProductCode, which
                    ' already carry the WHERE values. Each SqlParameter can belong to only one
                    ' command's collection, so an object already attached elsewhere is rejected
                    ' here.
                    cmUpdate.Parameters.AddRange(aspParams)

                    cmUpdate.ExecuteNonQuery()
                End Using
                cnUpdate.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Update: Error updating record in table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Full update on the caller's open connection, which stays open afterwards. Like the
    ''' caller-connection Insert it carries no transaction, so it is rejected while one is pending
    ''' on that connection.
    ''' </summary>
    Friend Overloads Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldGoodsDespatchedID As Long, _
            ByVal strfldProductCode As String, _
            ByVal strfldGoodsDespatchedType As String, _
            ByVal decfldGoodsDespatchedQty As Decimal, _
            ByVal decfldGoodsDespatchedWeight As Decimal, _
            ByVal blnfldGoodsDespatchedItemProcessed As Nullable(Of Boolean))

        Try
            Dim strSQL As String
            strSQL = "UPDATE [GoodsDespatchedDetails] SET [fldGoodsDespatchedType] = @fldGoodsDespatchedType, [fldGoodsDespatchedQty] = @fldGoodsDespatchedQty, [fldGoodsDespatchedWeight] = @fldGoodsDespatchedWeight, [fldGoodsDespatchedItemProcessed] = @fldGoodsDespatchedItemProcessed " & _
                     "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

            ' Only the command is disposed; the connection stays with the caller.
            Using cmUpdate As New SqlCommand(strSQL, scConnection)
                cmUpdate.CommandTimeout = 30

                cmUpdate.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                cmUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmUpdate.Parameters.Add("@fldGoodsDespatchedType", SqlDbType.VarChar).Value = strfldGoodsDespatchedType
                cmUpdate.Parameters.Add("@fldGoodsDespatchedQty", SqlDbType.Money).Value = decfldGoodsDespatchedQty
                cmUpdate.Parameters.Add("@fldGoodsDespatchedWeight", SqlDbType.Money).Value = decfldGoodsDespatchedWeight
                If Not blnfldGoodsDespatchedItemProcessed.HasValue Then
                    cmUpdate.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmUpdate.Parameters.Add("@fldGoodsDespatchedItemProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedItemProcessed
                End If

                ' Here too, zero affected rows is not treated as an error, and the count is
                ' discarded.
                cmUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.Update: Error updating record in table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try

    End Sub

End Class
