' Writes rows into the BatchProductTemplate table through ADO.NET SqlClient commands. Each insert
' comes in two forms: one opens and closes its own connection from
' modGlobals.Connection.PcsConnectionString, and the other runs on a connection the caller
' supplies and leaves it open. In each form, some variants let the database assign the identity
' key and read it back with SELECT @@Identity on the same connection, while others write a key
' chosen by the caller. Values come either from typed nullable arguments or from a
' clsDrBatchProductTemplate row indexed by the column-name constants. Any failure other than a
' thread abort is rethrown as an ApplicationException that names the method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchProductTemplate

	''' <summary>
	''' Column names and SQL types of the table, kept in pairs. The name constants are the keys used
	''' to read and write clsDrBatchProductTemplate values in InsertAutoKeys and InsertManualKeys.
	''' The SQL text below spells the same names out literally, so a column rename means changing
	''' both the constant and every query string.
	''' </summary>
	Public Const FieldNamefldBatchProductTemplateID As String = "fldBatchProductTemplateID"
	Public Const FieldTypefldBatchProductTemplateID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldBatchProductTemplateName As String = "fldBatchProductTemplateName"
	Public Const FieldTypefldBatchProductTemplateName As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldBatchProductTemplateActive As String = "fldBatchProductTemplateActive"
	Public Const FieldTypefldBatchProductTemplateActive As SqlDbType = SqlDbType.Bit
	Public Const FieldNamefldBatchProductTemplateProductCode As String = "fldBatchProductTemplateProductCode"
	Public Const FieldTypefldBatchProductTemplateProductCode As SqlDbType = SqlDbType.VarChar
	''' <summary>
	''' These three column names carry no fld prefix, unlike the four above. The constants have to
	''' match exactly the names the row and the SQL use, because they are passed as they stand to
	''' the row indexer.
	''' </summary>
	Public Const FieldNameBatchProductTemplateButtonOrder As String = "BatchProductTemplateButtonOrder"
	Public Const FieldTypeBatchProductTemplateButtonOrder As SqlDbType = SqlDbType.Int
	''' <summary>
	''' Total and PerKilo are Decimal columns, which the insert methods bind as SqlDbType.Decimal
	''' and may set to NULL.
	''' </summary>
	Public Const FieldNameBatchProductTemplateTotal As String = "BatchProductTemplateTotal"
	Public Const FieldTypeBatchProductTemplateTotal As SqlDbType = SqlDbType.Decimal
	Public Const FieldNameBatchProductTemplatePerKilo As String = "BatchProductTemplatePerKilo"
	Public Const FieldTypeBatchProductTemplatePerKilo As SqlDbType = SqlDbType.Decimal

    Friend Shared Function Insert(ByVal strfldBatchProductTemplateName As String, ByVal blnfldBatchProductTemplateActive As Boolean, ByVal strfldBatchProductTemplateProductCode As String, ByVal intBatchProductTemplateButtonOrder As Nullable(Of Integer), ByVal decBatchProductTemplateTotal As Nullable(Of Decimal), ByVal decBatchProductTemplatePerKilo As Nullable(Of Decimal)) As Long
        Dim lngIdentity As Long
        Try
            'Create an INSERT SQL query:
            'Syntax:
            '	INSERT INTO [TableName] ([FieldName1], [FieldName2], ...) VALUES (@FieldName1, @FieldName2, ...)
            Dim strSQLQuery As String = "INSERT INTO [BatchProductTemplate] ([fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]) VALUES (@fldBatchProductTemplateName, @fldBatchProductTemplateActive, @fldBatchProductTemplateProductCode, @BatchProductTemplateButtonOrder, @BatchProductTemplateTotal, @BatchProductTemplatePerKilo)"

            'Create a connection to the database:
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                'Open the connection:
                scConnection.Open()

                'Create a command for insert:
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    ' Each command waits at most 30 seconds. A timeout surfaces as an exception
                    ' and is wrapped by the catch below.
                    scCommand.CommandTimeout = 30

                    'Add parameters for the inserting query:
                    scCommand.Parameters.Add("@fldBatchProductTemplateName", SqlDbType.VarChar).Value = strfldBatchProductTemplateName
                    scCommand.Parameters.Add("@fldBatchProductTemplateActive", SqlDbType.Bit).Value = blnfldBatchProductTemplateActive
                    scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", SqlDbType.VarChar).Value = strfldBatchProductTemplateProductCode
                    ' A Nothing nullable must become DBNull.Value. A parameter whose Value is a
                    ' null reference is treated as not supplied and makes the command fail,
                    ' whereas DBNull stores SQL NULL. For example, Nothing for the button order
                    ' writes NULL into BatchProductTemplateButtonOrder, while 3 writes 3.
                    If intBatchProductTemplateButtonOrder Is Nothing Then
                        scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = intBatchProductTemplateButtonOrder
                    End If
                    ' Total and PerKilo follow the same Nothing-to-DBNull rule, so each of the
                    ' three optional columns can be NULL independently of the others.
                    If decBatchProductTemplateTotal Is Nothing Then
                        scCommand.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = decBatchProductTemplateTotal
                    End If
                    If decBatchProductTemplatePerKilo Is Nothing Then
                        scCommand.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = decBatchProductTemplatePerKilo
                    End If

                    'Execute the query:
                    scCommand.ExecuteNonQuery()

                End Using

                'Create a command to get the new key:
                Using scSelectCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scSelectCommand.CommandTimeout = 30
                    ' @@IDENTITY comes back as a SQL numeric, which ExecuteScalar yields as a
                    ' Decimal. CLng turns it into the Long result, so 42D becomes 42L.
                    lngIdentity = CLng(scSelectCommand.ExecuteScalar())
                End Using

                ' The key has already been read, so closing here does not lose it. If an earlier
                ' step throws, the Using block still disposes the connection.
                scConnection.Close()
            End Using

        Catch err As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is not wrapped into an
            ' ApplicationException like other errors.
            Throw
        Catch ex As Exception
            ' Any other failure, such as opening the connection, a rejected INSERT or a timeout,
            ' becomes an ApplicationException. Its message is prefixed with the method and table,
            ' and its InnerException keeps the original error.
            Throw New System.ApplicationException("clsDbBatchProductTemplate.Insert: Error inserting record to table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

        '	Return the new identity:
        Return lngIdentity
    End Function

    ''' <summary>
    ''' Inserts one row with a key chosen by the caller. The batch turns IDENTITY_INSERT on for the
    ''' table, inserts with an explicit fldBatchProductTemplateID, and turns it off again, all in
    ''' one command on one connection, because that setting is per session and only one table in a
    ''' session can have it on at a time. Nothing is returned, since the caller already knows the
    ''' key.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldBatchProductTemplateID As Long, ByVal strfldBatchProductTemplateName As String, ByVal blnfldBatchProductTemplateActive As Boolean, ByVal strfldBatchProductTemplateProductCode As String, ByVal intBatchProductTemplateButtonOrder As Nullable(Of Integer), ByVal decBatchProductTemplateTotal As Nullable(Of Decimal), ByVal decBatchProductTemplatePerKilo As Nullable(Of Decimal))
        Try
            'Create an INSERT SQL query:
            'Syntax:
            '	INSERT INTO [TableName] ([FieldName1], [FieldName2], ...) VALUES (@FieldName1, @FieldName2, ...)
            Dim strSQLQuery As String = "SET IDENTITY_INSERT [BatchProductTemplate] ON; INSERT INTO [BatchProductTemplate] ([fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]) VALUES (@fldBatchProductTemplateID, @fldBatchProductTemplateName, @fldBatchProductTemplateActive, @fldBatchProductTemplateProductCode, @BatchProductTemplateButtonOrder, @BatchProductTemplateTotal, @BatchProductTemplatePerKilo); SET IDENTITY_INSERT [BatchProductTemplate] OFF"

            'Create a connection to the database:
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                'Open the connection:
                scConnection.Open()

                'Create a command for insert:
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add parameters for the inserting query:
                    scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
                    scCommand.Parameters.Add("@fldBatchProductTemplateName", SqlDbType.VarChar).Value = strfldBatchProductTemplateName
                    scCommand.Parameters.Add("@fldBatchProductTemplateActive", SqlDbType.Bit).Value = blnfldBatchProductTemplateActive
                    scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", SqlDbType.VarChar).Value = strfldBatchProductTemplateProductCode
                    If intBatchProductTemplateButtonOrder Is Nothing Then
                        scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = intBatchProductTemplateButtonOrder
                    End If
                    If decBatchProductTemplateTotal Is Nothing Then
                        scCommand.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = decBatchProductTemplateTotal
                    End If
                    If decBatchProductTemplatePerKilo Is Nothing Then
                        scCommand.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = decBatchProductTemplatePerKilo
                    End If

                    'Execute the query:
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchProductTemplate.Insert: Error inserting record to table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the values held in drRow and writes the generated key back into that same row. The
    ''' caller therefore sees the new ID on the object it passed in rather than as a return value.
    ''' The ID column of drRow is not read before the insert; whatever it holds is overwritten.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbBatchProductTemplate.clsDrBatchProductTemplate)
        Try
            'Create an INSERT SQL query:
            'Syntax:
            '	INSERT INTO [TableName] ([AutoKeyName], [FieldName2], ...) VALUES (@FieldName2, ...)
            '	SELECT @@Identity
            Dim strSQLQuery As String = "INSERT INTO [BatchProductTemplate] ([fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]) VALUES (@fldBatchProductTemplateName, @fldBatchProductTemplateActive, @fldBatchProductTemplateProductCode, @BatchProductTemplateButtonOrder, @BatchProductTemplateTotal, @BatchProductTemplatePerKilo)"

            'Create a connection to the database:
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                'Open the connection:
                scConnection.Open()

                'Create a command for insert:
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add parameters for the inserting query:
                    scCommand.Parameters.Add("@fldBatchProductTemplateName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateName)
                    ' Row values are passed through without a Nothing check, so the row must
                    ' already hold DBNull.Value for an empty optional column such as button order.
                    ' The declared SqlDbType of each parameter still decides how the value is
                    ' sent.
                    scCommand.Parameters.Add("@fldBatchProductTemplateActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchProductTemplateActive)
                    scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateProductCode)
                    scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = drRow(FieldNameBatchProductTemplateButtonOrder)
                    scCommand.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateTotal)
                    scCommand.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplatePerKilo)

                    'Execute the query:
                    scCommand.ExecuteNonQuery()

                End Using

                'Create a command to get the new key:
                Using scSelectCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scSelectCommand.CommandTimeout = 30
                    ' The object from ExecuteScalar, a Decimal for @@IDENTITY, is stored without
                    ' the CLng conversion that the returning Insert applies.
                    drRow(FieldNamefldBatchProductTemplateID) = scSelectCommand.ExecuteScalar()
                End Using

                scConnection.Close()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchProductTemplate.InsertAutoKeys: Error inserting record to table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the explicit-key Insert. It runs the same IDENTITY_INSERT ON,
    ''' INSERT, OFF batch, with every value, the key included, read from drRow by column name. The
    ''' row itself is not changed.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbBatchProductTemplate.clsDrBatchProductTemplate)
        Try
            'Create an INSERT SQL query:
            'Syntax:
            '	INSERT INTO [TableName] ([KeyName1], [KeyName2], ..., [FieldName1], [FieldName2], ...) VALUES (@KeyName1, @KeyName2, ..., @FieldName1, @FieldName2, ...)
            Dim strSQLQuery As String = "SET IDENTITY_INSERT [BatchProductTemplate] ON; INSERT INTO [BatchProductTemplate] ([fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]) VALUES (@fldBatchProductTemplateID, @fldBatchProductTemplateName, @fldBatchProductTemplateActive, @fldBatchProductTemplateProductCode, @BatchProductTemplateButtonOrder, @BatchProductTemplateTotal, @BatchProductTemplatePerKilo); SET IDENTITY_INSERT [BatchProductTemplate] OFF"

            'Create a connection to the database:
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                'Open the connection:
                scConnection.Open()

                'Create a command for insert:
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add parameters for the inserting query:
                    scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateID)
                    scCommand.Parameters.Add("@fldBatchProductTemplateName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateName)
                    scCommand.Parameters.Add("@fldBatchProductTemplateActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchProductTemplateActive)
                    scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateProductCode)
                    scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = drRow(FieldNameBatchProductTemplateButtonOrder)
                    scCommand.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateTotal)
                    scCommand.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplatePerKilo)

                    'Execute the query:
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchProductTemplate.Insert: Error inserting record to table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strfldBatchProductTemplateName As String, ByVal blnfldBatchProductTemplateActive As Boolean, ByVal strfldBatchProductTemplateProductCode As String, ByVal intBatchProductTemplateButtonOrder As Nullable(Of Integer), ByVal decBatchProductTemplateTotal As Nullable(Of Decimal), ByVal decBatchProductTemplatePerKilo As Nullable(Of Decimal)) As Long
        ' Assigned only when both commands succeed; on failure the method throws instead of
        ' returning.
        Dim lngIdentity As Long
        Try
            'Create an INSERT SQL query:
            'Syntax:
            '	INSERT INTO [TableName] ([FieldName1], [FieldName2], ...) VALUES (@FieldName1, @FieldName2, ...)
            Dim strSQLQuery As String = "INSERT INTO [BatchProductTemplate] ([fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]) VALUES (@fldBatchProductTemplateName, @fldBatchProductTemplateActive, @fldBatchProductTemplateProductCode, @BatchProductTemplateButtonOrder, @BatchProductTemplateTotal, @BatchProductTemplatePerKilo)"

            'Create a command for insert:
            Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                scCommand.CommandTimeout = 30

                'Add parameters for the inserting query:
                scCommand.Parameters.Add("@fldBatchProductTemplateName", SqlDbType.VarChar).Value = strfldBatchProductTemplateName
                scCommand.Parameters.Add("@fldBatchProductTemplateActive", SqlDbType.Bit).Value = blnfldBatchProductTemplateActive
                scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", SqlDbType.VarChar).Value = strfldBatchProductTemplateProductCode
                If intBatchProductTemplateButtonOrder Is Nothing Then
                    scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = intBatchProductTemplateButtonOrder
                End If
                If decBatchProductTemplateTotal Is Nothing Then
                    scCommand.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = decBatchProductTemplateTotal
                End If
                If decBatchProductTemplatePerKilo Is Nothing Then
                    scCommand.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = decBatchProductTemplatePerKilo
                End If

                'Execute the query:
                scCommand.ExecuteNonQuery()

            End Using

            'Create a command to get the new key:
            Using scSelectCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scSelectCommand.CommandTimeout = 30
                lngIdentity = CLng(scSelectCommand.ExecuteScalar())
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchProductTemplate.Insert: Error inserting record to table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

        '	Return the new identity:
        Return lngIdentity
    End Function

    ''' <summary>
    ''' Explicit-key insert on a caller-supplied connection. Unlike the self-connecting overload,
    ''' its SQL does not switch IDENTITY_INSERT. Writing fldBatchProductTemplateID into an identity
    ''' column is therefore accepted only if the caller has already turned IDENTITY_INSERT on for
    ''' this table in the session of scConnection, and the caller is also responsible for turning it
    ''' off afterwards.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldBatchProductTemplateID As Long, ByVal strfldBatchProductTemplateName As String, ByVal blnfldBatchProductTemplateActive As Boolean, ByVal strfldBatchProductTemplateProductCode As String, ByVal intBatchProductTemplateButtonOrder As Nullable(Of Integer), ByVal decBatchProductTemplateTotal As Nullable(Of Decimal), ByVal decBatchProductTemplatePerKilo As Nullable(Of Decimal))
        Try
            'Create an INSERT SQL query:
            'Syntax:
            '	INSERT INTO [TableName] ([FieldName1], [FieldName2], ...) VALUES (@FieldName1, @FieldName2, ...)
            Dim strSQLQuery As String = "INSERT INTO [BatchProductTemplate] ([fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]) VALUES (@fldBatchProductTemplateID, @fldBatchProductTemplateName, @fldBatchProductTemplateActive, @fldBatchProductTemplateProductCode, @BatchProductTemplateButtonOrder, @BatchProductTemplateTotal, @BatchProductTemplatePerKilo)"

            'Create a command for insert:
            Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                scCommand.CommandTimeout = 30

                'Add parameters for the inserting query:
                scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
                scCommand.Parameters.Add("@fldBatchProductTemplateName", SqlDbType.VarChar).Value = strfldBatchProductTemplateName
                scCommand.Parameters.Add("@fldBatchProductTemplateActive", SqlDbType.Bit).Value = blnfldBatchProductTemplateActive
                scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", SqlDbType.VarChar).Value = strfldBatchProductTemplateProductCode
                If intBatchProductTemplateButtonOrder Is Nothing Then
                    scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = intBatchProductTemplateButtonOrder
                End If
                If decBatchProductTemplateTotal Is Nothing Then
                    scCommand.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = decBatchProductTemplateTotal
                End If
                If decBatchProductTemplatePerKilo Is Nothing Then
                    scCommand.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = decBatchProductTemplatePerKilo
                End If

                'Execute the query:
                scCommand.ExecuteNonQuery()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchProductTemplate.Insert: Error inserting record to table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection form of InsertAutoKeys. Parameters come from drRow; after the INSERT, the
    ''' generated key is read on the same open connection and stored into the row's ID column. The
    ''' connection is left open for the caller.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbBatchProductTemplate.clsDrBatchProductTemplate)
        Try
            'Create an INSERT SQL query:
            'Syntax:
            '	INSERT INTO [TableName] ([AutoKeyName], [FieldName2], ...) VALUES (@FieldName2, ...)
            '	SELECT @@Identity
            Dim strSQLQuery As String = "INSERT INTO [BatchProductTemplate] ([fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]) VALUES (@fldBatchProductTemplateName, @fldBatchProductTemplateActive, @fldBatchProductTemplateProductCode, @BatchProductTemplateButtonOrder, @BatchProductTemplateTotal, @BatchProductTemplatePerKilo)"

            'Create a command for insert:
            Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                scCommand.CommandTimeout = 30

                'Add parameters for the inserting query:
                scCommand.Parameters.Add("@fldBatchProductTemplateName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateName)
                scCommand.Parameters.Add("@fldBatchProductTemplateActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchProductTemplateActive)
                scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateProductCode)
                scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = drRow(FieldNameBatchProductTemplateButtonOrder)
                scCommand.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateTotal)
                scCommand.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplatePerKilo)

                'Execute the query:
                scCommand.ExecuteNonQuery()

            End Using

            'Create a command to get the new key:
            Using scSelectCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scSelectCommand.CommandTimeout = 30
                ' The row receives the key only after both commands succeed. If the INSERT throws,
                ' the ID column keeps whatever value it held before.
                drRow(FieldNamefldBatchProductTemplateID) = scSelectCommand.ExecuteScalar()
            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchProductTemplate.InsertAutoKeys: Error inserting record to table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection form of InsertManualKeys. As with the typed overload above, this SQL
    ''' carries no IDENTITY_INSERT switch, so the caller must enable it on scConnection for this
    ''' table beforehand.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbBatchProductTemplate.clsDrBatchProductTemplate)
        Try
            'Create an INSERT SQL query:
            'Syntax:
            '	INSERT INTO [TableName] ([KeyName1], [KeyName2], ..., [FieldName1], [FieldName2], ...) VALUES (@KeyName1, @KeyName2, ..., @FieldName1, @FieldName2, ...)
            Dim strSQLQuery As String = "INSERT INTO [BatchProductTemplate] ([fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]) VALUES (@fldBatchProductTemplateID, @fldBatchProductTemplateName, @fldBatchProductTemplateActive, @fldBatchProductTemplateProductCode, @BatchProductTemplateButtonOrder, @BatchProductTemplateTotal, @BatchProductTemplatePerKilo)"

            'Create a command for insert:
            Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                scCommand.CommandTimeout = 30

                'Add parameters for the inserting query:
                scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateID)
                scCommand.Parameters.Add("@fldBatchProductTemplateName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateName)
                scCommand.Parameters.Add("@fldBatchProductTemplateActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchProductTemplateActive)
                scCommand.Parameters.Add("@fldBatchProductTemplateProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateProductCode)
                scCommand.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = drRow(FieldNameBatchProductTemplateButtonOrder)
                scCommand.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateTotal)
                scCommand.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplatePerKilo)

                'Execute the query:
                scCommand.ExecuteNonQuery()

            End Using

        Catch err As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchProductTemplate.Insert: Error inserting record to table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

End Class
