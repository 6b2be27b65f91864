' Writes and reads rows of the CreditLines table through SqlClient commands, moving values between
' a clsRalbetoDrCreditLines row, separate arguments or caller-built SqlParameters and
' parameterised INSERT, UPDATE and SELECT statements. Both insert methods run only on a connection
' and transaction the caller supplies. The Update overloads come in three families: ones that open
' and close their own connection from Connection.RalbetoConnectionString, ones that use a caller's
' connection, and ones that also enlist in a caller's transaction. Each Update matches one row by
' CreditLineID and writes either all six non-key columns or, in the ParamArray forms, only the
' columns named by the given parameters. GetDataRow fills a clsRalbetoDtCreditLines from the whole
' table and returns its first row or Nothing. Every method sets a 15-second command timeout, lets
' ThreadAbortException pass unchanged and rewraps any other error in an ApplicationException that
' keeps the original as InnerException.
Partial Friend NotInheritable Class clsRalbetoDbCreditLines

#Region "Constants"

#End Region

#Region "Insert"

    ''' <summary>
    ''' Inserts drRow's six data columns and leaves CreditLineID for the database to generate, then
    ''' reads the generated key back into drRow, so after a successful call the caller's row carries
    ''' its new key. Both commands run on the caller's connection and transaction, which must
    ''' already be open and begun; nothing is committed or rolled back here.
    ''' </summary>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDrCreditLines)

        Try

            ' CreditLineID is left out of the column list, so the key is the one the server
            ' assigns rather than any value already in drRow.
            Const SQL As String = "INSERT INTO [CreditLines] " & _
             "([CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], " & _
             "[AcceptedLineTotalExTax]) VALUES (@CreditID, @ProductID, @RequestedQuantity, @RequestedLineTotalExTax, " & _
             "@AcceptedQuantity, @AcceptedLineTotalExTax)"

            ' Passing stTransaction enlists the insert in the caller's transaction; if the caller
            ' later rolls back, the row disappears but drRow keeps the key written below.
            Using cmdInsert As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)

                ' Seconds to wait before the command gives up with a SqlException, which the outer
                ' Catch rewraps.
                cmdInsert.CommandTimeout = 15

                ' Each value is taken from drRow as an Object and sent as is, so a field holding
                ' DBNull is written as SQL NULL and the table's own constraints decide whether
                ' that is accepted.
                cmdInsert.Parameters.Add("@CreditID", Data.SqlDbType.Int).Value = drRow(FieldNameCreditID)
                cmdInsert.Parameters.Add("@ProductID", Data.SqlDbType.Int).Value = drRow(FieldNameProductID)
                cmdInsert.Parameters.Add("@RequestedQuantity", Data.SqlDbType.Decimal).Value = drRow(FieldNameRequestedQuantity)
                cmdInsert.Parameters.Add("@RequestedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                 drRow(FieldNameRequestedLineTotalExTax)
                cmdInsert.Parameters.Add("@AcceptedQuantity", Data.SqlDbType.Decimal).Value = drRow(FieldNameAcceptedQuantity)
                cmdInsert.Parameters.Add("@AcceptedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                 drRow(FieldNameAcceptedLineTotalExTax)

                ' Must finish before the identity query, because @@Identity reports the last
                ' identity value generated in this session, here the one this INSERT produced.
                cmdInsert.ExecuteNonQuery()

            End Using

            ' Uses the same connection and transaction as the insert; on another connection the
            ' session would differ and the value would not be this insert's key.
            Using cmdSelectIdent As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                cmdSelectIdent.CommandTimeout = 15

                ' Example: if the server assigned 42 to the new row, ExecuteScalar returns 42 and
                ' drRow's CreditLineID field becomes 42 for the caller to use, for example as a
                ' foreign key in later inserts in the same transaction.
                drRow(FieldNameCreditLineID) = cmdSelectIdent.ExecuteScalar
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not disguised as an ApplicationException
            ' like the other failures below.
            Throw

        Catch ex As Exception
            ' The message names the method and table and appends the inner message; the original
            ' exception rides along as InnerException for the full stack.
            Throw New ApplicationException("clsRalbetoDbCreditLines" & ".InsertAutoKeys: Error inserting record to table """ & "CreditLines" & """: " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts drRow including its CreditLineID, for cases where the key is already known, and
    ''' reads nothing back. Runs on the caller's open connection inside the caller's transaction.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDrCreditLines)

        Try

            ' Unlike InsertAutoKeys the key column is listed, so the server stores the key value
            ' drRow supplies instead of generating one.
            Const SQL As String = "INSERT INTO [CreditLines] " & _
             "([CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], " & _
             "[AcceptedLineTotalExTax]) VALUES (@CreditLineID, @CreditID, @ProductID, @RequestedQuantity, " & _
             "@RequestedLineTotalExTax, @AcceptedQuantity, @AcceptedLineTotalExTax)"

            Using cmdInsert As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)

                cmdInsert.CommandTimeout = 15

                ' The key comes from drRow; a value already used by another row makes the INSERT
                ' fail, and that failure arrives here rewrapped by the Catch below.
                cmdInsert.Parameters.Add("@CreditLineID", Data.SqlDbType.Int).Value = drRow(FieldNameCreditLineID)
                cmdInsert.Parameters.Add("@CreditID", Data.SqlDbType.Int).Value = drRow(FieldNameCreditID)
                cmdInsert.Parameters.Add("@ProductID", Data.SqlDbType.Int).Value = drRow(FieldNameProductID)
                cmdInsert.Parameters.Add("@RequestedQuantity", Data.SqlDbType.Decimal).Value = drRow(FieldNameRequestedQuantity)
                cmdInsert.Parameters.Add("@RequestedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                 drRow(FieldNameRequestedLineTotalExTax)
                cmdInsert.Parameters.Add("@AcceptedQuantity", Data.SqlDbType.Decimal).Value = drRow(FieldNameAcceptedQuantity)
                cmdInsert.Parameters.Add("@AcceptedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                 drRow(FieldNameAcceptedLineTotalExTax)

                ' A single statement with no follow-up query, since drRow already holds its key.
                cmdInsert.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines" & ".Insert: Error inserting record to table """ & "CreditLines" & """: " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Update"

    ' Update record with each field value passed
    Friend Shared Sub Update(ByVal intCreditLineID As Integer, ByVal intCreditID As Integer, _
     ByVal intProductID As Integer, ByVal decRequestedQuantity As Decimal, ByVal decRequestedLineTotalExTax As Decimal, _
     ByVal decAcceptedQuantity As Decimal?, ByVal decAcceptedLineTotalExTax As Decimal?)

        ' Overwrites every non-key column of the row whose CreditLineID equals intCreditLineID,
        ' using its own short-lived connection. If no row has that key the UPDATE affects nothing
        ' and no error is raised, because the affected-row count is not checked.
        Try

            Const SQL As String = "UPDATE [CreditLines] SET [CreditID] = @CreditID, [ProductID] = @ProductID, " & _
             "[RequestedQuantity] = @RequestedQuantity, [RequestedLineTotalExTax] = @RequestedLineTotalExTax, " & _
             "[AcceptedQuantity] = @AcceptedQuantity, [AcceptedLineTotalExTax] = @AcceptedLineTotalExTax " & _
             "WHERE [CreditLineID] = @CreditLineID"

            ' Opens a fresh connection per call, so this update is not part of any transaction a
            ' caller may hold on another connection.
            Using cnUpdate As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                cnUpdate.Open()

                Using cmdUpdate As New SqlClient.SqlCommand(SQL, cnUpdate)

                    cmdUpdate.CommandTimeout = 15

                    ' The key is used only in the WHERE clause; CreditLineID itself is never
                    ' changed by this statement.
                    cmdUpdate.Parameters.Add("@CreditLineID", Data.SqlDbType.Int).Value = intCreditLineID
                    cmdUpdate.Parameters.Add("@CreditID", Data.SqlDbType.Int).Value = intCreditID
                    cmdUpdate.Parameters.Add("@ProductID", Data.SqlDbType.Int).Value = intProductID
                    cmdUpdate.Parameters.Add("@RequestedQuantity", Data.SqlDbType.Decimal).Value = _
                     decRequestedQuantity
                    cmdUpdate.Parameters.Add("@RequestedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                     decRequestedLineTotalExTax

                    ' A Nullable with no value would box to Nothing, and a parameter whose Value
                    ' is Nothing is not sent at all, so DBNull.Value is used to store SQL NULL.
                    ' Example: decAcceptedQuantity = Nothing stores NULL, while 12.5 stores 12.5.
                    If decAcceptedQuantity Is Nothing Then
                        cmdUpdate.Parameters.Add("@AcceptedQuantity", Data.SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdUpdate.Parameters.Add("@AcceptedQuantity", Data.SqlDbType.Decimal).Value = decAcceptedQuantity
                    End If
                    If decAcceptedLineTotalExTax Is Nothing Then
                        cmdUpdate.Parameters.Add("@AcceptedLineTotalExTax", Data.SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdUpdate.Parameters.Add("@AcceptedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                         decAcceptedLineTotalExTax
                    End If

                    ' Runs the single UPDATE; an error from the server, such as a timeout or
                    ' constraint violation, leaves this block and is rewrapped below.
                    cmdUpdate.ExecuteNonQuery()

                End Using

                ' Skipped if an exception is thrown above, but the enclosing Using still disposes
                ' the connection in that case.
                cnUpdate.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines" & ".Update: Error updating record in table """ & "CreditLines" & """: " & ex.Message, ex)

        End Try

    End Sub

    ' Update when passed a DataRow
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrCreditLines)

        ' Same full-row update as the field-value overload, but every value, the key included, is
        ' read from drRow, on a connection opened and closed here.
        Try

            Const SQL As String = "UPDATE [CreditLines] SET [CreditID] = @CreditID, [ProductID] = @ProductID, " & _
             "[RequestedQuantity] = @RequestedQuantity, [RequestedLineTotalExTax] = @RequestedLineTotalExTax, " & _
             "[AcceptedQuantity] = @AcceptedQuantity, [AcceptedLineTotalExTax] = @AcceptedLineTotalExTax WHERE " & _
             "[CreditLineID] = @CreditLineID"

            Using cnUpdate As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                cnUpdate.Open()

                Using cmdUpdate As New SqlClient.SqlCommand(SQL, cnUpdate)

                    cmdUpdate.CommandTimeout = 15

                    ' drRow's CreditLineID selects the row to change; the key field itself is not
                    ' written back.
                    cmdUpdate.Parameters.Add("@CreditLineID", Data.SqlDbType.Int).Value = drRow(FieldNameCreditLineID)
                    cmdUpdate.Parameters.Add("@CreditID", Data.SqlDbType.Int).Value = drRow(FieldNameCreditID)
                    cmdUpdate.Parameters.Add("@ProductID", Data.SqlDbType.Int).Value = drRow(FieldNameProductID)
                    cmdUpdate.Parameters.Add("@RequestedQuantity", Data.SqlDbType.Decimal).Value = drRow(FieldNameRequestedQuantity)
                    cmdUpdate.Parameters.Add("@RequestedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                     drRow(FieldNameRequestedLineTotalExTax)
                    cmdUpdate.Parameters.Add("@AcceptedQuantity", Data.SqlDbType.Decimal).Value = drRow(FieldNameAcceptedQuantity)
                    cmdUpdate.Parameters.Add("@AcceptedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                     drRow(FieldNameAcceptedLineTotalExTax)

                    ' No check of rows affected, so a drRow whose key matches no row in the table
                    ' updates nothing without error.
                    cmdUpdate.ExecuteNonQuery()

                End Using

                cnUpdate.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines" & ".Update: Error updating record in table """ & "CreditLines" & """: " & ex.Message, ex)

        End Try

    End Sub

    ' Update selected fields 
    Friend Shared Sub Update(ByVal intCreditLineID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Builds the SET clause at run time from the names of the supplied parameters, so callers
        ' change only the columns they pass and leave the rest as stored, using a connection
        ' opened here.
        Dim strSQL As String 'SQL statement

        Dim astrSetValues As New Generic.List(Of String) 'The set values to be inserted

        Try

            'Loop thru each Sql parameter creating the Sql statement
            For Each spCurrent In aspParams

                'Ensure parameter name has the leading "@"
                If Not spCurrent.ParameterName.StartsWith("@") _
                 Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                 spCurrent.ParameterName)

                ' Example: a parameter named "@AcceptedQuantity" yields "[AcceptedQuantity] =
                ' @AcceptedQuantity"; TrimStart removes every leading "@", so "@@X" would yield
                ' "[X] = @@X".
                astrSetValues.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & _
                 spCurrent.ParameterName)

            Next

            'Create the Sql statement
            strSQL = "UPDATE [CreditLines] SET " & String.Join(", ", astrSetValues.ToArray) & _
             " WHERE [CreditLineID] = @CreditLineID"

            ' Reached only once every parameter name has passed the "@" check; if the array is
            ' empty the SET list is empty, the server rejects the statement and the error is
            ' rewrapped below.
            Using cnUpdate As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                cnUpdate.Open()

                Using cmdUpdate As New SqlClient.SqlCommand(strSQL, cnUpdate)

                    cmdUpdate.CommandTimeout = 15

                    ' The key parameter is added here by this method, so it is not among the
                    ' caller's parameters and the WHERE clause always binds to intCreditLineID.
                    cmdUpdate.Parameters.Add("@CreditLineID", Data.SqlDbType.Int).Value = intCreditLineID
                    ' The caller's SqlParameter objects are added as given, with their own types
                    ' and values; a parameter that already belongs to another command's collection
                    ' makes AddRange throw.
                    cmdUpdate.Parameters.AddRange(aspParams)

                    ' Changes only the listed columns of the row with the given key; a key that
                    ' matches no row changes nothing.
                    cmdUpdate.ExecuteNonQuery()

                End Using

                cnUpdate.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines" & ".Update: Error updating record in table """ & _
             "CreditLines" & """: " & ex.Message, ex)

        End Try

    End Sub

    ' Update when passed an SqlConnection and each field value 
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intCreditLineID As Integer, _
     ByVal intCreditID As Integer, ByVal intProductID As Integer, ByVal decRequestedQuantity As Decimal, _
     ByVal decRequestedLineTotalExTax As Decimal, ByVal decAcceptedQuantity As Decimal?, _
     ByVal decAcceptedLineTotalExTax As Decimal?)

        ' Full-field update on a connection the caller owns, which must already be open; the
        ' connection is neither opened nor closed here.
        Try

            Const SQL As String = "UPDATE [CreditLines] SET [CreditID] = @CreditID, [ProductID] = @ProductID, " & _
             "[RequestedQuantity] = @RequestedQuantity, [RequestedLineTotalExTax] = @RequestedLineTotalExTax, " & _
             "[AcceptedQuantity] = @AcceptedQuantity, [AcceptedLineTotalExTax] = @AcceptedLineTotalExTax " & _
             "WHERE [CreditLineID] = @CreditLineID"

            ' No transaction is given, so if scConnection has a pending local transaction the
            ' command is refused and the error is rewrapped below.
            Using cmdUpdate As New SqlClient.SqlCommand(SQL, scConnection)

                cmdUpdate.CommandTimeout = 15

                cmdUpdate.Parameters.Add("@CreditLineID", Data.SqlDbType.Int).Value = intCreditLineID
                cmdUpdate.Parameters.Add("@CreditID", Data.SqlDbType.Int).Value = intCreditID
                cmdUpdate.Parameters.Add("@ProductID", Data.SqlDbType.Int).Value = intProductID
                cmdUpdate.Parameters.Add("@RequestedQuantity", Data.SqlDbType.Decimal).Value = decRequestedQuantity
                cmdUpdate.Parameters.Add("@RequestedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                 decRequestedLineTotalExTax

                ' As in the first overload, a missing value becomes DBNull.Value so the column is
                ' set to SQL NULL rather than the parameter being left out.
                If decAcceptedQuantity Is Nothing Then
                    cmdUpdate.Parameters.Add("@AcceptedQuantity", Data.SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@AcceptedQuantity", Data.SqlDbType.Decimal).Value = decAcceptedQuantity
                End If
                If decAcceptedLineTotalExTax Is Nothing Then
                    cmdUpdate.Parameters.Add("@AcceptedLineTotalExTax", Data.SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@AcceptedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                     decAcceptedLineTotalExTax
                End If

                ' Executes on the caller's connection; the caller decides when that connection is
                ' closed.
                cmdUpdate.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines" & ".Update: Error updating record in table """ & "CreditLines" & """: " & ex.Message, ex)

        End Try

    End Sub

    ' Update when passed an SqlConnection and DataRow
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDrCreditLines)

        ' Row-based update on the caller's already open connection, with no transaction attached
        ' to the command.
        Try

            Const SQL As String = "UPDATE [CreditLines] SET [CreditID] = @CreditID, [ProductID] = @ProductID, " & _
             "[RequestedQuantity] = @RequestedQuantity, [RequestedLineTotalExTax] = @RequestedLineTotalExTax, " & _
             "[AcceptedQuantity] = @AcceptedQuantity, [AcceptedLineTotalExTax] = @AcceptedLineTotalExTax " & _
             "WHERE [CreditLineID] = @CreditLineID"

            Using cmdUpdate As New SqlClient.SqlCommand(SQL, scConnection)

                cmdUpdate.CommandTimeout = 15

                ' As in the other DataRow forms, each value is taken from drRow unchanged, so a
                ' DBNull field writes NULL.
                cmdUpdate.Parameters.Add("@CreditLineID", Data.SqlDbType.Int).Value = drRow(FieldNameCreditLineID)
                cmdUpdate.Parameters.Add("@CreditID", Data.SqlDbType.Int).Value = drRow(FieldNameCreditID)
                cmdUpdate.Parameters.Add("@ProductID", Data.SqlDbType.Int).Value = drRow(FieldNameProductID)
                cmdUpdate.Parameters.Add("@RequestedQuantity", Data.SqlDbType.Decimal).Value = drRow(FieldNameRequestedQuantity)
                cmdUpdate.Parameters.Add("@RequestedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                 drRow(FieldNameRequestedLineTotalExTax)
                cmdUpdate.Parameters.Add("@AcceptedQuantity", Data.SqlDbType.Decimal).Value = drRow(FieldNameAcceptedQuantity)
                cmdUpdate.Parameters.Add("@AcceptedLineTotalExTax", Data.SqlDbType.Decimal).Value = drRow(FieldNameAcceptedLineTotalExTax)

                ' Single UPDATE with no check of rows affected.
                cmdUpdate.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines" & ".Update: Error updating record in table """ & "CreditLines" & """: " & ex.Message, ex)

        End Try

    End Sub

    'Update selected fields 
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal intCreditLineID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Selected-column update like the earlier ParamArray overload, but run on the caller's
        ' open connection instead of one opened here.
        Dim strSQL As String 'SQL statement

        Dim astrSetValues As New Generic.List(Of String) 'The set values to be inserted

        Try

            'Loop thru each Sql parameter creating the Sql statement
            For Each spCurrent In aspParams

                'Ensure parameter name has the leading "@"
                If Not spCurrent.ParameterName.StartsWith("@") _
                 Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                 spCurrent.ParameterName)

                ' Same name-to-column rule: "@ProductID" becomes "[ProductID] = @ProductID", with
                ' all leading "@" characters stripped for the column part.
                astrSetValues.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & _
                 spCurrent.ParameterName)

            Next

            'Create the Sql statement
            strSQL = "UPDATE [CreditLines] SET " & String.Join(", ", astrSetValues.ToArray) & _
             " WHERE [CreditLineID] = @CreditLineID"

            ' The dynamic statement contains only parameter placeholders in its SET list, so the
            ' values travel as parameters and are never written into the SQL text.
            Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdUpdate.CommandTimeout = 15

                cmdUpdate.Parameters.Add("@CreditLineID", Data.SqlDbType.Int).Value = intCreditLineID
                ' Each caller SqlParameter must not already be held by another command's parameter
                ' collection, or AddRange throws.
                cmdUpdate.Parameters.AddRange(aspParams)

                cmdUpdate.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines" & ".Update: Error updating record in table """ & _
             "CreditLines" & """: " & ex.Message, ex)

        End Try

    End Sub

    ' Update when passed an SqlConnection, SqlTransaction and each field value 
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCreditLineID As Integer, _
     ByVal intCreditID As Integer, ByVal intProductID As Integer, ByVal decRequestedQuantity As Decimal, _
     ByVal decRequestedLineTotalExTax As Decimal, ByVal decAcceptedQuantity As Decimal?, _
     ByVal decAcceptedLineTotalExTax As Decimal?)

        ' Full-field update on the caller's open connection, enlisted in the caller's transaction,
        ' so the change commits or rolls back with the rest of that transaction.
        Try

            Const SQL As String = "UPDATE [CreditLines] SET [CreditID] = @CreditID, [ProductID] = @ProductID, " & _
             "[RequestedQuantity] = @RequestedQuantity, [RequestedLineTotalExTax] = @RequestedLineTotalExTax, " & _
             "[AcceptedQuantity] = @AcceptedQuantity, [AcceptedLineTotalExTax] = @AcceptedLineTotalExTax " & _
             "WHERE [CreditLineID] = @CreditLineID"

            ' stTransaction must belong to scConnection; the caller keeps ownership and ends the
            ' transaction.
            Using cmdUpdate As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)

                cmdUpdate.CommandTimeout = 15

                cmdUpdate.Parameters.Add("@CreditLineID", Data.SqlDbType.Int).Value = intCreditLineID
                cmdUpdate.Parameters.Add("@CreditID", Data.SqlDbType.Int).Value = intCreditID
                cmdUpdate.Parameters.Add("@ProductID", Data.SqlDbType.Int).Value = intProductID
                cmdUpdate.Parameters.Add("@RequestedQuantity", Data.SqlDbType.Decimal).Value = decRequestedQuantity
                cmdUpdate.Parameters.Add("@RequestedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                 decRequestedLineTotalExTax

                ' Nothing is sent as DBNull.Value so the column becomes SQL NULL; a present value
                ' such as 3.25 is stored as 3.25.
                If decAcceptedQuantity Is Nothing Then
                    cmdUpdate.Parameters.Add("@AcceptedQuantity", Data.SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@AcceptedQuantity", Data.SqlDbType.Decimal).Value = decAcceptedQuantity
                End If
                If decAcceptedLineTotalExTax Is Nothing Then
                    cmdUpdate.Parameters.Add("@AcceptedLineTotalExTax", Data.SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@AcceptedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                     decAcceptedLineTotalExTax
                End If

                ' The update becomes permanent only when the caller commits stTransaction.
                cmdUpdate.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines" & ".Update: Error updating record in table """ & "CreditLines" & """: " & ex.Message, ex)

        End Try

    End Sub

    ' Update when passed an SqlConnection, SqlTransaction and DataRow
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDrCreditLines)

        ' Row-based update on the caller's open connection inside the caller's transaction, with
        ' every value and the key taken from drRow.
        Try

            Const SQL As String = "UPDATE [CreditLines] SET [CreditID] = @CreditID, [ProductID] = @ProductID, " & _
             "[RequestedQuantity] = @RequestedQuantity, [RequestedLineTotalExTax] = @RequestedLineTotalExTax, " & _
             "[AcceptedQuantity] = @AcceptedQuantity, [AcceptedLineTotalExTax] = @AcceptedLineTotalExTax " & _
             "WHERE [CreditLineID] = @CreditLineID"

            Using cmdUpdate As New SqlClient.SqlCommand(SQL, scConnection, stTransaction)

                cmdUpdate.CommandTimeout = 15

                ' drRow's CreditLineID chooses the row; the other six fields overwrite that row's
                ' columns.
                cmdUpdate.Parameters.Add("@CreditLineID", Data.SqlDbType.Int).Value = drRow(FieldNameCreditLineID)
                cmdUpdate.Parameters.Add("@CreditID", Data.SqlDbType.Int).Value = drRow(FieldNameCreditID)
                cmdUpdate.Parameters.Add("@ProductID", Data.SqlDbType.Int).Value = drRow(FieldNameProductID)
                cmdUpdate.Parameters.Add("@RequestedQuantity", Data.SqlDbType.Decimal).Value = drRow(FieldNameRequestedQuantity)
                cmdUpdate.Parameters.Add("@RequestedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                 drRow(FieldNameRequestedLineTotalExTax)
                cmdUpdate.Parameters.Add("@AcceptedQuantity", Data.SqlDbType.Decimal).Value = drRow(FieldNameAcceptedQuantity)
                cmdUpdate.Parameters.Add("@AcceptedLineTotalExTax", Data.SqlDbType.Decimal).Value = _
                 drRow(FieldNameAcceptedLineTotalExTax)

                ' Uncommitted until the caller commits stTransaction; a rollback restores the
                ' previous column values.
                cmdUpdate.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines" & ".Update: Error updating record in table """ & "CreditLines" & """: " & ex.Message, ex)

        End Try

    End Sub

    'Update selected fields 
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCreditLineID As Integer, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Selected-column update inside the caller's transaction, building the SET list from the
        ' given parameter names as the other ParamArray forms do.
        Dim strSQL As String 'SQL statement

        Dim astrSetValues As New Generic.List(Of String) 'The set values to be inserted

        Try

            'Loop thru each Sql parameter creating the Sql statement
            For Each spCurrent In aspParams

                'Ensure parameter name has the leading "@"
                If Not spCurrent.ParameterName.StartsWith("@") _
                Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                 spCurrent.ParameterName)

                ' Example: parameters "@AcceptedQuantity" and "@AcceptedLineTotalExTax" give
                ' "[AcceptedQuantity] = @AcceptedQuantity, [AcceptedLineTotalExTax] =
                ' @AcceptedLineTotalExTax" once joined below.
                astrSetValues.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & _
                 spCurrent.ParameterName)

            Next

            'Create the Sql statement
            strSQL = "UPDATE [CreditLines] SET " & String.Join(", ", astrSetValues.ToArray) & _
             " WHERE [CreditLineID] = @CreditLineID"

            ' Both the caller's connection and transaction are attached, so these partial changes
            ' share the fate of the rest of that transaction.
            Using cmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdUpdate.CommandTimeout = 15

                cmdUpdate.Parameters.Add("@CreditLineID", Data.SqlDbType.Int).Value = intCreditLineID
                ' The caller's parameters, with their own types and values, are appended after the
                ' key parameter.
                cmdUpdate.Parameters.AddRange(aspParams)

                cmdUpdate.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines" & ".Update: Error updating record in table """ & _
             "CreditLines" & """: " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Get"

    ' Get row from table, using default ordering
    ' NOTE: Returned DataRow will be Nothing if there was no data
    Friend Shared Function GetDataRow() As clsRalbetoDrCreditLines

        ' Stays Nothing unless the query returns at least one row, which gives the function its
        ' Nothing result on an empty table.
        Dim drRow As clsRalbetoDrCreditLines = Nothing ' Data row reference

        Try

            ' No WHERE or ORDER BY clause, so every row is read and which row comes first is
            ' whatever order the server returns.
            Const SQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], " & _
             "[RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"

            ' Opens its own connection, so the read is independent of any caller's transaction.
            Using cnSelect As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                cnSelect.Open()

                Using cmdSelect As New SqlClient.SqlCommand(SQL, cnSelect)

                    cmdSelect.CommandTimeout = 15

                    ' The adapter uses the open connection as given, runs cmdSelect and loads its
                    ' results.
                    Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                        Using dt As New clsRalbetoDtCreditLines

                            ' Loads every row of the table into the typed table, although only the
                            ' first row is handed back.
                            daSelect.Fill(dt)

                            ' Rows.Count of 0 leaves drRow as Nothing. The cast assumes the typed
                            ' table creates rows of clsRalbetoDrCreditLines.
                            If dt.Rows.Count > 0 Then drRow = CType(dt.Rows(0), clsRalbetoDrCreditLines)

                        End Using

                    End Using

                End Using

                ' Skipped if an exception is thrown above, but the Using still disposes the
                ' connection.
                cnSelect.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines" & ".GetDataRow: Error retrieving data from table """ & _
             "CreditLines" & """: " & ex.Message, ex)

        End Try

        ' Returns the first row read or Nothing; callers must test for Nothing before reading
        ' fields.
        Return drRow

    End Function

#End Region

End Class
