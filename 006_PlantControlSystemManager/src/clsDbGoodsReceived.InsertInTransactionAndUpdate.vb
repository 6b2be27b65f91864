' Writes GoodsReceived rows to SQL Server through parameterized INSERT and UPDATE commands. Values
' come in one of three ways: as separate arguments, from a row object indexed by field-name
' constants, or as SqlParameter objects the caller builds. The Insert overloads run on a
' connection and transaction that the caller has opened and owns, so several writes can commit or
' roll back together; the auto-key ones read the new identity back on that same connection and
' transaction. The Update overloads either open and close their own connection from
' Connection.PcsConnectionString or use a caller's open connection without a transaction. Each
' method rethrows ThreadAbortException unchanged and wraps any other failure in an
' ApplicationException prefixed with the class name, keeping the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsReceived

    ''' <summary>
    ''' Insert new record to table GoodsReceived
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, _
                   dtfldGoodsReceivedDate As System.DateTime, _
             shtfldOperatorCode As Short, _
      strfldGoodsReceivedNote As String, _
               strfldGoodsReceivedSupplierName As String, _
                           strfldGoodsReceivedOrderNo As String, _
          blnfldGoodsReceivedProcessed As Nullable(Of Boolean)) As Long
        ' Returns the generated key. The row is inserted without fldGoodsReceivedID, and the
        ' identity value is then read back by a second command on the same connection and
        ' transaction. The caller must have opened scConnection and begun stTransaction, and must
        ' commit or roll back afterwards; nothing here closes either.
        Try
            ' The column list and the VALUES placeholders pair up by position. Each placeholder
            ' needs a parameter of the same name added below, or the server rejects the statement
            ' for an undeclared variable.
            Const strSqlCommand As String = _
                "INSERT INTO [GoodsReceived] " & _
                    "([fldGoodsReceivedDate], " & _
                     "[fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], " & _
                     "[fldGoodsReceivedSupplierName], " & _
                     "[fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed]) " & _
                "VALUES " & _
                    "(@fldGoodsReceivedDate, " & _
                     "@fldOperatorCode, " & _
                     "@fldGoodsReceivedNote, " & _
                     "@fldGoodsReceivedSupplierName, " & _
                     "@fldGoodsReceivedOrderNo, " & _
                     "@fldGoodsReceivedProcessed)"

            ' The command is enlisted in stTransaction. SqlClient refuses to execute a command on
            ' a connection with a pending transaction unless that transaction is assigned to it,
            ' so the two arguments must belong together.
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                ' The timeout is in seconds and applies to this command only; the identity query
                ' below sets its own.
                scCommand.CommandTimeout = 30
                With scCommand.Parameters
                    .Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = dtfldGoodsReceivedDate
                    .Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    .Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = strfldGoodsReceivedNote
                    ' For the optional text columns, a Nothing argument becomes DBNull.Value and
                    ' is stored as SQL NULL. An empty string is not Nothing and is stored as an
                    ' empty value. The note above is passed as given, without this mapping.
                    If strfldGoodsReceivedSupplierName Is Nothing Then
                        .Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = strfldGoodsReceivedSupplierName
                    End If
                    If strfldGoodsReceivedOrderNo Is Nothing Then
                        .Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = strfldGoodsReceivedOrderNo
                    End If
                    ' A Nullable(Of Boolean) without a value compares Is Nothing, so it maps to
                    ' NULL, while True or False become bit 1 or 0.
                    If blnfldGoodsReceivedProcessed Is Nothing Then
                        .Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedProcessed
                    End If
                End With
                ' A constraint or conversion failure throws here, before any identity is read, and
                ' the caller's transaction is left for the caller to roll back.
                scCommand.ExecuteNonQuery()
            End Using

            ' SELECT @@Identity reports the last identity generated on this connection. It must
            ' therefore run after the insert, inside the same transaction; a query on another
            ' connection would not see this insert's value.
            Using scIdentityCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scIdentityCommand.CommandTimeout = 30
                ' @@Identity comes back as a numeric value that ExecuteScalar boxes as Decimal,
                ' and CLng narrows it to the Long key. If no identity was generated, the scalar is
                ' DBNull and CLng throws, which the general handler below wraps.
                Return CLng(scIdentityCommand.ExecuteScalar())
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' Throw on its own keeps a thread abort's type and stack instead of wrapping it like
            ' other failures.
            Throw

        Catch exp As Exception
            ' Any other error, including a failed identity cast, is wrapped; the original stays
            ' available as InnerException.
            Throw New System.ApplicationException("clsDbGoodsReceived.Insert: " & _
                                                  "Error inserting record to table ""GoodsReceived"": " & exp.Message, _
                                                  exp)
        End Try

    End Function

    ''' <summary>
    ''' Insert new record to table GoodsReceived, but use the existing primary keys
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, _
                    lngfldGoodsReceivedID As Long, _
                   dtfldGoodsReceivedDate As System.DateTime, _
             shtfldOperatorCode As Short, _
      strfldGoodsReceivedNote As String, _
               strfldGoodsReceivedSupplierName As String, _
                           strfldGoodsReceivedOrderNo As String, _
          blnfldGoodsReceivedProcessed As Nullable(Of Boolean))
        ' Works like the key-returning overload, but the caller supplies fldGoodsReceivedID, sent
        ' as BigInt. No identity is read back and nothing is returned.
        Try
            Const strSqlCommand As String = _
                "INSERT INTO [GoodsReceived] " & _
                    "([fldGoodsReceivedID], " & _
                     "[fldGoodsReceivedDate], " & _
                     "[fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], " & _
                     "[fldGoodsReceivedSupplierName], " & _
                     "[fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed]) " & _
                "VALUES " & _
                    "(@fldGoodsReceivedID, " & _
                     "@fldGoodsReceivedDate, " & _
                     "@fldOperatorCode, " & _
                     "@fldGoodsReceivedNote, " & _
                     "@fldGoodsReceivedSupplierName, " & _
                     "@fldGoodsReceivedOrderNo, " & _
                     "@fldGoodsReceivedProcessed)"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                With scCommand.Parameters
                    .Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                    .Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = dtfldGoodsReceivedDate
                    .Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    .Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = strfldGoodsReceivedNote
                    ' The three optional columns get the same Nothing-to-NULL mapping as in the
                    ' key-returning Insert.
                    If strfldGoodsReceivedSupplierName Is Nothing Then
                        .Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = strfldGoodsReceivedSupplierName
                    End If
                    If strfldGoodsReceivedOrderNo Is Nothing Then
                        .Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = strfldGoodsReceivedOrderNo
                    End If
                    If blnfldGoodsReceivedProcessed Is Nothing Then
                        .Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedProcessed
                    End If
                End With
                ' Nothing is read back, since the caller already knows the key.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.Insert: " & _
                                                  "Error inserting record to table ""GoodsReceived"": " & exp.Message, _
                                                  exp)
        End Try

    End Sub

    ''' <summary>
    ''' Insert new record to table GoodsReceived
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, _
                    drRow As clsDbGoodsReceived.clsDrGoodsReceived)
        ' Reads each column value except the key from drRow by its field-name constant and inserts
        ' them on the caller's connection and transaction. It then writes the generated identity
        ' back into drRow, so after a successful call the row carries its database key.
        Try
            Const strSqlCommand As String = _
                "INSERT INTO [GoodsReceived] " & _
                    "([fldGoodsReceivedDate], " & _
                     "[fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], " & _
                     "[fldGoodsReceivedSupplierName], " & _
                     "[fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed]) " & _
                "VALUES " & _
                    "(@fldGoodsReceivedDate, " & _
                     "@fldOperatorCode, " & _
                     "@fldGoodsReceivedNote, " & _
                     "@fldGoodsReceivedSupplierName, " & _
                     "@fldGoodsReceivedOrderNo, " & _
                     "@fldGoodsReceivedProcessed)"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                With scCommand.Parameters
                    ' Row values go into the parameters as stored, so a DBNull already in the row
                    ' reaches the server as NULL without the Nothing checks the argument overloads
                    ' need.
                    .Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedDate)
                    .Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(clsDbGoodsReceived.FieldNamefldOperatorCode)
                    .Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedNote)
                    .Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedSupplierName)
                    .Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedOrderNo)
                    .Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedProcessed)
                End With
                scCommand.ExecuteNonQuery()
            End Using

            ' This must follow the insert on the same connection and transaction for @@Identity to
            ' refer to this row.
            Using scIdentityCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scIdentityCommand.CommandTimeout = 30
                ' The raw scalar is stored without CLng, so any conversion to the key column's
                ' type is left to the row. drRow is changed only when both commands have
                ' succeeded.
                drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedID) = scIdentityCommand.ExecuteScalar()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.InsertAutoKeys: " & _
                                                  "Error inserting record to table ""GoodsReceived"": " & exp.Message, _
                                                  exp)
        End Try

    End Sub

    ''' <summary>
    ''' Insert new record to table GoodsReceived, but use the existing primary keys
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, _
                    drRow As clsDbGoodsReceived.clsDrGoodsReceived)
        ' Row counterpart of the explicit-key Insert: the key is taken from drRow rather than
        ' generated, and drRow is not modified.
        Try
            Const strSqlCommand As String = _
                "INSERT INTO [GoodsReceived] " & _
                    "([fldGoodsReceivedID], " & _
                     "[fldGoodsReceivedDate], " & _
                     "[fldOperatorCode], " & _
                     "[fldGoodsReceivedNote], " & _
                     "[fldGoodsReceivedSupplierName], " & _
                     "[fldGoodsReceivedOrderNo], " & _
                     "[fldGoodsReceivedProcessed]) " & _
                "VALUES " & _
                    "(@fldGoodsReceivedID, " & _
                     "@fldGoodsReceivedDate, " & _
                     "@fldOperatorCode, " & _
                     "@fldGoodsReceivedNote, " & _
                     "@fldGoodsReceivedSupplierName, " & _
                     "@fldGoodsReceivedOrderNo, " & _
                     "@fldGoodsReceivedProcessed)"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                With scCommand.Parameters
                    ' The key column is read like the others, so the row must already hold the key
                    ' value to be written.
                    .Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedID)
                    .Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedDate)
                    .Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(clsDbGoodsReceived.FieldNamefldOperatorCode)
                    .Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedNote)
                    .Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedSupplierName)
                    .Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedOrderNo)
                    .Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedProcessed)
                End With
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.Insert: " & _
                                                  "Error inserting record to table ""GoodsReceived"": " & exp.Message, _
                                                  exp)
        End Try

    End Sub

    ''' <summary>
    ''' Update record in table GoodsReceived
    ''' </summary>
    Friend Shared Sub Update(lngfldGoodsReceivedID As Long, _
                   dtfldGoodsReceivedDate As System.DateTime, _
             shtfldOperatorCode As Short, _
      strfldGoodsReceivedNote As String, _
               strfldGoodsReceivedSupplierName As String, _
                           strfldGoodsReceivedOrderNo As String, _
          blnfldGoodsReceivedProcessed As Nullable(Of Boolean))
        ' Overwrites all six data columns of the row whose fldGoodsReceivedID matches. It uses a
        ' connection it opens and closes itself, with no transaction, so the change commits on its
        ' own and cannot join a caller's transaction.
        Try
            ' The WHERE clause filters on the key alone and every data column is overwritten. A
            ' caller changing one field must still pass the current values of the others.
            Const strSqlCommand As String = _
                "UPDATE [GoodsReceived] " & _
                "SET " & _
                    "[fldGoodsReceivedDate] = @fldGoodsReceivedDate, " & _
                    "[fldOperatorCode] = @fldOperatorCode, " & _
                    "[fldGoodsReceivedNote] = @fldGoodsReceivedNote, " & _
                    "[fldGoodsReceivedSupplierName] = @fldGoodsReceivedSupplierName, " & _
                    "[fldGoodsReceivedOrderNo] = @fldGoodsReceivedOrderNo, " & _
                    "[fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed " & _
                "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"


            ' The Using block disposes the connection even when an exception skips the explicit
            ' Close below.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    With scCommand.Parameters
                        .Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                        .Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = dtfldGoodsReceivedDate
                        .Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                        .Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = strfldGoodsReceivedNote
                        If strfldGoodsReceivedSupplierName Is Nothing Then
                            .Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = strfldGoodsReceivedSupplierName
                        End If
                        If strfldGoodsReceivedOrderNo Is Nothing Then
                            .Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = strfldGoodsReceivedOrderNo
                        End If
                        If blnfldGoodsReceivedProcessed Is Nothing Then
                            .Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = DBNull.Value
                        Else
                            .Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedProcessed
                        End If
                    End With
                    ' The affected-row count is discarded, so an ID with no matching row changes
                    ' nothing and raises no error.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close runs explicitly before the Using ends; disposal would close the connection
                ' anyway.
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.Update: " & _
                                                  "Error updating record in table ""GoodsReceived"": " & exp.Message, _
                                                  exp)
        End Try

    End Sub

    ''' <summary>
    ''' Update record in table GoodsReceived
    ''' </summary>
    Friend Shared Sub Update(drRow As clsDbGoodsReceived.clsDrGoodsReceived)
        ' Row counterpart of the overload above: the key and all six columns come from drRow, and
        ' a DBNull in the row is written as NULL.
        Try
            Const strSqlCommand As String = _
                "UPDATE [GoodsReceived] " & _
                "SET " & _
                    "[fldGoodsReceivedDate] = @fldGoodsReceivedDate, " & _
                    "[fldOperatorCode] = @fldOperatorCode, " & _
                    "[fldGoodsReceivedNote] = @fldGoodsReceivedNote, " & _
                    "[fldGoodsReceivedSupplierName] = @fldGoodsReceivedSupplierName, " & _
                    "[fldGoodsReceivedOrderNo] = @fldGoodsReceivedOrderNo, " & _
                    "[fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed " & _
                "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"


            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    With scCommand.Parameters
                        .Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldGoodsReceivedID)
                        .Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldGoodsReceivedDate)
                        .Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldOperatorCode)
                        .Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldGoodsReceivedNote)
                        .Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldGoodsReceivedSupplierName)
                        .Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldGoodsReceivedOrderNo)
                        .Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldGoodsReceivedProcessed)
                    End With
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.Update: " & _
                                                  "Error updating record in table ""GoodsReceived"": " & exp.Message, _
                                                  exp)
        End Try

    End Sub

    ''' <summary>
    ''' Update record in table GoodsReceived, but only the columns that have new values
    ''' </summary>
    Friend Shared Sub Update(lngfldGoodsReceivedID As Long, ByVal ParamArray aspParams As SqlParameter())
        ' Builds the SET clause from the parameters themselves, so only the columns the caller
        ' passes are changed. Each parameter's name, minus its leading '@', must be the column
        ' name.
        Dim strSqlCommand As String
        Dim lstrUpdateSql As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' would leave the placeholder unmatched. The
                ' ApplicationException thrown here is caught by the general handler below and
                ' arrives wrapped inside a second ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: parameters @fldGoodsReceivedProcessed and @fldGoodsReceivedNote give
                ' the entries [fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed and
                ' [fldGoodsReceivedNote] = @fldGoodsReceivedNote. TrimStart strips every leading
                ' '@', not just one.
                lstrUpdateSql.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With those two entries the command reads UPDATE [GoodsReceived] SET
            ' [fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed, [fldGoodsReceivedNote] =
            ' @fldGoodsReceivedNote WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID. An empty
            ' array leaves nothing after SET, which the server rejects, and the caller sees the
            ' wrapped exception.
            strSqlCommand = "UPDATE [GoodsReceived] SET " & String.Join(", ", lstrUpdateSql.ToArray()) & " WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key parameter is added here, so callers pass only the columns to change.
                    scCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                    ' AddRange attaches the caller's SqlParameter objects themselves. A
                    ' SqlParameter can belong to only one parameter collection at a time, so each
                    ' call needs parameters not already added to another command.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.Update: " & _
                                                  "Error updating record in table ""GoodsReceived"": " & exp.Message, _
                                                  exp)
        End Try
    End Sub

    ''' <summary>
    ''' Update record in table GoodsReceived
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, _
                    lngfldGoodsReceivedID As Long, _
                   dtfldGoodsReceivedDate As System.DateTime, _
             shtfldOperatorCode As Short, _
      strfldGoodsReceivedNote As String, _
               strfldGoodsReceivedSupplierName As String, _
                           strfldGoodsReceivedOrderNo As String, _
          blnfldGoodsReceivedProcessed As Nullable(Of Boolean))
        ' Performs the same full-row update as the self-connecting overload, but on the caller's
        ' connection, which stays open afterwards. No transaction is assigned, so SqlClient
        ' refuses to run the command if that connection has a pending local transaction.
        Try
            Const strSqlCommand As String = _
                "UPDATE [GoodsReceived] " & _
                "SET " & _
                    "[fldGoodsReceivedDate] = @fldGoodsReceivedDate, " & _
                    "[fldOperatorCode] = @fldOperatorCode, " & _
                    "[fldGoodsReceivedNote] = @fldGoodsReceivedNote, " & _
                    "[fldGoodsReceivedSupplierName] = @fldGoodsReceivedSupplierName, " & _
                    "[fldGoodsReceivedOrderNo] = @fldGoodsReceivedOrderNo, " & _
                    "[fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed " & _
                "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            ' Only scConnection is given to the command, and this method never opens it, so it
            ' must already be open.
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                With scCommand.Parameters
                    .Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                    .Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = dtfldGoodsReceivedDate
                    .Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    .Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = strfldGoodsReceivedNote
                    If strfldGoodsReceivedSupplierName Is Nothing Then
                        .Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = strfldGoodsReceivedSupplierName
                    End If
                    If strfldGoodsReceivedOrderNo Is Nothing Then
                        .Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        .Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = strfldGoodsReceivedOrderNo
                    End If
                    If blnfldGoodsReceivedProcessed Is Nothing Then
                        .Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        .Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedProcessed
                    End If
                End With
                ' Zero matching rows is not reported here either.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.Update: " & _
                                                  "Error updating record in table ""GoodsReceived"": " & exp.Message, _
                                                  exp)
        End Try

    End Sub

    ''' <summary>
    ''' Update record in table GoodsReceived
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDbGoodsReceived.clsDrGoodsReceived)
        ' Row-based variant on the caller's open connection. It has the same no-transaction
        ' condition as the overload above, and all six columns plus the key come from drRow.
        Try
            Const strSqlCommand As String = _
                "UPDATE [GoodsReceived] " & _
                "SET " & _
                    "[fldGoodsReceivedDate] = @fldGoodsReceivedDate, " & _
                    "[fldOperatorCode] = @fldOperatorCode, " & _
                    "[fldGoodsReceivedNote] = @fldGoodsReceivedNote, " & _
                    "[fldGoodsReceivedSupplierName] = @fldGoodsReceivedSupplierName, " & _
                    "[fldGoodsReceivedOrderNo] = @fldGoodsReceivedOrderNo, " & _
                    "[fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed " & _
                "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                With scCommand.Parameters
                    .Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedID)
                    .Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedDate)
                    .Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(clsDbGoodsReceived.FieldNamefldOperatorCode)
                    .Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedNote)
                    .Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedSupplierName)
                    .Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedOrderNo)
                    .Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = drRow(clsDbGoodsReceived.FieldNamefldGoodsReceivedProcessed)
                End With
                ' The connection is left open for the caller, and the affected-row count is
                ' ignored.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.Update: " & _
                                                  "Error updating record in table ""GoodsReceived"": " & exp.Message, _
                                                  exp)
        End Try

    End Sub

    ''' <summary>
    ''' Update record in table GoodsReceived, but only the columns that have new values
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, _
                                lngfldGoodsReceivedID As Long, _
                                ByVal ParamArray aspParams As SqlParameter())
        ' Partial-column update on the caller's open connection. It builds SET exactly as the
        ' self-connecting ParamArray overload does and leaves the connection open.
        Dim strSqlCommand As String
        Dim lstrUpdateSql As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' A missing '@' throws here and is wrapped again by the general handler.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrUpdateSql.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Same SQL shape as the self-connecting version, so an empty aspParams also produces a
            ' statement the server rejects.
            strSqlCommand = "UPDATE [GoodsReceived] SET " & String.Join(", ", lstrUpdateSql.ToArray()) & " WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                ' The caller's parameters are attached directly, so they must not already belong
                ' to another command's collection.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.Update: " & _
                                                  "Error updating record in table ""GoodsReceived"": " & exp.Message, _
                                                  exp)
        End Try
    End Sub

End Class
