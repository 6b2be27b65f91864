' Writes one row into the sOperator table with a parameterized INSERT that always names all six
' columns, with the OperatorID key made on the client rather than by the database. The overloads
' come in three families: ones that open and close their own connection from
' Connection.RalbetoConnectionString, ones that run on an SqlConnection the caller passes in, and
' ones that also enlist the command in the caller's SqlTransaction. Inside a family, a variant
' either makes a new Guid and returns it, takes the key from the caller, or reads the values from
' a clsRalbetoDrsOperator row. The AutoKeys row variants write the new key back into that row.
' Each method rethrows ThreadAbortException unchanged and wraps any other failure in an
' ApplicationException.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbsOperator
#Region "Constants - Table: sOperator"
    ''' <summary>
    ''' Column-name and column-type pairs for sOperator. The row-based methods read drRow.Item by
    ''' these names, so renaming a column here changes which row value is bound. The methods pass
    ''' their own SqlDbType literals to Parameters.Add, so a type change here must be repeated in
    ''' every Parameters.Add call.
    ''' </summary>
    Public Const FieldNameOperatorID As String = "OperatorID"
    ''' <summary>
    ''' uniqueidentifier maps to System.Guid. The keys bound to it come from Guid.NewGuid on the
    ''' client or from the caller, never from the server.
    ''' </summary>
    Public Const FieldTypeOperatorID As SqlDbType = SqlDbType.uniqueidentifier
    Public Const FieldNameEmployeeID As String = "EmployeeID"
    ''' <summary>
    ''' Bound from a Nullable(Of Decimal) in the scalar overloads, where Nothing becomes a database
    ''' NULL.
    ''' </summary>
    Public Const FieldTypeEmployeeID As SqlDbType = SqlDbType.Decimal
    Public Const FieldNameOperatorPassword As String = "OperatorPassword"
    ''' <summary>
    ''' The parameters add no size, so SqlClient infers the length of the NVarChar value from the
    ''' string passed in.
    ''' </summary>
    Public Const FieldTypeOperatorPassword As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameOperatorIsActive As String = "OperatorIsActive"
    ''' <summary>
    ''' Bit takes the Boolean value, so True is stored as 1 and False as 0.
    ''' </summary>
    Public Const FieldTypeOperatorIsActive As SqlDbType = SqlDbType.Bit
    Public Const FieldNameOperatorCreated As String = "OperatorCreated"
    ''' <summary>
    ''' SQL datetime keeps only about 1/300 second, so a value with milliseconds 001 is stored as
    ''' 000. A value outside the datetime range, such as DateTime.MinValue, fails when the command
    ''' runs and comes back as the wrapped ApplicationException.
    ''' </summary>
    Public Const FieldTypeOperatorCreated As SqlDbType = SqlDbType.DateTime
    Public Const FieldNameOperatorModified As String = "OperatorModified"
    ''' <summary>
    ''' None of the methods below set the created or modified time themselves. Both are written
    ''' exactly as the caller or the row supplies them.
    ''' </summary>
    Public Const FieldTypeOperatorModified As SqlDbType = SqlDbType.DateTime
#End Region

