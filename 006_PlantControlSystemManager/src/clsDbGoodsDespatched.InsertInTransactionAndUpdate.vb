' Writes rows of the GoodsDespatched table through parameterised INSERT and UPDATE commands.
' Insert and InsertManualKeys write the caller's ID value, while InsertAutoKeys leaves the ID to
' the server and reads the generated key back into the row. The Update overloads differ only in
' where the connection comes from: a new one built from modGlobals.Connection.PcsConnectionString,
' the caller's open connection, or the caller's connection together with its transaction. Values
' arrive as separate arguments, as a clsDrGoodsDespatched row read through its field-name
' constants, or as a list of SqlParameters. Every failure except a thread abort is rethrown as an
' ApplicationException that names the method.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsDespatched

#Region "Public Methods - Data Manipulation Methods"

    ''' <summary>
    ''' Inserts one row with an ID the caller supplies, on the caller's connection and inside the
    ''' caller's transaction. The connection must already be open, and committing or rolling back is
    ''' left to the caller, because nothing here does either.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal lngfldGoodsDespatchedID As Long _
        , ByVal dtfldGoodsDespatchedDate As DateTime _
        , ByVal strfldGoodsDespatchedOrderNo As String _
        , ByVal strfldGoodsDespatchedCustomerName As String _
        , ByVal strfldGoodsDespatchedNote As String _
        , ByVal shtfldOperatorCode As Int16 _
        , ByVal blnfldGoodsDespatchedProcessed As Nullable(Of Boolean) _
        )

        ' Any error from building or running the command is caught below and rethrown with the
        ' table name added, so callers only need to handle ApplicationException.
        Try
            Dim strSQL As String
            strSQL = "INSERT INTO [GoodsDespatched] (" _
                & "[fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
                & ") VALUES (" _
                & "@fldGoodsDespatchedID, @fldGoodsDespatchedDate, @fldGoodsDespatchedOrderNo, @fldGoodsDespatchedCustomerName, @fldGoodsDespatchedNote, @fldOperatorCode, @fldGoodsDespatchedProcessed" _
                & ")"

            ' Passing stTransaction enlists the command in the caller's transaction. If this
            ' insert fails, the caller can roll it back together with the other work done in that
            ' transaction.
            Using objCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Each command in this class waits up to 30 seconds before it times out.
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                objCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = dtfldGoodsDespatchedDate
                objCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = strfldGoodsDespatchedOrderNo
                objCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = strfldGoodsDespatchedCustomerName
                objCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = strfldGoodsDespatchedNote
                objCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                ' A parameter whose Value is Nothing counts as not supplied, so an empty Nullable
                ' is sent as DBNull.Value, which stores NULL in the column. For example, Nothing
                ' gives NULL, and True gives bit 1.
                If blnfldGoodsDespatchedProcessed Is Nothing Then
                    objCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    objCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedProcessed
                End If

                objCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Catching ThreadAbortException first lets it pass on unchanged, rather than being
            ' wrapped by the general handler below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is added to the
            ' text so the SQL Server error is still visible.
            Throw New ApplicationException("clsDbGoodsDespatched.Insert: Error inserting record to table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the row without an ID, so the server generates the key. The new value is then
    ''' written back into drRow's ID field, and the caller can use it afterwards, for example as a
    ''' foreign key for child rows in the same transaction.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrGoodsDespatched)
        Try
            Dim strSQL As String
            ' fldGoodsDespatchedID is left out of both the column list and the VALUES list. The
            ' server must therefore be able to generate it, for example as an identity column.
            strSQL = "INSERT INTO [GoodsDespatched] (" _
                & "[fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
                & ") VALUES (" _
                & "@fldGoodsDespatchedDate, @fldGoodsDespatchedOrderNo, @fldGoodsDespatchedCustomerName, @fldGoodsDespatchedNote, @fldOperatorCode, @fldGoodsDespatchedProcessed" _
                & ")"

            Using objCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                objCommand.CommandTimeout = 30
                ' Values are passed exactly as the row holds them, with no Nothing-to-DBNull
                ' mapping here. Whatever the row's indexer returns for a field is what reaches the
                ' parameter.
                objCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsDespatchedDate)
                objCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedOrderNo)
                objCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedCustomerName)
                objCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedNote)
                objCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                objCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedProcessed)

                objCommand.ExecuteNonQuery()
            End Using
            ' @@Identity returns the last identity value generated on this connection's session.
            ' This query therefore has to run on the same connection and transaction, straight
            ' after the INSERT above.
            Using objCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                objCommand.CommandTimeout = 30
                ' @@Identity comes back from SQL Server as a numeric value, which arrives as a
                ' Decimal. It is assigned to the row exactly as returned, so a key of 42 is stored
                ' in the row's ID field as the value 42.
                drRow(FieldNamefldGoodsDespatchedID) = objCommand.ExecuteScalar()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.InsertAutoKeys: Error inserting record to table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts the row with the ID already held in drRow, for tables or cases where the caller
    ''' assigns keys. It works like InsertAutoKeys, but nothing is read back afterwards.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrGoodsDespatched)
        Try
            Dim strSQL As String
            strSQL = "INSERT INTO [GoodsDespatched] (" _
                & "[fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
                & ") VALUES (" _
                & "@fldGoodsDespatchedID, @fldGoodsDespatchedDate, @fldGoodsDespatchedOrderNo, @fldGoodsDespatchedCustomerName, @fldGoodsDespatchedNote, @fldOperatorCode, @fldGoodsDespatchedProcessed" _
                & ")"

            Using objCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                objCommand.CommandTimeout = 30
                ' The ID is taken from the row, so the row must hold a key before this call. A
                ' value that is already in the table makes the INSERT fail, and that error arrives
                ' wrapped in the ApplicationException below.
                objCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsDespatchedID)
                objCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsDespatchedDate)
                objCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedOrderNo)
                objCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedCustomerName)
                objCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedNote)
                objCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                objCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedProcessed)

                objCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.Insert: Error inserting record to table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates every non-key column of the row with this ID, using a connection that is opened and
    ''' closed inside this call. Because of that, the update runs outside any transaction the caller
    ''' may have open.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldGoodsDespatchedID As Long _
        , ByVal dtfldGoodsDespatchedDate As DateTime _
        , ByVal strfldGoodsDespatchedOrderNo As String _
        , ByVal strfldGoodsDespatchedCustomerName As String _
        , ByVal strfldGoodsDespatchedNote As String _
        , ByVal shtfldOperatorCode As Int16 _
        , ByVal blnfldGoodsDespatchedProcessed As Nullable(Of Boolean) _
        )

        Try
            Dim strSQL As String
            strSQL = "UPDATE [GoodsDespatched] SET " _
                & "[fldGoodsDespatchedDate] = @fldGoodsDespatchedDate, [fldGoodsDespatchedOrderNo] = @fldGoodsDespatchedOrderNo, [fldGoodsDespatchedCustomerName] = @fldGoodsDespatchedCustomerName, [fldGoodsDespatchedNote] = @fldGoodsDespatchedNote, [fldOperatorCode] = @fldOperatorCode, [fldGoodsDespatchedProcessed] = @fldGoodsDespatchedProcessed" _
                & " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

            ' The connection string comes from the shared modGlobals settings. The Using block
            ' disposes the connection even when ExecuteNonQuery throws.
            Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                objConnection.Open()
                Using objCommand As New SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    objCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                    objCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = dtfldGoodsDespatchedDate
                    objCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = strfldGoodsDespatchedOrderNo
                    objCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = strfldGoodsDespatchedCustomerName
                    objCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = strfldGoodsDespatchedNote
                    objCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    If blnfldGoodsDespatchedProcessed Is Nothing Then
                        objCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        objCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedProcessed
                    End If

                    ' The affected-row count is discarded. If no row has this ID, the update
                    ' changes nothing and raises no error.
                    objCommand.ExecuteNonQuery()
                End Using
                ' This Close runs only on success. On an exception, the Using block's Dispose
                ' closes the connection instead.
                objConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.Update: Error updating record in table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the argument-based Update that opens its own connection, but reads the key and
    ''' every column from drRow. Row values are passed as they stand, so a DBNull in the row writes
    ''' NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrGoodsDespatched)
        Try
            Dim strSQL As String
            strSQL = "UPDATE [GoodsDespatched] SET " _
                & "[fldGoodsDespatchedDate] = @fldGoodsDespatchedDate, [fldGoodsDespatchedOrderNo] = @fldGoodsDespatchedOrderNo, [fldGoodsDespatchedCustomerName] = @fldGoodsDespatchedCustomerName, [fldGoodsDespatchedNote] = @fldGoodsDespatchedNote, [fldOperatorCode] = @fldOperatorCode, [fldGoodsDespatchedProcessed] = @fldGoodsDespatchedProcessed" _
                & " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

            Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                objConnection.Open()
                Using objCommand As New SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    objCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsDespatchedID)
                    objCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsDespatchedDate)
                    objCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedOrderNo)
                    objCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedCustomerName)
                    objCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedNote)
                    objCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    objCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedProcessed)

                    objCommand.ExecuteNonQuery()
                End Using
                objConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.Update: Error updating record in table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns named by the given parameters, on a connection this call opens and
    ''' closes itself. Each parameter's name without its '@' is used directly as the column name.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldGoodsDespatchedID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strParamList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' Names must start with '@'. The SET clause is built by stripping that prefix, and
                ' SQL Server parameter names need it.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Turns each parameter into one assignment. For example, a parameter named
                ' "@fldGoodsDespatchedNote" becomes "[fldGoodsDespatchedNote] =
                ' @fldGoodsDespatchedNote".
                strParamList.Add(String.Format("[{0}] = {1}", spParam.ParameterName.TrimStart({"@"c}), spParam.ParameterName))
            Next
            ' Two parameters, "@fldGoodsDespatchedNote" and "@fldOperatorCode", give "UPDATE
            ' [GoodsDespatched] SET [fldGoodsDespatchedNote] = @fldGoodsDespatchedNote,
            ' [fldOperatorCode] = @fldOperatorCode WHERE [fldGoodsDespatchedID] =
            ' @fldGoodsDespatchedID". With no parameters the SET list is empty, the server rejects
            ' the statement, and the error arrives as the wrapped ApplicationException.
            Dim strSQL As String = "UPDATE [GoodsDespatched] SET " & String.Join(", ", strParamList.ToArray) & " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

            Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                objConnection.Open()
                Using objCommand As New SqlCommand(strSQL, objConnection)
                    objCommand.CommandTimeout = 30
                    objCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                    ' The caller's SqlParameter objects are added to this command's collection. A
                    ' SqlParameter can belong to only one collection, so the same instances cannot
                    ' be passed to another command afterwards.
                    objCommand.Parameters.AddRange(aspParams)
                    objCommand.ExecuteNonQuery()
                End Using
                objConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.Update: Error updating record in table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates every non-key column on a connection the caller has already opened, with no
    ''' transaction attached to the command. The connection is left open for the caller to reuse or
    ''' close.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection _
      , ByVal lngfldGoodsDespatchedID As Long _
        , ByVal dtfldGoodsDespatchedDate As DateTime _
        , ByVal strfldGoodsDespatchedOrderNo As String _
        , ByVal strfldGoodsDespatchedCustomerName As String _
        , ByVal strfldGoodsDespatchedNote As String _
        , ByVal shtfldOperatorCode As Int16 _
        , ByVal blnfldGoodsDespatchedProcessed As Nullable(Of Boolean) _
          )

        Try
            Dim strSQL As String
            strSQL = "UPDATE [GoodsDespatched] SET " _
                & "[fldGoodsDespatchedDate] = @fldGoodsDespatchedDate, [fldGoodsDespatchedOrderNo] = @fldGoodsDespatchedOrderNo, [fldGoodsDespatchedCustomerName] = @fldGoodsDespatchedCustomerName, [fldGoodsDespatchedNote] = @fldGoodsDespatchedNote, [fldOperatorCode] = @fldOperatorCode, [fldGoodsDespatchedProcessed] = @fldGoodsDespatchedProcessed" _
                & " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

            ' ADO.NET refuses to run a command without a transaction on a connection that has an
            ' active local transaction. This overload therefore needs a connection with no pending
            ' transaction, and otherwise the overload that takes stTransaction must be used.
            Using objCommand As New SqlCommand(strSQL, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                objCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = dtfldGoodsDespatchedDate
                objCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = strfldGoodsDespatchedOrderNo
                objCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = strfldGoodsDespatchedCustomerName
                objCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = strfldGoodsDespatchedNote
                objCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                If blnfldGoodsDespatchedProcessed Is Nothing Then
                    objCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    objCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedProcessed
                End If

                objCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.Update: Error updating record in table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the preceding overload, but takes the key and all values from drRow. Row values
    ''' are passed exactly as the row holds them.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrGoodsDespatched)
        Try
            Dim strSQL As String
            strSQL = "UPDATE [GoodsDespatched] SET " _
                & "[fldGoodsDespatchedDate] = @fldGoodsDespatchedDate, [fldGoodsDespatchedOrderNo] = @fldGoodsDespatchedOrderNo, [fldGoodsDespatchedCustomerName] = @fldGoodsDespatchedCustomerName, [fldGoodsDespatchedNote] = @fldGoodsDespatchedNote, [fldOperatorCode] = @fldOperatorCode, [fldGoodsDespatchedProcessed] = @fldGoodsDespatchedProcessed" _
                & " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

            ' The caller's connection must be open and must not have an active local transaction,
            ' because no transaction is assigned to this command.
            Using objCommand As New SqlCommand(strSQL, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsDespatchedID)
                objCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsDespatchedDate)
                objCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedOrderNo)
                objCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedCustomerName)
                objCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedNote)
                objCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                objCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedProcessed)

                objCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.Update: Error updating record in table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds its SET list from the parameter names, in the same way as the overload that opens its
    ''' own connection, but runs on the caller's already open connection without a transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldGoodsDespatchedID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strParamList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strParamList.Add(String.Format("[{0}] = {1}", spParam.ParameterName.TrimStart({"@"c}), spParam.ParameterName))
            Next
            Dim strSQL As String = "UPDATE [GoodsDespatched] SET " & String.Join(", ", strParamList.ToArray) & " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

            Using objCommand As New SqlCommand(strSQL, scConnection)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                ' After this call, the passed SqlParameter instances belong to this command's
                ' collection and cannot be added to another command.
                objCommand.Parameters.AddRange(aspParams)
                objCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.Update: Error updating record in table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates every non-key column inside the caller's transaction. The change becomes permanent
    ''' only when the caller commits, and the caller's rollback undoes it together with any inserts
    ''' made earlier in the same transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal lngfldGoodsDespatchedID As Long _
        , ByVal dtfldGoodsDespatchedDate As DateTime _
        , ByVal strfldGoodsDespatchedOrderNo As String _
        , ByVal strfldGoodsDespatchedCustomerName As String _
        , ByVal strfldGoodsDespatchedNote As String _
        , ByVal shtfldOperatorCode As Int16 _
        , ByVal blnfldGoodsDespatchedProcessed As Nullable(Of Boolean) _
        )

        Try
            Dim strSQL As String
            strSQL = "UPDATE [GoodsDespatched] SET " _
                & "[fldGoodsDespatchedDate] = @fldGoodsDespatchedDate, [fldGoodsDespatchedOrderNo] = @fldGoodsDespatchedOrderNo, [fldGoodsDespatchedCustomerName] = @fldGoodsDespatchedCustomerName, [fldGoodsDespatchedNote] = @fldGoodsDespatchedNote, [fldOperatorCode] = @fldOperatorCode, [fldGoodsDespatchedProcessed] = @fldGoodsDespatchedProcessed" _
                & " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

            Using objCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                objCommand.CommandTimeout = 30
                objCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                objCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = dtfldGoodsDespatchedDate
                objCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = strfldGoodsDespatchedOrderNo
                objCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = strfldGoodsDespatchedCustomerName
                objCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = strfldGoodsDespatchedNote
                objCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                ' As in Insert, an empty Nullable is sent as DBNull.Value, so the column is set to
                ' NULL and the parameter still counts as supplied.
                If blnfldGoodsDespatchedProcessed Is Nothing Then
                    objCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    objCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedProcessed
                End If

                ' The affected-row count is ignored, so an ID that is not in the table leaves the
                ' transaction unchanged and raises no error.
                objCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.Update: Error updating record in table ""GoodsDespatched"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
