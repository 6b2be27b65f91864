' Inserts rows into the GoodsDespatched table through parameterised SQL, in three connection
' modes: opening its own connection from modGlobals.Connection.PcsConnectionString, using a
' caller's open connection, or using a caller's connection together with a transaction. Each mode
' offers up to two key styles. Auto-key variants leave the ID column out, let the database
' generate it, and read @@Identity back on the same connection, either returning it or writing it
' into the clsDrGoodsDespatched row. Manual-key variants send the ID explicitly. The DataRow
' overloads look up row columns by the FieldName constants declared first. Every failure except a
' thread abort is rethrown as an ApplicationException that names the method and keeps the original
' as its inner exception.
Partial Friend NotInheritable Class clsDbGoodsDespatched


    ''' <summary>
    ''' Each column has a name constant and a SqlDbType constant. The DataRow overloads index
    ''' clsDrGoodsDespatched with the name constants, so each constant must match both the table
    ''' column and the row's column name exactly.
    ''' </summary>
    Public Const FieldNamefldGoodsDespatchedID As String = "fldGoodsDespatchedID"
    ''' <summary>
    ''' The ID column is BigInt, which matches the Long that the Insert functions return and the
    ''' Long ID parameter of the manual-key overloads.
    ''' </summary>
    Public Const FieldTypefldGoodsDespatchedID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldGoodsDespatchedDate As String = "fldGoodsDespatchedDate"
    Public Const FieldTypefldGoodsDespatchedDate As SqlDbType = SqlDbType.DateTime

    Public Const FieldNamefldGoodsDespatchedOrderNo As String = "fldGoodsDespatchedOrderNo"
    Public Const FieldTypefldGoodsDespatchedOrderNo As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldGoodsDespatchedCustomerName As String = "fldGoodsDespatchedCustomerName"
    Public Const FieldTypefldGoodsDespatchedCustomerName As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldGoodsDespatchedNote As String = "fldGoodsDespatchedNote"
    Public Const FieldTypefldGoodsDespatchedNote As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' The operator code is SmallInt, so callers pass a Short. Values are limited to -32768 through
    ''' 32767 before they ever reach the database.
    ''' </summary>
    Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
    Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt

    ''' <summary>
    ''' The processed flag is a Bit. The typed overloads accept Nullable(Of Boolean) so that the
    ''' column can also be stored as NULL.
    ''' </summary>
    Public Const FieldNamefldGoodsDespatchedProcessed As String = "fldGoodsDespatchedProcessed"
    Public Const FieldTypefldGoodsDespatchedProcessed As SqlDbType = SqlDbType.Bit


    ' --------------------------------------------------------------------------------
    ' <summary>
    '     Insert a row into the GoodsDespatched table, 
    '     using fields in the correct order for each field's [Insert Input 
    '     Parameter]. 
    '     Return value if the identity field for GoodsDespatched has [Auto Increment]
    '     set to true. 
    ' </summary>
    ' <returns>
    '     @@Identity field. 
    ' </returns>
    ' --------------------------------------------------------------------------------
    Friend Shared Function Insert(ByVal dtfldGoodsDespatchedDate As DateTime, ByVal strfldGoodsDespatchedOrderNo As String, ByVal strfldGoodsDespatchedCustomerName As String, ByVal strfldGoodsDespatchedNote As String, ByVal shtfldOperatorCode As Short, ByVal blnfldGoodsDespatchedProcessed As System.Nullable(Of Boolean)) As Long

        ' Opens its own connection, inserts every column except the ID, then queries @@Identity on
        ' that same connection to return the generated key. The connection is disposed before the
        ' function returns, so the key must be read inside the Using block.
        Try

            ' The ID column is left out of both the column list and the VALUES list, so the
            ' database assigns it. Parameter names in the SQL must match the names added below one
            ' for one, or execution fails with an unsupplied-parameter error.
            Const strSQL As String = "INSERT INTO [GoodsDespatched] " & _
             "([fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]) " & _
             "VALUES " & _
             "(@fldGoodsDespatchedDate, @fldGoodsDespatchedOrderNo, @fldGoodsDespatchedCustomerName, @fldGoodsDespatchedNote, @fldOperatorCode, @fldGoodsDespatchedProcessed)"

            ' The Using block disposes the connection even when the insert or the identity query
            ' throws, so no connection is left open on failure.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection must be open before either command runs. Both commands share it
                ' so that @@Identity sees this insert's session.
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' A 30-second limit is applied to each command individually; a slower
                    ' statement raises a timeout that the Catch below wraps.
                    scCommand.CommandTimeout = 30
                    ' Each parameter is given an explicit SqlDbType matching the FieldType
                    ' constants, so the value is sent as that SQL type rather than one inferred
                    ' from the .NET value.
                    scCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = dtfldGoodsDespatchedDate
                    scCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = strfldGoodsDespatchedOrderNo
                    scCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = strfldGoodsDespatchedCustomerName
                    scCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = strfldGoodsDespatchedNote
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    ' Boxing an empty Nullable gives Nothing, and the provider does not send a
                    ' parameter whose value is Nothing. DBNull.Value is therefore set explicitly
                    ' so the column is stored as SQL NULL.
                    If blnfldGoodsDespatchedProcessed Is Nothing Then
                        scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        ' When the nullable has a value it boxes as a plain Boolean. For example,
                        ' True is stored as bit 1 and False as bit 0.
                        scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedProcessed
                    End If

                    ' The insert runs as a non-query because it returns no rows; the generated key
                    ' is fetched by the separate command that follows.
                    scCommand.ExecuteNonQuery()

                End Using

                ' @@Identity is scoped to the session, so this query has to run on the same open
                ' connection, after the insert and before anything else inserts into an identity
                ' table on that connection.
                Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' ExecuteScalar returns @@Identity as a Decimal, because @@Identity is
                    ' numeric. CType narrows it to Long, so a generated value of 42 becomes 42L
                    ' and is the function's result.
                    Insert = CType(scCommand.ExecuteScalar, Long)
                End Using

                ' Closing here ends the session once the key has been read. On any exception, the
                ' End Using disposes the connection instead.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged so that it is not wrapped into an
            ' ApplicationException and its abort semantics stay visible to the runtime.
            Throw

        Catch ex As Exception
            ' Any other failure, from opening the connection, executing either command or the Long
            ' conversion, is wrapped with the method and table name. The original exception is
            ' kept as InnerException.
            Throw New ApplicationException("clsDbGoodsDespatched.Insert: Error inserting record to table ""GoodsDespatched"": " & ex.Message, ex)

        End Try

    End Function 'Insert


    ' --------------------------------------------------------------------------------
    ' <summary>
    '     Insert a row into the GoodsDespatched table, 
    '     using fields in the correct order for each field's [Insert Input 
    '     Parameter]. 
    ' </summary>
    ' --------------------------------------------------------------------------------
    Friend Shared Sub Insert(ByVal lngfldGoodsDespatchedID As Long, ByVal dtfldGoodsDespatchedDate As DateTime, ByVal strfldGoodsDespatchedOrderNo As String, ByVal strfldGoodsDespatchedCustomerName As String, ByVal strfldGoodsDespatchedNote As String, ByVal shtfldOperatorCode As Short, ByVal blnfldGoodsDespatchedProcessed As System.Nullable(Of Boolean))

        ' Inserts a row with a caller-chosen ID on its own connection. Nothing is read back,
        ' because the key is already known to the caller.
        Try

            ' A single batch turns IDENTITY_INSERT on so that the explicit ID is accepted for the
            ' identity column, performs the insert, then turns it off again. Because the three
            ' statements share one command, they run in the same session, which IDENTITY_INSERT
            ' requires.
            Const strSQL As String = "SET IDENTITY_INSERT [GoodsDespatched] ON; INSERT INTO [GoodsDespatched] " & _
             "([fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]) " & _
             "VALUES " & _
             "(@fldGoodsDespatchedID, @fldGoodsDespatchedDate, @fldGoodsDespatchedOrderNo, @fldGoodsDespatchedCustomerName, @fldGoodsDespatchedNote, @fldOperatorCode, @fldGoodsDespatchedProcessed); SET IDENTITY_INSERT [GoodsDespatched] OFF"

            ' The connection is opened and disposed within this call, so the IDENTITY_INSERT
            ' setting cannot outlive it.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller-supplied key goes into the identity column. A value that already
                    ' exists is rejected by the database if the column is constrained as unique,
                    ' and the Catch below wraps that error.
                    scCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                    scCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = dtfldGoodsDespatchedDate
                    scCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = strfldGoodsDespatchedOrderNo
                    scCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = strfldGoodsDespatchedCustomerName
                    scCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = strfldGoodsDespatchedNote
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    ' As in the other typed overloads, an empty Nullable is mapped to DBNull.Value
                    ' so that the flag is stored as NULL rather than the parameter being omitted.
                    If blnfldGoodsDespatchedProcessed Is Nothing Then
                        scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedProcessed
                    End If

                    ' The whole batch, including both SET statements, executes in this one call.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Only the success path reaches this Close; on failure, End Using disposes the
                ' connection.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped, matching every other method in the class.
            Throw

        Catch ex As Exception
            ' All other errors are wrapped with the table name and keep the original exception as
            ' InnerException.
            Throw New ApplicationException("clsDbGoodsDespatched.Insert: Error inserting record to table ""GoodsDespatched"": " & ex.Message, ex)

        End Try

    End Sub 'Insert


    ' --------------------------------------------------------------------------------
    ' <summary>
    '     Insert a row into the GoodsDespatched table, 
    '     taking the values to insert from the passed in DataRow. 
    ' </summary>
    ' <remarks>
    '     For AUTO INCREMENT primary keys, the key values are ignored and the new 
    '     identity value is written back to the DataRow. 
    ' </remarks>
    ' --------------------------------------------------------------------------------
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrGoodsDespatched)

        ' Same flow as the auto-key Insert function, but the values come from a
        ' clsDrGoodsDespatched row and the generated key is stored back into that row instead of
        ' being returned.
        Try

            ' The ID column is excluded, so whatever ID the row currently holds is ignored by the
            ' insert.
            Const strSQL As String = "INSERT INTO [GoodsDespatched] " & _
             "([fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]) " & _
             "VALUES " & _
             "(@fldGoodsDespatchedDate, @fldGoodsDespatchedOrderNo, @fldGoodsDespatchedCustomerName, @fldGoodsDespatchedNote, @fldOperatorCode, @fldGoodsDespatchedProcessed)"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Row values are read as Objects by column name. A DBNull in any column
                    ' reaches the database as SQL NULL without the Nothing check that the typed
                    ' overloads need.
                    scCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsDespatchedDate)
                    scCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedOrderNo)
                    scCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedCustomerName)
                    scCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedNote)
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    ' The processed flag is passed straight from the row. Whether it is NULL, True
                    ' or False depends entirely on what the row holds.
                    scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedProcessed)

                    ' The insert must complete before the identity query below, since @@Identity
                    ' reports the most recent identity produced on this session.
                    scCommand.ExecuteNonQuery()

                End Using

                ' This identity query runs on the same connection as the insert so that it returns
                ' the value generated for this row.
                Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' The raw scalar is written into the row's ID column without a CType. Any
                    ' conversion of the Decimal to the column's type is left to the row. After the
                    ' call, the caller's row carries the database key.
                    drRow(FieldNamefldGoodsDespatchedID) = scCommand.ExecuteScalar
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            ' Failures are wrapped under the InsertAutoKeys name; if the insert succeeded but the
            ' identity read failed, the row keeps its previous ID value.
            Throw New ApplicationException("clsDbGoodsDespatched.InsertAutoKeys: Error inserting record to table ""GoodsDespatched"": " & ex.Message, ex)

        End Try

    End Sub 'InsertAutoKeys


    ' --------------------------------------------------------------------------------
    ' <summary>
    '     Insert a row into the GoodsDespatched table, 
    '     taking the values to insert from the passed in DataRow. 
    ' </summary>
    ' <remarks>
    '     For MANUAL INSERT primary keys, the key values used are those supplied in 
    '     the DataRow. 
    ' </remarks>
    ' --------------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrGoodsDespatched)

        ' The manual-key counterpart for a DataRow: the row's own ID value is inserted, on a
        ' connection opened and closed here.
        Try

            ' IDENTITY_INSERT is switched on and off around the insert in one batch so that the
            ' explicit ID from the row is allowed into the identity column.
            Const strSQL As String = "SET IDENTITY_INSERT [GoodsDespatched] ON; INSERT INTO [GoodsDespatched] " & _
             "([fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]) " & _
             "VALUES " & _
             "(@fldGoodsDespatchedID, @fldGoodsDespatchedDate, @fldGoodsDespatchedOrderNo, @fldGoodsDespatchedCustomerName, @fldGoodsDespatchedNote, @fldOperatorCode, @fldGoodsDespatchedProcessed); SET IDENTITY_INSERT [GoodsDespatched] OFF"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is taken from the row as it stands. A DBNull here would be sent as
                    ' NULL to the identity column, so the row must hold a real ID before the call.
                    scCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsDespatchedID)
                    scCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsDespatchedDate)
                    scCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedOrderNo)
                    scCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedCustomerName)
                    scCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedNote)
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    ' Every column, including the key, comes from the row, so the row must be
                    ' fully populated before it is passed in.
                    scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedProcessed)

                    ' No identity is read back, because the key written is exactly the one the row
                    ' supplied.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            ' The error is wrapped with the table name, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbGoodsDespatched.Insert: Error inserting record to table ""GoodsDespatched"": " & ex.Message, ex)

        End Try

    End Sub 'InsertManualKeys


    ' --------------------------------------------------------------------------------
    ' <summary>
    '     Insert a row into the GoodsDespatched table, 
    '     using fields in the correct order for each field's [Insert Input 
    '     Parameter]. 
    '     Return value if the identity field for GoodsDespatched has [Auto Increment]
    '     set to true. 
    ' </summary>
    ' <returns>
    '     @@Identity field. 
    ' </returns>
    ' <remarks>
    '     Uses the passed in SqlConnection object. 
    ' </remarks>
    ' --------------------------------------------------------------------------------
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal dtfldGoodsDespatchedDate As DateTime, ByVal strfldGoodsDespatchedOrderNo As String, ByVal strfldGoodsDespatchedCustomerName As String, ByVal strfldGoodsDespatchedNote As String, ByVal shtfldOperatorCode As Short, ByVal blnfldGoodsDespatchedProcessed As System.Nullable(Of Boolean)) As Long

        ' Uses a connection owned by the caller, which must already be open. This method neither
        ' opens nor closes it, so the caller controls the connection's lifetime and can reuse it
        ' across several inserts.
        Try

            Const strSQL As String = "INSERT INTO [GoodsDespatched] " & _
             "([fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]) " & _
             "VALUES " & _
             "(@fldGoodsDespatchedDate, @fldGoodsDespatchedOrderNo, @fldGoodsDespatchedCustomerName, @fldGoodsDespatchedNote, @fldOperatorCode, @fldGoodsDespatchedProcessed)"

            ' The command is disposed here, but the connection outlives it and remains open for
            ' the identity query and for the caller.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = dtfldGoodsDespatchedDate
                scCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = strfldGoodsDespatchedOrderNo
                scCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = strfldGoodsDespatchedCustomerName
                scCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = strfldGoodsDespatchedNote
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                If blnfldGoodsDespatchedProcessed Is Nothing Then
                    scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedProcessed
                End If

                ' Runs on the caller's connection. If the caller has started a transaction on that
                ' connection, SqlClient rejects this command because no transaction is assigned to
                ' it; the transaction overload below covers that case.
                scCommand.ExecuteNonQuery()

            End Using

            ' Because the caller's connection stays open between calls, @@Identity returns the
            ' latest identity produced anywhere on that session, so this query has to follow the
            ' insert directly.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                ' The Decimal identity is narrowed to Long and returned; for example, 1001 becomes
                ' 1001L.
                Insert = CType(scCommand.ExecuteScalar, Long)
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            ' Errors are wrapped, and the caller's connection is left open in whatever state the
            ' failure left it.
            Throw New ApplicationException("clsDbGoodsDespatched.Insert: Error inserting record to table ""GoodsDespatched"": " & ex.Message, ex)

        End Try

    End Function 'Insert


    ' --------------------------------------------------------------------------------
    ' <summary>
    '     Insert a row into the GoodsDespatched table, 
    '     using fields in the correct order for each field's [Insert Input 
    '     Parameter]. 
    ' </summary>
    ' <remarks>
    '     Uses the passed in SqlConnection object. 
    ' </remarks>
    ' --------------------------------------------------------------------------------
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldGoodsDespatchedID As Long, ByVal dtfldGoodsDespatchedDate As DateTime, ByVal strfldGoodsDespatchedOrderNo As String, ByVal strfldGoodsDespatchedCustomerName As String, ByVal strfldGoodsDespatchedNote As String, ByVal shtfldOperatorCode As Short, ByVal blnfldGoodsDespatchedProcessed As System.Nullable(Of Boolean))

        ' Inserts with an explicit ID on the caller's open connection. Unlike the self-connecting
        ' manual overload, the SQL does not switch IDENTITY_INSERT on, so the caller's session
        ' must already allow explicit values for this table's identity column.
        Try

            ' The ID column is included and no SET IDENTITY_INSERT statements are added. The
            ' setting in force on the caller's connection therefore decides whether the explicit
            ' key is accepted.
            Const strSQL As String = "INSERT INTO [GoodsDespatched] " & _
             "([fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]) " & _
             "VALUES " & _
             "(@fldGoodsDespatchedID, @fldGoodsDespatchedDate, @fldGoodsDespatchedOrderNo, @fldGoodsDespatchedCustomerName, @fldGoodsDespatchedNote, @fldOperatorCode, @fldGoodsDespatchedProcessed)"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The supplied Long is sent as BigInt into the ID column.
                scCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
                scCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = dtfldGoodsDespatchedDate
                scCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = strfldGoodsDespatchedOrderNo
                scCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = strfldGoodsDespatchedCustomerName
                scCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = strfldGoodsDespatchedNote
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                ' An empty Nullable becomes DBNull.Value so that the processed flag is stored as
                ' NULL.
                If blnfldGoodsDespatchedProcessed Is Nothing Then
                    scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedProcessed
                End If

                ' No key is read back. The connection stays open for the caller, who is
                ' responsible for closing it.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatched.Insert: Error inserting record to table ""GoodsDespatched"": " & ex.Message, ex)

        End Try

    End Sub 'Insert


    ' --------------------------------------------------------------------------------
    ' <summary>
    '     Insert a row into the GoodsDespatched table, 
    '     taking the values to insert from the passed in DataRow. 
    ' </summary>
    ' <remarks>
    '     Uses the passed in SqlConnection object. The new identity value is 
    '     written back to the DataRow. 
    ' </remarks>
    ' --------------------------------------------------------------------------------
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrGoodsDespatched)

        ' Inserts from a DataRow on the caller's open connection, then writes the generated key
        ' back into the row; the connection is left open.
        Try

            Const strSQL As String = "INSERT INTO [GoodsDespatched] " & _
             "([fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]) " & _
             "VALUES " & _
             "(@fldGoodsDespatchedDate, @fldGoodsDespatchedOrderNo, @fldGoodsDespatchedCustomerName, @fldGoodsDespatchedNote, @fldOperatorCode, @fldGoodsDespatchedProcessed)"

            ' Row values are passed as Objects, so a DBNull in the row becomes NULL in the table.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsDespatchedDate)
                scCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedOrderNo)
                scCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedCustomerName)
                scCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedNote)
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedProcessed)

                ' The insert must come before the identity query on the same session.
                scCommand.ExecuteNonQuery()

            End Using

            ' @@Identity is read on the caller's connection, which has to be the same connection
            ' the insert just used.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                ' The scalar is stored in the row's ID column as returned, replacing any ID the
                ' row held before the call.
                drRow(FieldNamefldGoodsDespatchedID) = scCommand.ExecuteScalar
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            ' Failures are wrapped under InsertAutoKeys. The connection is not closed here, so the
            ' caller must still dispose of it.
            Throw New ApplicationException("clsDbGoodsDespatched.InsertAutoKeys: Error inserting record to table ""GoodsDespatched"": " & ex.Message, ex)

        End Try

    End Sub 'InsertAutoKeys


    ' --------------------------------------------------------------------------------
    ' <summary>
    '     Insert a row into the GoodsDespatched table, 
    '     taking the values to insert from the passed in DataRow. 
    ' </summary>
    ' <remarks>
    '     Uses the passed in SqlConnection object. 
    ' </remarks>
    ' --------------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrGoodsDespatched)

        ' Inserts a DataRow with its own ID on the caller's open connection. There are no SET
        ' statements, so the caller's session must already permit explicit identity values for
        ' this table.
        Try

            ' The ID column is included without IDENTITY_INSERT handling. Acceptance of the
            ' explicit key depends on the state of the caller's session.
            Const strSQL As String = "INSERT INTO [GoodsDespatched] " & _
             "([fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]) " & _
             "VALUES " & _
             "(@fldGoodsDespatchedID, @fldGoodsDespatchedDate, @fldGoodsDespatchedOrderNo, @fldGoodsDespatchedCustomerName, @fldGoodsDespatchedNote, @fldOperatorCode, @fldGoodsDespatchedProcessed)"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The row's ID is sent as BigInt. It must be populated, or NULL is sent for the
                ' key.
                scCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsDespatchedID)
                scCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsDespatchedDate)
                scCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedOrderNo)
                scCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedCustomerName)
                scCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedNote)
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedProcessed)

                ' The single insert is the only database work. The caller's connection is left
                ' open afterwards.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            ' The error is wrapped with the table name, and the original is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbGoodsDespatched.Insert: Error inserting record to table ""GoodsDespatched"": " & ex.Message, ex)

        End Try

    End Sub 'InsertManualKeys


    ' --------------------------------------------------------------------------------
    ' <summary>
    '     Insert a row into the GoodsDespatched table, 
    '     using fields in the correct order for each field's [Insert Input 
    '     Parameter]. 
    '     Return value if the identity field for GoodsDespatched has [Auto Increment]
    '     set to true. 
    ' </summary>
    ' <returns>
    '     @@Identity field. 
    ' </returns>
    ' <remarks>
    '     Uses the passed in SqlConnection and SqlTransaction objects. 
    '     You will need to manually commit the passed in transaction once this 
    '     method returns. 
    ' </remarks>
    ' --------------------------------------------------------------------------------
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal dtfldGoodsDespatchedDate As DateTime, ByVal strfldGoodsDespatchedOrderNo As String, ByVal strfldGoodsDespatchedCustomerName As String, ByVal strfldGoodsDespatchedNote As String, ByVal shtfldOperatorCode As Short, ByVal blnfldGoodsDespatchedProcessed As System.Nullable(Of Boolean)) As Long

        ' Inserts on the caller's connection inside the caller's transaction and returns the
        ' generated key. The row is only made permanent when the caller commits; a rollback
        ' discards it.
        Try

            Const strSQL As String = "INSERT INTO [GoodsDespatched] " & _
             "([fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]) " & _
             "VALUES " & _
             "(@fldGoodsDespatchedDate, @fldGoodsDespatchedOrderNo, @fldGoodsDespatchedCustomerName, @fldGoodsDespatchedNote, @fldOperatorCode, @fldGoodsDespatchedProcessed)"

            ' The transaction is attached to the command. SqlClient requires this on a connection
            ' that has a pending local transaction, and it makes the insert part of that
            ' transaction.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = dtfldGoodsDespatchedDate
                scCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = strfldGoodsDespatchedOrderNo
                scCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = strfldGoodsDespatchedCustomerName
                scCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = strfldGoodsDespatchedNote
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                ' An empty Nullable becomes DBNull.Value, as in the other typed overloads.
                If blnfldGoodsDespatchedProcessed Is Nothing Then
                    scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = blnfldGoodsDespatchedProcessed
                End If

                ' The insert executes within the transaction, so its row stays uncommitted until
                ' the caller commits.
                scCommand.ExecuteNonQuery()

            End Using

            ' The identity query is enlisted in the same transaction as well; without the
            ' transaction, SqlClient would refuse to run it on this connection.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The returned key belongs to a row that is still uncommitted. If the caller rolls
                ' back, the key no longer refers to a stored row.
                Insert = CType(scCommand.ExecuteScalar, Long)
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            ' Errors are wrapped, and the transaction is neither committed nor rolled back here;
            ' the caller must handle it in either case.
            Throw New ApplicationException("clsDbGoodsDespatched.Insert: Error inserting record to table ""GoodsDespatched"": " & ex.Message, ex)

        End Try

    End Function 'Insert


End Class 'clsDbGoodsDespatched
