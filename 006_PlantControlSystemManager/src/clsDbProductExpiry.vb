' Writes rows of the ProductExpiry table through parameterized INSERT and UPDATE statements keyed
' on product code, fresh flag and package code. Each operation comes in three forms: one that
' opens and closes its own connection from Connection.PcsConnectionString, one that runs on a
' caller's already open connection, and one that also enlists the command in a caller's
' transaction. Values arrive either as scalar arguments or from a clsDrProductExpiry read through
' its Item accessor by the field-name constants at the top, so those constants must match the real
' column names. Every method rethrows ThreadAbortException unchanged and wraps any other failure
' in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductExpiry

    ''' <summary>
    ''' First of the three columns that every Update places in its WHERE clause. The name constant
    ''' is also the key used to read this value out of a clsDrProductExpiry, so renaming the column
    ''' means changing it here as well.
    ''' </summary>
    Public Const FieldNamefldProductCode As String = "fldProductCode"
    'Table field [ProductExpiry].[fldProductCode] IsPrimaryKey = True, IsForeignKey = False
    Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Bit column fed from a Boolean. Updates match on it together with the two codes, so an update
    ''' passing False never touches a row stored with True for the same product and package codes.
    ''' </summary>
    Public Const FieldNamefldProductFresh As String = "fldProductFresh"
    'Table field [ProductExpiry].[fldProductFresh] IsPrimaryKey = True, IsForeignKey = False
    Public Const FieldTypefldProductFresh As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' Third column of the WHERE clause used by every Update, and like the other two it is never
    ''' changed by them.
    ''' </summary>
    Public Const FieldNamefldPackageCode As String = "fldPackageCode"
    'Table field [ProductExpiry].[fldPackageCode] IsPrimaryKey = True, IsForeignKey = False
    Public Const FieldTypefldPackageCode As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' The only column outside the WHERE clause, and so the only one the fixed-SQL Update overloads
    ''' change. Its Integer arguments and Int parameters cannot carry NULL in the scalar overloads.
    ''' </summary>
    Public Const FieldNamefldProductBestBeforeOffset As String = "fldProductBestBeforeOffset"
    'Table field [ProductExpiry].[fldProductBestBeforeOffset] IsPrimaryKey = False, IsForeignKey = False
    Public Const FieldTypefldProductBestBeforeOffset As SqlDbType = SqlDbType.Int

#Region " Insert Method "

    ''' <summary>
    ''' Stand-alone insert: opens its own connection, so the row is committed on its own and cannot
    ''' take part in a caller's transaction.
    ''' </summary>
    Friend Shared Sub Insert( _
     ByVal strfldProductCode As String, _
     ByVal blnfldProductFresh As Boolean, _
     ByVal strfldPackageCode As String, _
     ByVal intfldProductBestBeforeOffset As Integer _
     )

        ' The Try covers opening the connection as well as running the command, so a failure to
        ' connect is also reported as an ApplicationException.
        Try

            ' All four columns are supplied by the caller; values travel only as parameters, so
            ' the SQL text stays constant whatever the input.
            Const strSQL As String = "INSERT INTO [ProductExpiry] ([fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset]) " & _
            "VALUES (@fldProductCode, @fldProductFresh, @fldPackageCode, @fldProductBestBeforeOffset)"

            ' Using disposes the connection on every exit, so an exception after Open still
            ' releases it.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    ' CommandTimeout is in seconds; a statement blocked longer than 30 seconds
                    ' fails and ends up wrapped by the catch below.
                    cmdToExecute.CommandTimeout = 30

                    ' These SqlDbType values repeat the FieldType constants as literals, so a
                    ' change of column type has to be made both here and in the constants.
                    cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = blnfldProductFresh
                    cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                    cmdToExecute.Parameters.Add("@fldProductBestBeforeOffset", SqlDbType.Int).Value = intfldProductBestBeforeOffset

                    ' The affected-row count is discarded. If the database rejects the row, for
                    ' example because the same key already exists, the resulting SqlException goes
                    ' to the catch below.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Only reached on success; on an exception the Using block closes the connection
                ' through Dispose instead.
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' A bare Throw keeps the original stack trace and type; a thread abort is re-raised at
            ' the end of any catch anyway, so wrapping it would only change its type.
            Throw
        Catch exp As Exception
            ' Example message: clsDbProductExpiry.Insert: Error inserting record to table
            ' "ProductExpiry": followed by the inner exception's text, which stays available
            ' through InnerException.
            Throw New System.ApplicationException("clsDbProductExpiry.Insert: Error inserting record to table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Same insert as above, but the four values come from the row object by column name. Each
    ''' value is passed as whatever object Item returns, with no conversion here; conversion to the
    ''' declared SqlDbType happens when the command runs.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
        ByVal drRow As clsDrProductExpiry _
        )

        Try

            Const strSQL As String = "INSERT INTO [ProductExpiry] ([fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset]) " & _
            "VALUES (@fldProductCode, @fldProductFresh, @fldPackageCode, @fldProductBestBeforeOffset)"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' The lookups depend on the FieldName constants matching the names the row
                    ' object accepts.
                    cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                    cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductFresh)
                    cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageCode)
                    cmdToExecute.Parameters.Add("@fldProductBestBeforeOffset", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductBestBeforeOffset)

                    cmdToExecute.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Insert: Error inserting record to table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open, because ExecuteNonQuery does
    ''' not open it. The method neither opens nor closes it, so the caller keeps ownership. If that
    ''' connection has a pending local transaction, SqlClient refuses a command without one, so use
    ''' the overload that takes the transaction.
    ''' </summary>
    Friend Shared Sub Insert( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal strfldProductCode As String, _
      ByVal blnfldProductFresh As Boolean, _
      ByVal strfldPackageCode As String, _
      ByVal intfldProductBestBeforeOffset As Integer _
      )

        Try

            Const strSQL As String = "INSERT INTO [ProductExpiry] ([fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset]) " & _
            "VALUES (@fldProductCode, @fldProductFresh, @fldPackageCode, @fldProductBestBeforeOffset)"

            ' Only the command is disposed here; the connection outlives this call.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = blnfldProductFresh
                cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                cmdToExecute.Parameters.Add("@fldProductBestBeforeOffset", SqlDbType.Int).Value = intfldProductBestBeforeOffset

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Insert: Error inserting record to table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert on the caller's open connection; same ownership rules as the scalar version
    ''' above it.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal drRow As clsDrProductExpiry _
        )

        Try

            Const strSQL As String = "INSERT INTO [ProductExpiry] ([fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset]) " & _
            "VALUES (@fldProductCode, @fldProductFresh, @fldPackageCode, @fldProductBestBeforeOffset)"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductFresh)
                cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageCode)
                cmdToExecute.Parameters.Add("@fldProductBestBeforeOffset", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductBestBeforeOffset)

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Insert: Error inserting record to table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Insert inside the caller's transaction. The transaction must belong to scConnection. A
    ''' failure here is wrapped and rethrown but not rolled back, so the caller decides whether to
    ''' commit or roll back.
    ''' </summary>
    Friend Shared Sub Insert( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal strfldProductCode As String, _
     ByVal blnfldProductFresh As Boolean, _
     ByVal strfldPackageCode As String, _
     ByVal intfldProductBestBeforeOffset As Integer _
     )

        Try

            Const strSQL As String = "INSERT INTO [ProductExpiry] ([fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset]) " & _
            "VALUES (@fldProductCode, @fldProductFresh, @fldPackageCode, @fldProductBestBeforeOffset)"

            ' The three-argument constructor sets Command.Transaction, which SqlClient requires
            ' while the connection has a pending transaction.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = blnfldProductFresh
                cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                cmdToExecute.Parameters.Add("@fldProductBestBeforeOffset", SqlDbType.Int).Value = intfldProductBestBeforeOffset

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Insert: Error inserting record to table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction; the key and offset all come from the row,
    ''' and commit or rollback stays with the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal drRow As clsDrProductExpiry _
     )

        Try

            Const strSQL As String = "INSERT INTO [ProductExpiry] ([fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset]) " & _
            "VALUES (@fldProductCode, @fldProductFresh, @fldPackageCode, @fldProductBestBeforeOffset)"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductFresh)
                cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageCode)
                cmdToExecute.Parameters.Add("@fldProductBestBeforeOffset", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductBestBeforeOffset)

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Insert: Error inserting record to table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