#Region "Insert Methods"
    ''' <summary>
    ''' Opens its own connection, makes a new key, inserts the row and returns that key. Each
    ''' Nullable argument that is Nothing is stored as NULL. The caller gets the Guid only if the
    ''' INSERT succeeded; any failure raises an exception instead.
    ''' </summary>
    Friend Shared Function Insert( _
      ByVal decEmployeeID As Nullable(Of Decimal), _
      ByVal strOperatorPassword As String, _
      ByVal blnOperatorIsActive As Nullable(Of Boolean), _
      ByVal dtOperatorCreated As Nullable(Of DateTime), _
      ByVal dtOperatorModified As Nullable(Of DateTime) _
        ) As System.Guid

        ' Everything, including opening the connection, is inside the Try, so a bad connection
        ' string or an unreachable server also comes out as an ApplicationException.
        Try

            ' The column list and the parameter names must stay in step with the Parameters.Add
            ' calls below. An @-name that is used here but never added makes SQL Server reject the
            ' statement.
            Const strSql As String = "INSERT INTO [sOperator] ([OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified]) VALUES (@OperatorID, @EmployeeID, @OperatorPassword, @OperatorIsActive, @OperatorCreated, @OperatorModified)"

            ' The key is made before the connection opens so the same value can be bound as
            ' @OperatorID and then returned. Guid.NewGuid makes duplicates practically impossible,
            ' so no round trip is needed to fetch a key.
            Dim guidOperatorID As Guid = System.Guid.NewGuid

            ' The Using block disposes the connection even when Open or ExecuteNonQuery throws.
            ' Under SqlClient pooling, disposing returns the physical connection to the pool.
            Using cnCurrent As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnCurrent.Open()

                ' The command is disposed before the connection closes, because the inner Using
                ' ends first.
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnCurrent)

                    ' Seconds. If the INSERT is blocked longer, for example by a lock held by
                    ' another transaction, SqlClient raises a timeout SqlException, which the
                    ' Catch below wraps.
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.uniqueidentifier).Value = guidOperatorID
                    ' Is Nothing on a Nullable is true when it has no value. DBNull.Value is
                    ' needed because an SqlParameter whose Value is Nothing is treated as not
                    ' supplied, and the statement would then fail for a missing @EmployeeID.
                    If decEmployeeID Is Nothing Then
                        cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = decEmployeeID
                    End If
                    ' Only a Nothing string becomes NULL. An empty string "" is not Nothing, so it
                    ' is stored as an empty NVarChar, and the text is written as given.
                    If strOperatorPassword Is Nothing Then
                        cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = strOperatorPassword
                    End If
                    ' Nothing gives NULL, so the row's active flag is neither 0 nor 1. Readers of
                    ' the column must handle that third state.
                    If blnOperatorIsActive Is Nothing Then
                        cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = blnOperatorIsActive
                    End If
                    ' Both timestamps follow the same Nothing-to-DBNull rule as the other columns,
                    ' so a row can be inserted with no times at all.
                    If dtOperatorCreated Is Nothing Then
                        cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = dtOperatorCreated
                    End If
                    If dtOperatorModified Is Nothing Then
                        cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = dtOperatorModified
                    End If

                    ' The affected-row count is ignored. A constraint violation, a type conversion
                    ' error or a timeout raises SqlException here and skips the rest of the block.
                    cmdToExecute.ExecuteNonQuery()

                End Using

                ' Closing here hands the connection back to the pool before the key is returned.
                ' If an exception skips this line, the enclosing Using still closes it.
                cnCurrent.Close()
            End Using

            ' Returned only after ExecuteNonQuery finished without throwing, so the key matches a
            ' row that was written.
            Return guidOperatorID

        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown as it is so callers still see a ThreadAbortException and not
            ' an ApplicationException. This Catch must stay above Catch ex As Exception, because
            ' VB uses the first Catch whose type matches.
            Throw

        Catch ex As Exception
            ' The message joins the method name, the table and the original message. The original
            ' exception is kept as InnerException, so the SqlException number stays available to
            ' callers.
            Throw New ApplicationException( _
                  "clsRalbetoDbsOperator.Insert: Error inserting record to table ""sOperator"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same as the key-making overload, except the caller supplies OperatorID and nothing is
    ''' returned. Keeping the key unique is up to the caller.
    ''' </summary>
    Friend Shared Sub Insert( _
      ByVal guidOperatorID As Guid, _
      ByVal decEmployeeID As Nullable(Of Decimal), _
      ByVal strOperatorPassword As String, _
      ByVal blnOperatorIsActive As Nullable(Of Boolean), _
      ByVal dtOperatorCreated As Nullable(Of DateTime), _
      ByVal dtOperatorModified As Nullable(Of DateTime) _
        )

        Try

            Const strSql As String = "INSERT INTO [sOperator] ([OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified]) VALUES (@OperatorID, @EmployeeID, @OperatorPassword, @OperatorIsActive, @OperatorCreated, @OperatorModified)"

            Using cnCurrent As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnCurrent.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnCurrent)

                    cmdToExecute.CommandTimeout = 15
                    ' The Guid is a value type and cannot be Nothing, so this column never gets
                    ' the DBNull branch. Guid.Empty is bound as an ordinary value.
                    cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.uniqueidentifier).Value = guidOperatorID
                    If decEmployeeID Is Nothing Then
                        cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = decEmployeeID
                    End If
                    If strOperatorPassword Is Nothing Then
                        cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = strOperatorPassword
                    End If
                    If blnOperatorIsActive Is Nothing Then
                        cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = blnOperatorIsActive
                    End If
                    If dtOperatorCreated Is Nothing Then
                        cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = dtOperatorCreated
                    End If
                    If dtOperatorModified Is Nothing Then
                        cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = dtOperatorModified
                    End If

                    ' A failure leaves no row behind, because the single INSERT is atomic on its
                    ' own.
                    cmdToExecute.ExecuteNonQuery()

                End Using

                cnCurrent.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                  "clsRalbetoDbsOperator.Insert: Error inserting record to table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Makes a new key and takes the other five values from drRow by column name, using the
    ''' FieldName constants. Any OperatorID already in the row is ignored and then overwritten with
    ''' the new key once the insert succeeds.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDbsOperator.clsRalbetoDrsOperator)

        Try

            Const strSql As String = "INSERT INTO [sOperator] ([OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified]) VALUES (@OperatorID, @EmployeeID, @OperatorPassword, @OperatorIsActive, @OperatorCreated, @OperatorModified)"

            ' Made before the insert so the same value can be bound and then written back to
            ' drRow.
            Dim guidOperatorID As Guid = System.Guid.NewGuid

            Using cnCurrent As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnCurrent.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnCurrent)

                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.uniqueidentifier).Value = guidOperatorID
                    ' Row values are bound without the Nothing-to-DBNull conversion of the scalar
                    ' overloads. A DBNull in the row is therefore stored as NULL, and a value that
                    ' cannot convert to the parameter type fails at ExecuteNonQuery.
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = drRow.Item(FieldNameEmployeeID)
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOperatorPassword)
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameOperatorIsActive)
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = drRow.Item(FieldNameOperatorCreated)
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = drRow.Item(FieldNameOperatorModified)

                    cmdToExecute.ExecuteNonQuery()

                    ' Written back only after ExecuteNonQuery returns, so a failed insert leaves
                    ' the row's previous OperatorID unchanged. It runs before the connection
                    ' closes, but it does not depend on the connection.
                    drRow.Item(clsRalbetoDbsOperator.FieldNameOperatorID) = guidOperatorID

                End Using

                ' The connection goes back to the pool here. The outer Using covers the path where
                ' an exception is thrown.
                cnCurrent.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The prefix names InsertAutoKeys, which tells its failures apart from those of the
            ' Insert overloads.
            Throw New ApplicationException( _
                  "clsRalbetoDbsOperator.InsertAutoKeys: Error inserting record to table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts drRow as it is, OperatorID included, on a connection this method opens and closes
    ''' itself. The row is not changed.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbsOperator.clsRalbetoDrsOperator)

        Try

            Const strSql As String = "INSERT INTO [sOperator] ([OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified]) VALUES (@OperatorID, @EmployeeID, @OperatorPassword, @OperatorIsActive, @OperatorCreated, @OperatorModified)"

            Using cnCurrent As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                cnCurrent.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnCurrent)

                    cmdToExecute.CommandTimeout = 15
                    ' Whatever the row holds for OperatorID is bound. A Guid inserts normally,
                    ' DBNull tries to store a NULL key, and a value that cannot convert to
                    ' uniqueidentifier fails when the command runs.
                    cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.uniqueidentifier).Value = drRow.Item(FieldNameOperatorID)
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = drRow.Item(FieldNameEmployeeID)
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOperatorPassword)
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameOperatorIsActive)
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = drRow.Item(FieldNameOperatorCreated)
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = drRow.Item(FieldNameOperatorModified)

                    ' The row values are not checked before this point, so any bad column value
                    ' shows up only as the wrapped SqlException.
                    cmdToExecute.ExecuteNonQuery()

                End Using

                cnCurrent.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                  "clsRalbetoDbsOperator.Insert: Error inserting record to table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub
    '* * * * * * * * * * * * * * * * * * * * * * * * * * * * * * * *

    Friend Shared Function Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal decEmployeeID As Nullable(Of Decimal), _
      ByVal strOperatorPassword As String, _
      ByVal blnOperatorIsActive As Nullable(Of Boolean), _
      ByVal dtOperatorCreated As Nullable(Of DateTime), _
      ByVal dtOperatorModified As Nullable(Of DateTime) _
        ) As System.Guid

        ' This family runs on scConnection, which the caller owns. The connection must already be
        ' open, since ExecuteNonQuery on a closed connection throws InvalidOperationException,
        ' which becomes an ApplicationException here. It is neither opened nor closed, so several
        ' inserts can share one open connection.
        Try

            Const strSql As String = "INSERT INTO [sOperator] ([OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified]) VALUES (@OperatorID, @EmployeeID, @OperatorPassword, @OperatorIsActive, @OperatorCreated, @OperatorModified)"

            Dim guidOperatorID As Guid = System.Guid.NewGuid

            ' Only the command is disposed when this block ends. scConnection stays open for the
            ' caller.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.uniqueidentifier).Value = guidOperatorID
                ' Same NULL rule as the overloads that own their connection: a Nullable without a
                ' value is bound as DBNull.
                If decEmployeeID Is Nothing Then
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = decEmployeeID
                End If
                If strOperatorPassword Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = strOperatorPassword
                End If
                If blnOperatorIsActive Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = blnOperatorIsActive
                End If
                If dtOperatorCreated Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = dtOperatorCreated
                End If
                If dtOperatorModified Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = dtOperatorModified
                End If

                ' If scConnection has an active local transaction, SqlClient refuses to run a
                ' command that was not given that transaction. In that case use the overloads that
                ' take stTransaction.
                cmdToExecute.ExecuteNonQuery()

            End Using

            ' The key is returned while the caller's connection stays open.
            Return guidOperatorID

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                  "clsRalbetoDbsOperator.Insert: Error inserting record to table ""sOperator"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' The caller supplies both the open connection and the key. Nothing is opened, closed or
    ''' returned.
    ''' </summary>
    Friend Shared Sub Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal guidOperatorID As Guid, _
      ByVal decEmployeeID As Nullable(Of Decimal), _
      ByVal strOperatorPassword As String, _
      ByVal blnOperatorIsActive As Nullable(Of Boolean), _
      ByVal dtOperatorCreated As Nullable(Of DateTime), _
      ByVal dtOperatorModified As Nullable(Of DateTime) _
        )

        Try

            Const strSql As String = "INSERT INTO [sOperator] ([OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified]) VALUES (@OperatorID, @EmployeeID, @OperatorPassword, @OperatorIsActive, @OperatorCreated, @OperatorModified)"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                cmdToExecute.CommandTimeout = 15
                ' Uniqueness is left to the caller. The value is sent exactly as passed.
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.uniqueidentifier).Value = guidOperatorID
                If decEmployeeID Is Nothing Then
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = decEmployeeID
                End If
                If strOperatorPassword Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = strOperatorPassword
                End If
                If blnOperatorIsActive Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = blnOperatorIsActive
                End If
                If dtOperatorCreated Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = dtOperatorCreated
                End If
                If dtOperatorModified Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = dtOperatorModified
                End If

                ' No result comes back from this call. Success is signalled only by returning
                ' without an exception.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                  "clsRalbetoDbsOperator.Insert: Error inserting record to table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Like the row-based overload that opens its own connection, but it runs on the caller's open
    ''' scConnection. A new key is made and written into drRow after a successful insert.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
      ByVal scConnection As SqlConnection, _
      ByVal drRow As clsRalbetoDbsOperator.clsRalbetoDrsOperator _
        )

        Try

            Const strSql As String = "INSERT INTO [sOperator] ([OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified]) VALUES (@OperatorID, @EmployeeID, @OperatorPassword, @OperatorIsActive, @OperatorCreated, @OperatorModified)"

            ' Any OperatorID already in drRow is not read. This value replaces it after the
            ' insert.
            Dim guidOperatorID As Guid = System.Guid.NewGuid

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.uniqueidentifier).Value = guidOperatorID
                ' Values go through as the row holds them, so DBNull in the row becomes NULL in
                ' the table.
                cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = drRow.Item(FieldNameEmployeeID)
                cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOperatorPassword)
                cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameOperatorIsActive)
                cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = drRow.Item(FieldNameOperatorCreated)
                cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = drRow.Item(FieldNameOperatorModified)

                cmdToExecute.ExecuteNonQuery()

                ' Runs only when ExecuteNonQuery did not throw, so drRow and the table agree on
                ' the key.
                drRow.Item(clsRalbetoDbsOperator.FieldNameOperatorID) = guidOperatorID

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                  "clsRalbetoDbsOperator.InsertAutoKeys: Error inserting record to table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts drRow with its own OperatorID on the caller's open scConnection. The connection
    ''' stays open and the row is not changed.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
      ByVal scConnection As SqlConnection, _
      ByVal drRow As clsRalbetoDbsOperator.clsRalbetoDrsOperator _
        )

        Try

            Const strSql As String = "INSERT INTO [sOperator] ([OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified]) VALUES (@OperatorID, @EmployeeID, @OperatorPassword, @OperatorIsActive, @OperatorCreated, @OperatorModified)"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                cmdToExecute.CommandTimeout = 15
                ' The key comes from the row, so the caller must have set a unique Guid there
                ' before the call.
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.uniqueidentifier).Value = drRow.Item(FieldNameOperatorID)
                cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = drRow.Item(FieldNameEmployeeID)
                cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOperatorPassword)
                cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = drRow.Item(FieldNameOperatorIsActive)
                cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = drRow.Item(FieldNameOperatorCreated)
                cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = drRow.Item(FieldNameOperatorModified)

                ' Failures reach the caller as ApplicationException, with the SqlException as the
                ' inner exception.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                  "clsRalbetoDbsOperator.Insert: Error inserting record to table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub
    '* * * * * * * * * * * * * * * * * * * * * * * * * * * * * * * * *

    Friend Shared Function Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal decEmployeeID As Nullable(Of Decimal), _
      ByVal strOperatorPassword As String, _
      ByVal blnOperatorIsActive As Nullable(Of Boolean), _
      ByVal dtOperatorCreated As Nullable(Of DateTime), _
      ByVal dtOperatorModified As Nullable(Of DateTime) _
        ) As System.Guid

        ' Runs inside the caller's transaction on scConnection. stTransaction must belong to that
        ' connection, or SqlClient rejects the command. The row exists for other sessions only
        ' once the caller commits. Commit and rollback are both left to the caller.
        Try

            Const strSql As String = "INSERT INTO [sOperator] ([OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified]) VALUES (@OperatorID, @EmployeeID, @OperatorPassword, @OperatorIsActive, @OperatorCreated, @OperatorModified)"

            ' The key is made on the client, so the caller knows it before committing. If the
            ' transaction rolls back, the returned Guid matches no stored row.
            Dim guidOperatorID As Guid = System.Guid.NewGuid

            ' Passing stTransaction to the SqlCommand enlists the INSERT in that transaction. This
            ' is required when the connection has an open local transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                ' While the transaction is open, locks taken by this INSERT are held until commit
                ' or rollback. Other sessions reading the table may wait on them.
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.uniqueidentifier).Value = guidOperatorID
                If decEmployeeID Is Nothing Then
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = decEmployeeID
                End If
                If strOperatorPassword Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = strOperatorPassword
                End If
                If blnOperatorIsActive Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = blnOperatorIsActive
                End If
                If dtOperatorCreated Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = dtOperatorCreated
                End If
                If dtOperatorModified Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = dtOperatorModified
                End If

                ' An error here does not roll back stTransaction. The caller decides whether to
                ' roll back after catching the ApplicationException.
                cmdToExecute.ExecuteNonQuery()

            End Using

            ' Returned whether or not the caller later commits. The row is permanent only after
            ' commit.
            Return guidOperatorID

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Same wrapping as the other overloads, so the caller's rollback logic can catch
            ' ApplicationException and inspect InnerException.
            Throw New ApplicationException( _
                  "clsRalbetoDbsOperator.Insert: Error inserting record to table ""sOperator"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Like the transactional overload that makes its own key, but with OperatorID from the caller.
    ''' Useful when the same key must also go into other rows written in the same transaction before
    ''' the commit.
    ''' </summary>
    Friend Shared Sub Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal guidOperatorID As Guid, _
      ByVal decEmployeeID As Nullable(Of Decimal), _
      ByVal strOperatorPassword As String, _
      ByVal blnOperatorIsActive As Nullable(Of Boolean), _
      ByVal dtOperatorCreated As Nullable(Of DateTime), _
      ByVal dtOperatorModified As Nullable(Of DateTime) _
        )

        Try

            Const strSql As String = "INSERT INTO [sOperator] ([OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified]) VALUES (@OperatorID, @EmployeeID, @OperatorPassword, @OperatorIsActive, @OperatorCreated, @OperatorModified)"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 15
                ' The caller's Guid is bound unchanged. Inside the transaction, a second insert
                ' with the same key fails only if the table enforces uniqueness.
                cmdToExecute.Parameters.Add("@OperatorID", SqlDbType.uniqueidentifier).Value = guidOperatorID
                If decEmployeeID Is Nothing Then
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Decimal).Value = decEmployeeID
                End If
                If strOperatorPassword Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorPassword", SqlDbType.NVarChar).Value = strOperatorPassword
                End If
                If blnOperatorIsActive Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorIsActive", SqlDbType.Bit).Value = blnOperatorIsActive
                End If
                If dtOperatorCreated Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorCreated", SqlDbType.DateTime).Value = dtOperatorCreated
                End If
                If dtOperatorModified Is Nothing Then
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@OperatorModified", SqlDbType.DateTime).Value = dtOperatorModified
                End If

                ' The insert is part of stTransaction. A later rollback by the caller removes it
                ' together with the transaction's other work.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The transaction is left as it is on failure. Ending it remains the caller's job.
            Throw New ApplicationException( _
                  "clsRalbetoDbsOperator.Insert: Error inserting record to table ""sOperator"": " & ex.Message, ex)

        End Try

    End Sub
#End Region


End Class
