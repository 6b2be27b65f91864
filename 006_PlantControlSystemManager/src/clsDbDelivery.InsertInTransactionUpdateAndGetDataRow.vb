' Writes rows of the SQL Server table Delivery through parameterized commands and reads one row
' back, using SqlClient. The two insert methods and the transaction-aware updates run on a
' connection the caller has already opened, optionally inside the caller's transaction, while the
' simplest update overloads open and close their own connection from
' Connection.PcsConnectionString. The row-based overloads read values from a clsDrDelivery through
' the FieldName constants, the scalar overloads map a Nothing string to DBNull, and the ParamArray
' overloads build their SET clause from the names of the parameters they are given. Every method
' rethrows ThreadAbortException unchanged and wraps any other failure in an ApplicationException
' that keeps the original as its inner exception.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbDelivery

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''   Inserts a record into the "Delivery" table. This function is for tables with
    '''   as-you-go (automatic) keys.</summary>
    ''' <param name="scConnection">
    '''   Database connection, must be open.</param>
    ''' <param name="stTransaction">
    '''   SQL Transaction object or Nothing if not applicable.</param>
    ''' <param name="drRow">
    '''   Data row containing data for insert</param>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrDelivery)
        Try
            ' The column list leaves out fldDeliveryID, so the database generates the key; only
            ' the five data columns are taken from the row.
            Const cstrSql As String = "INSERT INTO [Delivery] ([fldDeliveryTruckRegNo], [fldOperatorCode], " _
             & "[fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate]) VALUES (@fldDeliveryTruckRegNo, " _
             & "@fldOperatorCode, @fldCustomerID, @fldDeliveryNote, @fldDeliveryDespatchDate)"

            ' The command uses the caller's connection and transaction. Passing Nothing for the
            ' transaction runs the insert outside any transaction. If the connection already has a
            ' local transaction, ADO.NET rejects a command that is not enlisted in it.
            Using ccmCommand = New SqlCommand(cstrSql, scConnection, stTransaction)
                ' The timeout is in seconds. Every command in this class uses the same 30-second
                ' limit.
                ccmCommand.CommandTimeout = 30
                ' Row values are passed through without conversion, so a DBNull in the row is sent
                ' as SQL NULL. The row's column values must fit the declared VarChar, SmallInt,
                ' BigInt and DateTime types, or the command fails when it runs.
                ccmCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryTruckRegNo)
                ccmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                ccmCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
                ccmCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryNote)
                ccmCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDespatchDate)
                ' The affected-row count that ExecuteNonQuery returns is not checked.
                ccmCommand.ExecuteNonQuery()
            End Using
            ' The identity query must run on the same connection and transaction as the insert,
            ' because @@Identity returns the last identity value generated in that session in any
            ' scope.
            Using cidCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cidCommand.CommandTimeout = 30
                ' The new key is written back into the caller's row, so after a successful call
                ' the row carries the database-generated fldDeliveryID. How the scalar result is
                ' converted depends on the type of the row's column.
                drRow(FieldNamefldDeliveryID) = cidCommand.ExecuteScalar()
            End Using
        Catch myException As ThreadAbortException
            ' This catch comes before the general one, so a thread abort propagates as it is and
            ' is not wrapped in an ApplicationException.
            Throw
        Catch exception As Exception
            ' Any other failure, including a constraint violation or a timeout, is rethrown as an
            ' ApplicationException. Its message adds a location prefix and the original exception
            ' is kept as InnerException.
            Throw New System.ApplicationException("clsDbDelivery.InsertAutoKeys: Error inserting record to table ""Delivery"": " & exception.Message, exception)
        End Try
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''   Inserts a record into the "Delivery" table. This function is for tables with
    '''   manually assigned keys.</summary>
    ''' <param name="scConnection">
    '''   Database connection, must be open.</param>
    ''' <param name="stTransaction">
    '''   SQL Transaction object or Nothing if not applicable.</param>
    ''' <param name="drRow">
    '''   Data row containing data for insert</param>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrDelivery)
        Try
            ' Unlike InsertAutoKeys, this statement includes fldDeliveryID, so the caller must set
            ' the key in the row beforehand. A duplicate key makes the insert fail, and the error
            ' surfaces through the ApplicationException below.
            Const cstrSql As String = "INSERT INTO [Delivery] ([fldDeliveryID], [fldDeliveryTruckRegNo], " _
             & "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate]) VALUES (@fldDeliveryID, " _
             & "@fldDeliveryTruckRegNo, @fldOperatorCode, @fldCustomerID, @fldDeliveryNote, @fldDeliveryDespatchDate)"

            Using ccmCommand = New SqlCommand(cstrSql, scConnection, stTransaction)
                ccmCommand.CommandTimeout = 30
                ' The key is taken from the row like the other columns. Nothing is read back
                ' afterwards, because the caller already knows the key.
                ccmCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = drRow(FieldNamefldDeliveryID)
                ccmCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryTruckRegNo)
                ccmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                ccmCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
                ccmCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryNote)
                ccmCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDespatchDate)
                ccmCommand.ExecuteNonQuery()
            End Using
        Catch myException As ThreadAbortException
            Throw
        Catch exception As Exception
            ' The wrapped message carries a location prefix and the underlying error text. The
            ' original exception stays available as InnerException.
            Throw New System.ApplicationException("clsDbDelivery.Insert: Error inserting record to table ""Delivery"": " & exception.Message, exception)
        End Try
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''   Updates the database record corresponding to the given data row. 
    '''   This method assume and requires that the table has a single field 
    '''   primary key.</summary>
    ''' <param name="lngfldDeliveryID">
    '''   Unique table identifier.</param>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub Update(lngfldDeliveryID As Long, strfldDeliveryTruckRegNo As String, shtfldOperatorCode As Short, lngfldCustomerID As Long, strfldDeliveryNote As String, dtfldDeliveryDespatchDate As Date)
        ' This overload manages its own connection and takes each column as a separate argument
        ' instead of a data row.
        Try
            Const cstrSql As String = "UPDATE [Delivery] SET [fldDeliveryTruckRegNo] = @fldDeliveryTruckRegNo, " _
             & "[fldOperatorCode] = @fldOperatorCode, [fldCustomerID] = @fldCustomerID, " _
             & "[fldDeliveryNote] = @fldDeliveryNote, [fldDeliveryDespatchDate] = " _
             & "@fldDeliveryDespatchDate WHERE [fldDeliveryID] = @fldDeliveryID"

            ' The connection is opened here from the shared connection string, so the update
            ' commits on its own and cannot take part in a caller's transaction.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using ccmCommand As New SqlCommand(cstrSql, scConnection)
                    ccmCommand.CommandTimeout = 30
                    ccmCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
                    ' Only a Nothing string becomes SQL NULL; an empty string is stored as an
                    ' empty string.
                    If strfldDeliveryTruckRegNo Is Nothing Then
                        ccmCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        ccmCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = CType(strfldDeliveryTruckRegNo, String)
                    End If
                    ' Short, Long and Date are value types and cannot be Nothing, so there is no
                    ' NULL path for these columns. They are always overwritten.
                    ccmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    ccmCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
                    If strfldDeliveryNote Is Nothing Then
                        ccmCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        ccmCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = CType(strfldDeliveryNote, String)
                    End If
                    ' The SQL DateTime type only holds dates from the year 1753 onward, so passing
                    ' an unset Date (year 1) makes the command fail.
                    ccmCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = dtfldDeliveryDespatchDate
                    ' If no row has the given fldDeliveryID, zero rows are affected and no error
                    ' is raised.
                    ccmCommand.ExecuteNonQuery()
                End Using
                ' The explicit Close comes before the Using block disposes the connection, which
                ' would also close it.
                scConnection.Close()
            End Using
        Catch myException As ThreadAbortException
            Throw
        Catch exception As Exception
            Throw New System.ApplicationException("clsDbDelivery.Update: Error updating record in table ""Delivery"": " & exception.Message, exception)
        End Try
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''   Updates the database record corresponding to the given data table.
    '''   This method assume and requires that the table has a single field 
    '''   primary key.</summary>
    ''' <param name="drRow">
    '''   Data row to update.</param>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub Update(drRow As clsDrDelivery)
        ' This overload does the same work as the scalar overload above but reads every value,
        ' including the key in the WHERE clause, from the row. No Nothing check is needed because
        ' a DBNull in the row is already sent as NULL.
        Try
            Const cstrSql As String = "UPDATE [Delivery] SET [fldDeliveryTruckRegNo] = @fldDeliveryTruckRegNo, " _
             & "[fldOperatorCode] = @fldOperatorCode, [fldCustomerID] = @fldCustomerID, " _
             & "[fldDeliveryNote] = @fldDeliveryNote, [fldDeliveryDespatchDate] = " _
             & "@fldDeliveryDespatchDate WHERE [fldDeliveryID] = @fldDeliveryID"

            ' The connection is opened and closed per call, with no transaction.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using ccmCommand As New SqlCommand(cstrSql, scConnection)
                    ccmCommand.CommandTimeout = 30
                    ccmCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = drRow(FieldNamefldDeliveryID)
                    ccmCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryTruckRegNo)
                    ccmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    ccmCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
                    ccmCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryNote)
                    ccmCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDespatchDate)
                    ccmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch myException As ThreadAbortException
            Throw
        Catch exception As Exception
            Throw New System.ApplicationException("clsDbDelivery.Update: Error updating record in table ""Delivery"": " & exception.Message, exception)
        End Try
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''   Updates specifiec field in the database record.
    '''   This method assume and requires that the table has a single field 
    '''   primary key.</summary>
    ''' <param name="lngfldDeliveryID">
    '''   Unique table identifier.</param>
    ''' <param name="aspParams">
    '''   Fields to update.</param>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub Update(lngfldDeliveryID As Long, ParamArray aspParams() As SqlParameter)
        ' Only the columns passed in aspParams are updated; all other columns keep their current
        ' values.
        Try
            ' This collects one "[column] = @column" assignment per parameter, in the order the
            ' parameters were passed.
            Dim lstrFields As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' The column name is derived by stripping the leading '@', so each parameter name
                ' must begin with one. A name without it aborts the update before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, a parameter named "@fldDeliveryNote" yields "[fldDeliveryNote] =
                ' @fldDeliveryNote". TrimStart removes every leading '@', so the bracketed part
                ' never starts with one.
                lstrFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' With the parameters @fldOperatorCode and @fldDeliveryNote, the statement becomes
            ' "UPDATE [Delivery] SET [fldOperatorCode] = @fldOperatorCode, [fldDeliveryNote] =
            ' @fldDeliveryNote WHERE [fldDeliveryID] = @fldDeliveryID". With no parameters, the
            ' SET clause is empty, SQL Server rejects the statement, and the error arrives as an
            ' ApplicationException.
            Dim strSql As String = "UPDATE [Delivery] SET " & String.Join(", ", lstrFields.ToArray()) & " WHERE [fldDeliveryID] = @fldDeliveryID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using ccmCommand As New SqlCommand(strSql, scConnection)
                    ccmCommand.CommandTimeout = 30
                    ' The key parameter is added separately because it belongs to the WHERE clause
                    ' and not to the SET list built above.
                    ccmCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
                    ' The caller's SqlParameter objects are added as they are, so their types,
                    ' sizes and values, including DBNull, decide what is written.
                    ccmCommand.Parameters.AddRange(aspParams)
                    ccmCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch myException As ThreadAbortException
            Throw
        Catch exception As Exception
            Throw New System.ApplicationException("clsDbDelivery.Update: Error updating record in table ""Delivery"": " & exception.Message, exception)
        End Try
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''   Updates the database record corresponding to the given data row. 
    '''   This method assume and requires that the table has a single field 
    '''   primary key.</summary>
    ''' <param name="scConnection">
    '''   Database connection, must be open.</param>
    ''' <param name="lngfldDeliveryID">
    '''   Unique table identifier.</param>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub Update(scConnection As SqlConnection, lngfldDeliveryID As Long, strfldDeliveryTruckRegNo As String, shtfldOperatorCode As Short, lngfldCustomerID As Long, strfldDeliveryNote As String, dtfldDeliveryDespatchDate As Date)
        ' This overload is the same as the scalar own-connection overload, except that the caller
        ' supplies an open connection and keeps ownership of it. Nothing here opens or closes that
        ' connection.
        Try
            Const cstrSql As String = "UPDATE [Delivery] SET [fldDeliveryTruckRegNo] = @fldDeliveryTruckRegNo, " _
             & "[fldOperatorCode] = @fldOperatorCode, [fldCustomerID] = @fldCustomerID, " _
             & "[fldDeliveryNote] = @fldDeliveryNote, [fldDeliveryDespatchDate] = " _
             & "@fldDeliveryDespatchDate WHERE [fldDeliveryID] = @fldDeliveryID"

            ' No transaction is passed, so this overload cannot be used on a connection that has
            ' an active local transaction; the command would fail and the error would be wrapped
            ' below.
            Using ccmCommand As New SqlCommand(cstrSql, scConnection)
                ccmCommand.CommandTimeout = 30
                ccmCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
                ' As in the other scalar overloads, a Nothing string is mapped to DBNull and an
                ' empty string is kept as it is.
                If strfldDeliveryTruckRegNo Is Nothing Then
                    ccmCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    ccmCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = CType(strfldDeliveryTruckRegNo, String)
                End If
                ccmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                ccmCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
                If strfldDeliveryNote Is Nothing Then
                    ccmCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    ccmCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = CType(strfldDeliveryNote, String)
                End If
                ccmCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = dtfldDeliveryDespatchDate
                ccmCommand.ExecuteNonQuery()
            End Using
        Catch myException As ThreadAbortException
            Throw
        Catch exception As Exception
            Throw New System.ApplicationException("clsDbDelivery.Update: Error updating record in table ""Delivery"": " & exception.Message, exception)
        End Try
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''   Updates the database record corresponding to the given data table.
    '''   This method assume and requires that the table has a single field 
    '''   primary key.</summary>
    ''' <param name="scConnection">
    '''   Database connection, must be open.</param>
    ''' <param name="drRow">
    '''   Data row to update.</param>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDrDelivery)
        ' This overload runs the row-based update on the caller's open connection and leaves the
        ' connection open afterwards.
        Try
            Const cstrSql As String = "UPDATE [Delivery] SET [fldDeliveryTruckRegNo] = @fldDeliveryTruckRegNo, " _
             & "[fldOperatorCode] = @fldOperatorCode, [fldCustomerID] = @fldCustomerID, " _
             & "[fldDeliveryNote] = @fldDeliveryNote, [fldDeliveryDespatchDate] = " _
             & "@fldDeliveryDespatchDate WHERE [fldDeliveryID] = @fldDeliveryID"

            ' There is no transaction argument, so this overload is only valid when the connection
            ' has no pending local transaction.
            Using ccmCommand As New SqlCommand(cstrSql, scConnection)
                ccmCommand.CommandTimeout = 30
                ccmCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = drRow(FieldNamefldDeliveryID)
                ccmCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryTruckRegNo)
                ccmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                ccmCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
                ccmCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryNote)
                ccmCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDespatchDate)
                ccmCommand.ExecuteNonQuery()
            End Using
        Catch myException As ThreadAbortException
            Throw
        Catch exception As Exception
            Throw New System.ApplicationException("clsDbDelivery.Update: Error updating record in table ""Delivery"": " & exception.Message, exception)
        End Try
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''   Updates specifiec field in the database record.
    '''   This method assume and requires that the table has a single field 
    '''   primary key.</summary>
    ''' <param name="scConnection">
    '''   Database connection, must be open.</param>
    ''' <param name="lngfldDeliveryID">
    '''   Unique table identifier.</param>
    ''' <param name="aspParams">
    '''   Fields to update.</param>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub Update(scConnection As SqlConnection, lngfldDeliveryID As Long, ParamArray aspParams() As SqlParameter)
        ' This overload builds the SET clause from the parameters in the same way as the
        ' own-connection ParamArray overload, but runs on the caller's open connection.
        Try
            Dim lstrFields As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' A missing '@' throws inside the Try block, so it also reaches the caller wrapped
                ' in an outer ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' The WHERE clause always matches on fldDeliveryID, whatever columns appear in the SET
            ' list.
            Dim strSql As String = "UPDATE [Delivery] SET " & String.Join(", ", lstrFields.ToArray()) & " WHERE [fldDeliveryID] = @fldDeliveryID"
            Using ccmCommand As New SqlCommand(strSql, scConnection)
                ccmCommand.CommandTimeout = 30
                ccmCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
                ccmCommand.Parameters.AddRange(aspParams)
                ccmCommand.ExecuteNonQuery()
            End Using
        Catch myException As ThreadAbortException
            Throw
        Catch exception As Exception
            Throw New System.ApplicationException("clsDbDelivery.Update: Error updating record in table ""Delivery"": " & exception.Message, exception)
        End Try
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''   Updates the database record corresponding to the given data row. 
    '''   This method assume and requires that the table has a single field 
    '''   primary key.</summary>
    ''' <param name="scConnection">
    '''   Database connection, must be open.</param>
    ''' <param name="stTransaction">
    '''   SQL Transaction object or Nothing if not applicable.</param> 
    ''' <param name="lngfldDeliveryID">
    '''   Unique table identifier.</param>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldDeliveryID As Long, strfldDeliveryTruckRegNo As String, shtfldOperatorCode As Short, lngfldCustomerID As Long, strfldDeliveryNote As String, dtfldDeliveryDespatchDate As Date)
        ' This is the scalar update enlisted in the caller's transaction. The change becomes
        ' permanent only when the caller commits it, and a rollback undoes it.
        Try
            Const cstrSql As String = "UPDATE [Delivery] SET [fldDeliveryTruckRegNo] = @fldDeliveryTruckRegNo, " _
             & "[fldOperatorCode] = @fldOperatorCode, [fldCustomerID] = @fldCustomerID, " _
             & "[fldDeliveryNote] = @fldDeliveryNote, [fldDeliveryDespatchDate] = " _
             & "@fldDeliveryDespatchDate WHERE [fldDeliveryID] = @fldDeliveryID"

            ' The command is bound to both the connection and the transaction. They must belong
            ' together, and Nothing is accepted when the connection has no transaction.
            Using ccmCommand As New SqlCommand(cstrSql, scConnection, stTransaction)
                ccmCommand.CommandTimeout = 30
                ccmCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
                ' A Nothing registration number becomes SQL NULL; any other string, including an
                ' empty one, is written as it is.
                If strfldDeliveryTruckRegNo Is Nothing Then
                    ccmCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    ccmCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = CType(strfldDeliveryTruckRegNo, String)
                End If
                ccmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                ccmCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
                If strfldDeliveryNote Is Nothing Then
                    ccmCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    ccmCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = CType(strfldDeliveryNote, String)
                End If
                ccmCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = dtfldDeliveryDespatchDate
                ' An error here does not roll back the transaction; that decision is left to the
                ' caller after it catches the wrapped exception.
                ccmCommand.ExecuteNonQuery()
            End Using
        Catch myException As ThreadAbortException
            Throw
        Catch exception As Exception
            Throw New System.ApplicationException("clsDbDelivery.Update: Error updating record in table ""Delivery"": " & exception.Message, exception)
        End Try
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''   Updates the database record corresponding to the given data table.
    '''   This method assume and requires that the table has a single field 
    '''   primary key.</summary>
    ''' <param name="scConnection">
    '''   Database connection, must be open.</param>
    ''' <param name="stTransaction">
    '''   SQL Transaction object or Nothing if not applicable.</param>
    ''' <param name="drRow">
    '''   Data row to update.</param>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrDelivery)
        ' This is the row-based update enlisted in the caller's transaction; the row's
        ' fldDeliveryID selects which record is changed.
        Try
            Const cstrSql As String = "UPDATE [Delivery] SET [fldDeliveryTruckRegNo] = @fldDeliveryTruckRegNo, " _
             & "[fldOperatorCode] = @fldOperatorCode, [fldCustomerID] = @fldCustomerID, " _
             & "[fldDeliveryNote] = @fldDeliveryNote, [fldDeliveryDespatchDate] = " _
             & "@fldDeliveryDespatchDate WHERE [fldDeliveryID] = @fldDeliveryID"

            ' Commit or rollback remains the caller's responsibility.
            Using ccmCommand As New SqlCommand(cstrSql, scConnection, stTransaction)
                ccmCommand.CommandTimeout = 30
                ccmCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = drRow(FieldNamefldDeliveryID)
                ccmCommand.Parameters.Add("@fldDeliveryTruckRegNo", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryTruckRegNo)
                ccmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                ccmCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
                ccmCommand.Parameters.Add("@fldDeliveryNote", SqlDbType.VarChar).Value = drRow(FieldNamefldDeliveryNote)
                ccmCommand.Parameters.Add("@fldDeliveryDespatchDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDespatchDate)
                ccmCommand.ExecuteNonQuery()
            End Using
        Catch myException As ThreadAbortException
            Throw
        Catch exception As Exception
            Throw New System.ApplicationException("clsDbDelivery.Update: Error updating record in table ""Delivery"": " & exception.Message, exception)
        End Try
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''   Updates specifiec field in the database record.
    '''   This method assume and requires that the table has a single field 
    '''   primary key.</summary>
    ''' <param name="scConnection">
    '''   Database connection, must be open.</param>
    ''' <param name="stTransaction">
    '''   SQL Transaction object or Nothing if not applicable.</param>
    ''' <param name="lngfldDeliveryID">
    '''   Unique table identifier.</param>
    ''' <param name="aspParams">
    '''   Fields to update.</param>
    '''--------------------------------------------------------------------------------
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldDeliveryID As Long, ParamArray aspParams() As SqlParameter)
        ' This is the partial-column update enlisted in the caller's transaction. Column names are
        ' derived from the parameter names exactly as in the other ParamArray overloads.
        Try
            Dim lstrFields As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' The name check runs before any SQL is sent, so a bad name leaves the transaction
                ' untouched by this call.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' For example, a single parameter "@fldCustomerID" produces "UPDATE [Delivery] SET
            ' [fldCustomerID] = @fldCustomerID WHERE [fldDeliveryID] = @fldDeliveryID".
            Dim strSql As String = "UPDATE [Delivery] SET " & String.Join(", ", lstrFields.ToArray()) & " WHERE [fldDeliveryID] = @fldDeliveryID"
            Using ccmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ccmCommand.CommandTimeout = 30
                ccmCommand.Parameters.Add("@fldDeliveryID", SqlDbType.BigInt).Value = lngfldDeliveryID
                ' The key parameter is already in the collection, so the caller's parameters are
                ' appended after it.
                ccmCommand.Parameters.AddRange(aspParams)
                ccmCommand.ExecuteNonQuery()
            End Using
        Catch myException As ThreadAbortException
            Throw
        Catch exception As Exception
            Throw New System.ApplicationException("clsDbDelivery.Update: Error updating record in table ""Delivery"": " & exception.Message, exception)
        End Try
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''   Gets single data row object.</summary>
    '''--------------------------------------------------------------------------------
    Friend Shared Function GetDataRow() As clsDrDelivery
        ' This stays Nothing unless at least one row is read, so callers must handle a Nothing
        ' result when the table is empty.
        Dim drTable As clsDrDelivery = Nothing
        Try
            ' The query has no WHERE or ORDER BY, so it loads the whole table, and which row comes
            ' first is whatever order the server returns.
            Const strSql As String = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], " _
             & "[fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using ccmCommand As New SqlCommand(strSql, scConnection)
                    ccmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(ccmCommand)
                        ' Loading into a clsDtDelivery lets the first row be cast to the typed
                        ' clsDrDelivery below.
                        Using dtTable As New clsDtDelivery
                            ' Fill loads every row the query returns, even though only the first
                            ' is kept.
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' Only the first row is taken; any other rows are discarded when
                                ' the table goes out of scope.
                                drTable = CType(dtTable.Rows(0), clsDrDelivery)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch myException As ThreadAbortException
            Throw
        Catch exception As Exception
            ' Connection and query errors are wrapped the same way as in the update and insert
            ' methods.
            Throw New System.ApplicationException("clsDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & exception.Message, exception)
        End Try
        ' The return comes after the Try block, so it is reached only on success, with either the
        ' first row or Nothing for an empty table.
        Return drTable
    End Function

End Class