#End Region

#Region " Update Method "

    ''' <summary>
    ''' Sets the offset of the row identified by the three key arguments, using its own connection.
    ''' The affected-row count is ignored, so when no row matches, nothing changes and no error is
    ''' raised.
    ''' </summary>
    Friend Shared Sub Update( _
     ByVal strfldProductCode As String, _
     ByVal blnfldProductFresh As Boolean, _
     ByVal strfldPackageCode As String, _
     ByVal intfldProductBestBeforeOffset As Integer _
     )

        Try

            ' Example: ("A1", True, "P2", 14) changes only the row whose code is A1, fresh flag is
            ' true and package is P2, giving it offset 14; key columns are never rewritten.
            Const strSQL As String = "UPDATE [ProductExpiry] SET [fldProductBestBeforeOffset] = @fldProductBestBeforeOffset WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = blnfldProductFresh
                    cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                    cmdToExecute.Parameters.Add("@fldProductBestBeforeOffset", SqlDbType.Int).Value = intfldProductBestBeforeOffset

                    cmdToExecute.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Update: Error updating record in table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' The key is taken from the row object as well as the new offset, so the row's key fields must
    ''' still hold the stored record's key; altering them makes the update look for a different
    ''' record.
    ''' </summary>
    Friend Shared Sub Update( _
       ByVal drRow As clsDrProductExpiry _
       )

        Try

            Const strSQL As String = "UPDATE [ProductExpiry] SET [fldProductBestBeforeOffset] = @fldProductBestBeforeOffset WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' Values are read by column name and passed without conversion, as in the
                    ' row-based inserts.
                    cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                    cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductFresh)
                    cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageCode)
                    cmdToExecute.Parameters.Add("@fldProductBestBeforeOffset", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductBestBeforeOffset)

                    cmdToExecute.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Update: Error updating record in table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Updates any chosen columns of one keyed row: each caller-supplied parameter both names a
    ''' column and carries its value. The caller sets each parameter's type and value.
    ''' </summary>
    Friend Shared Sub Update( _
     ByVal strfldProductCode As String, _
     ByVal blnfldProductFresh As Boolean, _
     ByVal strfldPackageCode As String, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
     )

        Try

            ' Collects one "column = parameter" fragment per supplied parameter, in the order
            ' given.
            Dim alstrColumns As New List(Of String)

            For Each spCurrent As SqlClient.SqlParameter In aspParams
                ' This is thrown inside the Try, so the caller sees it wrapped, e.g.
                ' clsDbProductExpiry.Update: Error updating record in table "ProductExpiry":
                ' Parameter name missing leading '@'. Parameter: fldProductBestBeforeOffset.
                If Not spCurrent.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' The column name is the parameter name without its leading '@': a parameter named
                ' @fldProductBestBeforeOffset gives [fldProductBestBeforeOffset] =
                ' @fldProductBestBeforeOffset, so the name must match a column exactly.
                alstrColumns.Add("[" & spCurrent.ParameterName.TrimStart("@"c) & "] = " & spCurrent.ParameterName)
            Next

            ' With two parameters the fragments are joined as "[a] = @a, [b] = @b". With none, the
            ' SET clause is empty, the server rejects the statement, and the error arrives
            ' wrapped.
            Dim strSQL As String = "UPDATE [ProductExpiry] SET " & _
             String.Join(", ", alstrColumns.ToArray()) & _
             " WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' The key parameters are added first; the caller's parameters follow and
                    ' supply the values that the SET fragments refer to.
                    cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = blnfldProductFresh
                    cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                    ' AddRange attaches the caller's own SqlParameter objects to this command
                    ' rather than copies.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    cmdToExecute.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Update: Error updating record in table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Offset update on the caller's open connection, which is neither opened nor closed here; not
    ''' usable while that connection has a pending transaction.
    ''' </summary>
    Friend Shared Sub Update( _
       ByVal scConnection As SqlClient.SqlConnection, _
       ByVal strfldProductCode As String, _
       ByVal blnfldProductFresh As Boolean, _
       ByVal strfldPackageCode As String, _
       ByVal intfldProductBestBeforeOffset As Integer _
       )

        Try

            Const strSQL As String = "UPDATE [ProductExpiry] SET [fldProductBestBeforeOffset] = @fldProductBestBeforeOffset WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

            ' Same fixed statement as the stand-alone version; no matching row is again a silent
            ' no-op.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = blnfldProductFresh
                cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                cmdToExecute.Parameters.Add("@fldProductBestBeforeOffset", SqlDbType.Int).Value = intfldProductBestBeforeOffset

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Update: Error updating record in table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based offset update on the caller's connection; key and new offset both come from the
    ''' row object.
    ''' </summary>
    Friend Shared Sub Update( _
       ByVal scConnection As SqlClient.SqlConnection, _
       ByVal drRow As clsDrProductExpiry _
       )

        Try

            Const strSQL As String = "UPDATE [ProductExpiry] SET [fldProductBestBeforeOffset] = @fldProductBestBeforeOffset WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductFresh)
                cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageCode)
                cmdToExecute.Parameters.Add("@fldProductBestBeforeOffset", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductBestBeforeOffset)

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Update: Error updating record in table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Column-list update on the caller's open connection; the SET clause is built exactly as in
    ''' the stand-alone column-list version, with the same '@' check and the same failure on an
    ''' empty list.
    ''' </summary>
    Friend Shared Sub Update( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal strfldProductCode As String, _
         ByVal blnfldProductFresh As Boolean, _
         ByVal strfldPackageCode As String, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
         )

        Try

            Dim alstrColumns As New List(Of String)

            For Each spCurrent As SqlClient.SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Same name-to-column mapping: the text after the leading '@' becomes the
                ' bracketed column name.
                alstrColumns.Add("[" & spCurrent.ParameterName.TrimStart("@"c) & "] = " & spCurrent.ParameterName)
            Next

            Dim strSQL As String = "UPDATE [ProductExpiry] SET " & _
             String.Join(", ", alstrColumns.ToArray()) & _
             " WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

            ' Only the command is disposed; the caller's connection stays open afterwards.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = blnfldProductFresh
                cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                cmdToExecute.Parameters.AddRange(aspParams)

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Update: Error updating record in table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Offset update inside the caller's transaction; the change becomes permanent only when the
    ''' caller commits, and a wrapped failure does not roll back.
    ''' </summary>
    Friend Shared Sub Update( _
       ByVal scConnection As SqlClient.SqlConnection, _
       ByVal stTransaction As SqlClient.SqlTransaction, _
       ByVal strfldProductCode As String, _
       ByVal blnfldProductFresh As Boolean, _
       ByVal strfldPackageCode As String, _
       ByVal intfldProductBestBeforeOffset As Integer _
       )

        Try

            Const strSQL As String = "UPDATE [ProductExpiry] SET [fldProductBestBeforeOffset] = @fldProductBestBeforeOffset WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

            ' Passing the transaction here is what lets the command run on a connection with a
            ' pending transaction.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = blnfldProductFresh
                cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                cmdToExecute.Parameters.Add("@fldProductBestBeforeOffset", SqlDbType.Int).Value = intfldProductBestBeforeOffset

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Update: Error updating record in table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based offset update inside the caller's transaction; the key is read from the row, so
    ''' its key fields must match the stored record.
    ''' </summary>
    Friend Shared Sub Update( _
       ByVal scConnection As SqlClient.SqlConnection, _
       ByVal stTransaction As SqlClient.SqlTransaction, _
       ByVal drRow As clsDrProductExpiry _
       )

        Try

            Const strSQL As String = "UPDATE [ProductExpiry] SET [fldProductBestBeforeOffset] = @fldProductBestBeforeOffset WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductFresh)
                cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageCode)
                cmdToExecute.Parameters.Add("@fldProductBestBeforeOffset", SqlDbType.Int).Value = drRow.Item(FieldNamefldProductBestBeforeOffset)

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Update: Error updating record in table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Column-list update inside the caller's transaction, combining the dynamic SET clause with
    ''' enlistment, so several column changes can be committed or rolled back together with other
    ''' work.
    ''' </summary>
    Friend Shared Sub Update( _
         ByVal scConnection As SqlClient.SqlConnection, _
         ByVal stTransaction As SqlClient.SqlTransaction, _
         ByVal strfldProductCode As String, _
         ByVal blnfldProductFresh As Boolean, _
         ByVal strfldPackageCode As String, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter _
         )

        Try

            Dim alstrColumns As New List(Of String)

            For Each spCurrent As SqlClient.SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If

                ' Each fragment pairs a column with the parameter of the same name, as in the
                ' other column-list overloads.
                alstrColumns.Add("[" & spCurrent.ParameterName.TrimStart("@"c) & "] = " & spCurrent.ParameterName)
            Next

            Dim strSQL As String = "UPDATE [ProductExpiry] SET " & _
             String.Join(", ", alstrColumns.ToArray()) & _
             " WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

            ' The command joins the caller's transaction; commit or rollback after a failure
            ' remains the caller's decision.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdToExecute.Parameters.Add("@fldProductFresh", SqlDbType.Bit).Value = blnfldProductFresh
                cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                cmdToExecute.Parameters.AddRange(aspParams)

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductExpiry.Update: Error updating record in table ""ProductExpiry"": " & _
             exp.Message, exp)
        End Try

    End Sub

#End Region

End Class
