' Writes rows of the GiftCardLog table through parameterized INSERT and UPDATE statements, with
' each statement run once per call by ExecuteNonQuery. Each operation comes in three connection
' modes: open and close a private connection from modGlobals.Connection.PcsConnectionString, run
' on an open connection the caller supplies, or run on a caller's connection inside the caller's
' SqlTransaction. Values arrive either as typed arguments, with the two amounts as nullable
' decimals mapped to DBNull, or read from a clsDrGiftCardLog through the FieldName constants. A
' ThreadAbortException is rethrown as is, and every other failure is wrapped in an
' ApplicationException naming the method and table.
Option Explicit On
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbGiftCardLog

#Region "Constants"

    ''' <summary>
    ''' Each column has a pair of constants: the FieldName string is the key that the drRow-based
    ''' methods pass to the row's indexer, and the FieldType value gives the column's SQL type.
    ''' </summary>
    Public Const FieldNameGiftCardLogID As String = "GiftCardLogID"
    ''' <summary>
    ''' The parameters below state their SqlDbType as literals, so a change to one of these type
    ''' constants does not change any command built in this class.
    ''' </summary>
    Public Const FieldTypeGiftCardLogID As SqlDbType = Data.SqlDbType.UniqueIdentifier

    Public Const FieldNameGiftCardID As String = "GiftCardID"
    Public Const FieldTypeGiftCardID As SqlDbType = Data.SqlDbType.Int

    Public Const FieldNameTimestampUTC As String = "TimestampUTC"
    Public Const FieldTypeTimestampUTC As SqlDbType = Data.SqlDbType.DateTime2

    Public Const FieldNameOperation As String = "Operation"
    Public Const FieldTypeOperation As SqlDbType = Data.SqlDbType.VarChar

    ''' <summary>
    ''' AmountAdded and AmountDeducted are the columns that the argument-based overloads can set to
    ''' NULL, when the matching Decimal? argument has no value; NewBalance is always given a value
    ''' by those overloads.
    ''' </summary>
    Public Const FieldNameAmountAdded As String = "AmountAdded"
    Public Const FieldTypeAmountAdded As SqlDbType = Data.SqlDbType.Decimal

    Public Const FieldNameAmountDeducted As String = "AmountDeducted"
    Public Const FieldTypeAmountDeducted As SqlDbType = Data.SqlDbType.Decimal

    Public Const FieldNameNewBalance As String = "NewBalance"
    Public Const FieldTypeNewBalance As SqlDbType = Data.SqlDbType.Decimal

#End Region 'Constants

    ''' <summary>
    ''' Inserts one log row on a connection it opens and closes itself, so the insert commits on its
    ''' own and cannot be joined to any transaction the caller holds. The caller supplies the
    ''' GiftCardLogID, so a Guid that already exists in the table makes the server reject the row,
    ''' and that error comes back wrapped in an ApplicationException.
    ''' </summary>
    Friend Shared Sub Insert(guidGiftCardLogID As Guid, _
                             intGiftCardID As Int32, _
                             dtTimestampUTC As Date, _
                             strOperation As String, _
                             decAmountAdded As Decimal?, _
                             decAmountDeducted As Decimal?, _
                             decNewBalance As Decimal)

        Dim strSQL As String
        ' The column list and the VALUES list must stay in the same order, because the server
        ' pairs the two by position and not by name; the parameter names are matched to the
        ' Parameters collection by name.
        strSQL = "INSERT INTO [GiftCardLog] " & _
                        "([GiftCardLogID], " & _
                         "[GiftCardID], " & _
                         "[TimestampUTC], " & _
                         "[Operation], " & _
                         "[AmountAdded], " & _
                         "[AmountDeducted], " & _
                         "[NewBalance]) " & _
                 "VALUES (@GiftCardLogID, " & _
                         "@GiftCardID, " & _
                         "@TimestampUTC, " & _
                         "@Operation, " & _
                         "@AmountAdded, " & _
                         "@AmountDeducted, " & _
                         "@NewBalance)"

        Try
            ' The Using block disposes the connection even when the insert throws, so a failed
            ' call leaves no open connection behind.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The statement may run for 30 seconds before SqlClient raises a timeout,
                    ' which the general Catch below then wraps like any other error.
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = guidGiftCardLogID
                    scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
                    scCommand.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
                    scCommand.Parameters.Add("@Operation", SqlDbType.VarChar).Value = strOperation
                    ' A SqlParameter whose Value is Nothing is treated as not supplied, so an
                    ' empty nullable is sent as DBNull.Value instead. For example, decAmountAdded
                    ' = Nothing and decAmountDeducted = 5.00 store NULL in AmountAdded and 5.00 in
                    ' AmountDeducted.
                    If Not decAmountAdded.HasValue Then
                        scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = decAmountAdded
                    End If
                    If Not decAmountDeducted.HasValue Then
                        scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = decAmountDeducted
                    End If
                    ' NewBalance is a plain Decimal, so this column always gets a number and never
                    ' NULL from this overload.
                    scCommand.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = decNewBalance
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            ' This Catch must come before the general one so that a thread abort goes on up as
            ' itself instead of being wrapped in an ApplicationException.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended so the
            ' SQL Server text shows at the top level.
            Throw New ApplicationException("clsDbGiftCardLog.Insert: Error inserting record to table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Inserts the row's values, including its own GiftCardLogID, on a private connection. Each
    ''' field is read from drRow through the FieldName constants, so the row's indexer must accept
    ''' those seven names.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(drRow As clsDrGiftCardLog)

        Dim strSQL As String
        strSQL = "INSERT INTO [GiftCardLog] " & _
                        "([GiftCardLogID], " & _
                         "[GiftCardID], " & _
                         "[TimestampUTC], " & _
                         "[Operation], " & _
                         "[AmountAdded], " & _
                         "[AmountDeducted], " & _
                         "[NewBalance]) " & _
                 "VALUES (@GiftCardLogID, " & _
                         "@GiftCardID, " & _
                         "@TimestampUTC, " & _
                         "@Operation, " & _
                         "@AmountAdded, " & _
                         "@AmountDeducted, " & _
                         "@NewBalance)"

        Try
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Whatever the indexer returns goes into the parameter unchanged, and no
                    ' conversion or null check is made here.
                    scCommand.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameGiftCardLogID)
                    scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
                    scCommand.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
                    scCommand.Parameters.Add("@Operation", SqlDbType.VarChar).Value = drRow(FieldNameOperation)
                    ' Unlike the argument-based Insert, no HasValue test is made for the two
                    ' amounts, so the row itself must yield a value the provider accepts for a
                    ' NULL column.
                    scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = drRow(FieldNameAmountAdded)
                    scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = drRow(FieldNameAmountDeducted)
                    scCommand.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = drRow(FieldNameNewBalance)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message names Insert, not InsertManualKeys, so logs cannot tell these two
            ' methods apart by this text alone.
            Throw New ApplicationException("clsDbGiftCardLog.Insert: Error inserting record to table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Same insert as the first overload, but on the caller's connection, which this method neither
    ''' opens nor closes. SqlCommand requires that connection to be open already. With no
    ''' transaction passed, the command runs outside any local transaction.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlClient.SqlConnection, _
                             guidGiftCardLogID As Guid, _
                             intGiftCardID As Int32, _
                             dtTimestampUTC As Date, _
                             strOperation As String, _
                             decAmountAdded As Decimal?, _
                             decAmountDeducted As Decimal?, _
                             decNewBalance As Decimal)

        Dim strSQL As String
        strSQL = "INSERT INTO [GiftCardLog] " & _
                        "([GiftCardLogID], " & _
                         "[GiftCardID], " & _
                         "[TimestampUTC], " & _
                         "[Operation], " & _
                         "[AmountAdded], " & _
                         "[AmountDeducted], " & _
                         "[NewBalance]) " & _
                 "VALUES (@GiftCardLogID, " & _
                         "@GiftCardID, " & _
                         "@TimestampUTC, " & _
                         "@Operation, " & _
                         "@AmountAdded, " & _
                         "@AmountDeducted, " & _
                         "@NewBalance)"

        Try
            ' Only the command is disposed here; the connection stays with the caller and remains
            ' open after the call.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = guidGiftCardLogID
                scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
                scCommand.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
                scCommand.Parameters.Add("@Operation", SqlDbType.VarChar).Value = strOperation
                If Not decAmountAdded.HasValue Then
                    scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = decAmountAdded
                End If
                If Not decAmountDeducted.HasValue Then
                    scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = decAmountDeducted
                End If
                scCommand.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = decNewBalance
                ' When several inserts share one connection this way, each one still commits on
                ' its own, because no transaction is attached.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Insert: Error inserting record to table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Inserts a row's values on the caller's already open connection, with no transaction, reading
    ''' each field from drRow by its FieldName constant.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlClient.SqlConnection, drRow As clsDrGiftCardLog)

        Dim strSQL As String
        strSQL = "INSERT INTO [GiftCardLog] " & _
                        "([GiftCardLogID], " & _
                         "[GiftCardID], " & _
                         "[TimestampUTC], " & _
                         "[Operation], " & _
                         "[AmountAdded], " & _
                         "[AmountDeducted], " & _
                         "[NewBalance]) " & _
                 "VALUES (@GiftCardLogID, " & _
                         "@GiftCardID, " & _
                         "@TimestampUTC, " & _
                         "@Operation, " & _
                         "@AmountAdded, " & _
                         "@AmountDeducted, " & _
                         "@NewBalance)"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameGiftCardLogID)
                scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
                scCommand.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
                scCommand.Parameters.Add("@Operation", SqlDbType.VarChar).Value = drRow(FieldNameOperation)
                scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = drRow(FieldNameAmountAdded)
                scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = drRow(FieldNameAmountDeducted)
                scCommand.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = drRow(FieldNameNewBalance)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Insert: Error inserting record to table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Transactional form of Insert: the row becomes permanent only when the caller commits
    ''' stTransaction, and a rollback removes it along with the caller's other work.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlClient.SqlConnection, _
                             stTransaction As SqlClient.SqlTransaction, _
                             guidGiftCardLogID As Guid, _
                             intGiftCardID As Int32, _
                             dtTimestampUTC As Date, _
                             strOperation As String, _
                             decAmountAdded As Decimal?, _
                             decAmountDeducted As Decimal?, _
                             decNewBalance As Decimal)

        Dim strSQL As String
        strSQL = "INSERT INTO [GiftCardLog] " & _
                        "([GiftCardLogID], " & _
                         "[GiftCardID], " & _
                         "[TimestampUTC], " & _
                         "[Operation], " & _
                         "[AmountAdded], " & _
                         "[AmountDeducted], " & _
                         "[NewBalance]) " & _
                 "VALUES (@GiftCardLogID, " & _
                         "@GiftCardID, " & _
                         "@TimestampUTC, " & _
                         "@Operation, " & _
                         "@AmountAdded, " & _
                         "@AmountDeducted, " & _
                         "@NewBalance)"

        Try
            ' SqlClient requires a command on a connection with a pending local transaction to
            ' carry that transaction, so stTransaction must belong to scConnection.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = guidGiftCardLogID
                scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
                scCommand.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
                scCommand.Parameters.Add("@Operation", SqlDbType.VarChar).Value = strOperation
                If Not decAmountAdded.HasValue Then
                    scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = decAmountAdded
                End If
                If Not decAmountDeducted.HasValue Then
                    scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = decAmountDeducted
                End If
                scCommand.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = decNewBalance
                scCommand.ExecuteNonQuery()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' On failure this method only wraps and rethrows; rolling back stTransaction is left
            ' to the caller.
            Throw New ApplicationException("clsDbGiftCardLog.Insert: Error inserting record to table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Transactional InsertManualKeys: the drRow values are inserted on scConnection within
    ''' stTransaction, and the caller commits or rolls back.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsDrGiftCardLog)

        Dim strSQL As String
        strSQL = "INSERT INTO [GiftCardLog] " & _
                        "([GiftCardLogID], " & _
                         "[GiftCardID], " & _
                         "[TimestampUTC], " & _
                         "[Operation], " & _
                         "[AmountAdded], " & _
                         "[AmountDeducted], " & _
                         "[NewBalance]) " & _
                 "VALUES (@GiftCardLogID, " & _
                         "@GiftCardID, " & _
                         "@TimestampUTC, " & _
                         "@Operation, " & _
                         "@AmountAdded, " & _
                         "@AmountDeducted, " & _
                         "@NewBalance)"

        Try
            ' The command joins the caller's transaction; nothing here commits, so the row stays
            ' visible only to that transaction until the caller commits.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameGiftCardLogID)
                scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
                scCommand.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
                scCommand.Parameters.Add("@Operation", SqlDbType.VarChar).Value = drRow(FieldNameOperation)
                scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = drRow(FieldNameAmountAdded)
                scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = drRow(FieldNameAmountDeducted)
                scCommand.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = drRow(FieldNameNewBalance)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Insert: Error inserting record to table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Replaces every non-key column of the row whose GiftCardLogID equals guidGiftCardLogID, on a
    ''' private connection. The two amounts follow the same Nothing-to-DBNull rule as Insert.
    ''' </summary>
    Friend Shared Sub Update(guidGiftCardLogID As Guid, _
                             intGiftCardID As Int32, _
                             dtTimestampUTC As Date, _
                             strOperation As String, _
                             decAmountAdded As Decimal?, _
                             decAmountDeducted As Decimal?, _
                             decNewBalance As Decimal)

        Dim strSQL As String
        ' GiftCardLogID appears only in the WHERE clause, so an update can never change a row's
        ' key.
        strSQL = "UPDATE [GiftCardLog] SET " & _
                            "[GiftCardID] = @GiftCardID, " & _
                            "[TimestampUTC] = @TimestampUTC, " & _
                            "[Operation] = @Operation, " & _
                            "[AmountAdded] = @AmountAdded, " & _
                            "[AmountDeducted] = @AmountDeducted, " & _
                            "[NewBalance] = @NewBalance " & _
                 "WHERE [GiftCardLogID] = @GiftCardLogID"

        Try
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = guidGiftCardLogID
                    scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
                    scCommand.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
                    scCommand.Parameters.Add("@Operation", SqlDbType.VarChar).Value = strOperation
                    If Not decAmountAdded.HasValue Then
                        scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = decAmountAdded
                    End If
                    If Not decAmountDeducted.HasValue Then
                        scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = decAmountDeducted
                    End If
                    scCommand.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = decNewBalance
                    ' If no row has this GiftCardLogID the statement affects zero rows, and
                    ' because the count from ExecuteNonQuery is not read, the call then returns
                    ' without an error.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Update: Error updating record in table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Updates the row whose key is drRow's GiftCardLogID, setting the other six columns to drRow's
    ''' values, on a private connection.
    ''' </summary>
    Friend Shared Sub Update(drRow As clsDrGiftCardLog)

        Dim strSQL As String
        strSQL = "UPDATE [GiftCardLog] SET " & _
                            "[GiftCardID] = @GiftCardID, " & _
                            "[TimestampUTC] = @TimestampUTC, " & _
                            "[Operation] = @Operation, " & _
                            "[AmountAdded] = @AmountAdded, " & _
                            "[AmountDeducted] = @AmountDeducted, " & _
                            "[NewBalance] = @NewBalance " & _
                 "WHERE [GiftCardLogID] = @GiftCardLogID"

        Try
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is read from the same row as the new values, so the row must carry
                    ' the key of an existing record for any change to happen.
                    scCommand.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameGiftCardLogID)
                    scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
                    scCommand.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
                    scCommand.Parameters.Add("@Operation", SqlDbType.VarChar).Value = drRow(FieldNameOperation)
                    scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = drRow(FieldNameAmountAdded)
                    scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = drRow(FieldNameAmountDeducted)
                    scCommand.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = drRow(FieldNameNewBalance)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' A failure from the indexer, for example a name it does not know, happens inside the
            ' Try and is wrapped with this same message.
            Throw New ApplicationException("clsDbGiftCardLog.Update: Error updating record in table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Partial update: only the columns named by the supplied parameters are set, on a private
    ''' connection, for the row with guidGiftCardLogID. Each parameter's name, minus its leading @,
    ''' must be a GiftCardLog column name, and its Value is what gets stored.
    ''' </summary>
    Friend Shared Sub Update(guidGiftCardLogID As Guid, ParamArray aspParams As SqlClient.SqlParameter())

        Dim strSQL As String
        Dim lstParams As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' This check runs inside the Try, so its ApplicationException is caught by the
                ' general Catch below and comes back wrapped a second time, with the Update
                ' prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each name becomes one assignment: a parameter named @Operation yields
                    ' [Operation] = @Operation. TrimStart removes every leading @, so @@Operation
                    ' would give [Operation] = @@Operation.
                    lstParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With parameters @Operation and @NewBalance the statement is UPDATE [GiftCardLog] SET
            ' [Operation] = @Operation, [NewBalance] = @NewBalance WHERE [GiftCardLogID] =
            ' @GiftCardLogID. With no parameters the SET list is empty, the server rejects the
            ' statement, and that error comes back wrapped.
            strSQL = "UPDATE [GiftCardLog] SET " & String.Join(", ", lstParams.ToArray) & " " & _
                     "WHERE [GiftCardLogID] = @GiftCardLogID"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = guidGiftCardLogID
                    ' The caller's SqlParameter objects are added to this command's collection,
                    ' and SqlClient refuses a parameter that another command's collection already
                    ' holds.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Update: Error updating record in table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Full update of the keyed row on the caller's already open connection, with no transaction
    ''' attached, so it commits on its own; the caller keeps ownership of the connection.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, _
                             guidGiftCardLogID As Guid, _
                             intGiftCardID As Int32, _
                             dtTimestampUTC As Date, _
                             strOperation As String, _
                             decAmountAdded As Decimal?, _
                             decAmountDeducted As Decimal?, _
                             decNewBalance As Decimal)

        Dim strSQL As String
        strSQL = "UPDATE [GiftCardLog] SET " & _
                            "[GiftCardID] = @GiftCardID, " & _
                            "[TimestampUTC] = @TimestampUTC, " & _
                            "[Operation] = @Operation, " & _
                            "[AmountAdded] = @AmountAdded, " & _
                            "[AmountDeducted] = @AmountDeducted, " & _
                            "[NewBalance] = @NewBalance " & _
                 "WHERE [GiftCardLogID] = @GiftCardLogID"

        Try
            ' The command uses the connection as given; calling this with a closed connection
            ' fails inside SqlClient, and that error is wrapped below.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = guidGiftCardLogID
                scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
                scCommand.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
                scCommand.Parameters.Add("@Operation", SqlDbType.VarChar).Value = strOperation
                If Not decAmountAdded.HasValue Then
                    scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = decAmountAdded
                End If
                If Not decAmountDeducted.HasValue Then
                    scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = decAmountDeducted
                End If
                scCommand.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = decNewBalance
                ' As in the other overloads, a key that matches no row changes nothing and raises
                ' no error.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Update: Error updating record in table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Full update from a row on the caller's open connection: the key and all six other columns
    ''' come from drRow by their FieldName constants.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, drRow As clsDrGiftCardLog)

        Dim strSQL As String
        strSQL = "UPDATE [GiftCardLog] SET " & _
                            "[GiftCardID] = @GiftCardID, " & _
                            "[TimestampUTC] = @TimestampUTC, " & _
                            "[Operation] = @Operation, " & _
                            "[AmountAdded] = @AmountAdded, " & _
                            "[AmountDeducted] = @AmountDeducted, " & _
                            "[NewBalance] = @NewBalance " & _
                 "WHERE [GiftCardLogID] = @GiftCardLogID"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The amounts are again passed straight through from the row, with no HasValue
                ' test, exactly as in the row-based Insert methods.
                scCommand.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameGiftCardLogID)
                scCommand.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
                scCommand.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
                scCommand.Parameters.Add("@Operation", SqlDbType.VarChar).Value = drRow(FieldNameOperation)
                scCommand.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = drRow(FieldNameAmountAdded)
                scCommand.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = drRow(FieldNameAmountDeducted)
                scCommand.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = drRow(FieldNameNewBalance)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The wrapped message and inner exception match the other Update overloads, so callers
            ' can handle every update failure the same way.
            Throw New ApplicationException("clsDbGiftCardLog.Update: Error updating record in table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

End Class
