Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPriceBreakQuantity
    ' This file implements the Insert, Update and Delete functions for the
    '    "PosPriceBreakQuantity" table.

    ' Every effort has been made to insulate other parts of the application
    '    from direct access to the database. This serves several purposes, including
    '    limiting and localising the impact that database design changes will have,
    '    and allowing the management of database locking within a single tier.


#Region " Public Constants (Field Name and Type) "
    ''' <summary>
    ''' Each Name/Type pair must agree with the column it names and with the SqlDbType used for that
    ''' column's parameter below. The row-based overloads look values up in drRow by these names, so
    ''' renaming a constant changes which value is read.
    ''' </summary>
    Public Const FieldNamePriceBreakQuantityID As String = "PriceBreakQuantityID"
    Public Const FieldTypePriceBreakQuantityID As SqlDbType = SqlDbType.UniqueIdentifier

    Public Const FieldNamePriceBreakID As String = "PriceBreakID"
    Public Const FieldTypePriceBreakID As SqlDbType = SqlDbType.UniqueIdentifier

    Public Const FieldNameBreakQuantity As String = "BreakQuantity"
    Public Const FieldTypeBreakQuantity As SqlDbType = SqlDbType.Decimal

    Public Const FieldNamePriceEachIncGst As String = "PriceEachIncGst"
    Public Const FieldTypePriceEachIncGst As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameActive As String = "Active"
    Public Const FieldTypeActive As SqlDbType = SqlDbType.Bit
#End Region

#Region " Insert Method (Variable Number of Parameters) "
    ''' <summary>
    ''' The caller supplies the key; nothing here generates one. The insert runs on a connection
    ''' opened here and is committed on its own, so it cannot be rolled back together with other
    ''' work.
    ''' </summary>
    Friend Shared Sub Insert(ByVal guidPriceBreakQuantityID As Guid, ByVal guidPriceBreakID As Guid, ByVal decBreakQuantity As Decimal, ByVal decPriceEachIncGst As Decimal, ByVal blnActive As Boolean)

        ' Every failure, including one when opening the connection, reaches the caller as
        ' ApplicationException with the original as InnerException. Only ThreadAbortException
        ' passes through unwrapped.
        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Const strSqlCmd = "INSERT INTO [PosPriceBreakQuantity] ([PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]) VALUES (@PriceBreakQuantityID, @PriceBreakID, @BreakQuantity, @PriceEachIncGst, @Active)"

            ' This connection is closed and disposed at the end of this Using block
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' This command is disposed at the end of this Using block
                Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection)
                    ' 30 seconds, the same as the SqlCommand default.
                    scExecuteSql.CommandTimeout = 30


                    ' Add parameters for all columns except those that will auto-increment
                    scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakQuantityID
                    scExecuteSql.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                    scExecuteSql.Parameters.Add("@BreakQuantity", SqlDbType.Decimal).Value = decBreakQuantity
                    scExecuteSql.Parameters.Add("@PriceEachIncGst", SqlDbType.Decimal).Value = decPriceEachIncGst
                    scExecuteSql.Parameters.Add("@Active", SqlDbType.Bit).Value = blnActive

                    ' Run the INSERT command
                    scExecuteSql.ExecuteNonQuery()

                    ' The command object will be disposed here by the Using block
                End Using

                ' The connection will be closed and disposed here by the Using block
                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Insert: Error inserting record to table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same INSERT as above, but each value is read from drRow through the field-name constants.
    ''' Each value's runtime type must suit the SqlDbType given to its parameter. A DBNull value is
    ''' sent as SQL NULL.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrPosPriceBreakQuantity)

        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Const strSqlCmd = "INSERT INTO [PosPriceBreakQuantity] ([PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]) VALUES (@PriceBreakQuantityID, @PriceBreakID, @BreakQuantity, @PriceEachIncGst, @Active)"

            ' This connection is closed and disposed at the end of this Using block
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' This command is disposed at the end of this Using block
                Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection)
                    scExecuteSql.CommandTimeout = 30


                    ' Add parameters for all columns except those that will auto-increment
                    scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakQuantityID)
                    scExecuteSql.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakID)
                    scExecuteSql.Parameters.Add("@BreakQuantity", SqlDbType.Decimal).Value = drRow(FieldNameBreakQuantity)
                    scExecuteSql.Parameters.Add("@PriceEachIncGst", SqlDbType.Decimal).Value = drRow(FieldNamePriceEachIncGst)
                    scExecuteSql.Parameters.Add("@Active", SqlDbType.Bit).Value = drRow(FieldNameActive)

                    ' Run the INSERT command
                    scExecuteSql.ExecuteNonQuery()

                    ' The command object will be disposed here by the Using block
                End Using

                ' The connection will be closed and disposed here by the Using block
                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Insert: Error inserting record to table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open and is not closed here. If that
    ''' connection has an active transaction, use the overload that takes it. SqlClient refuses to
    ''' run a command on such a connection unless the command is enlisted in that transaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal guidPriceBreakQuantityID As Guid, ByVal guidPriceBreakID As Guid, ByVal decBreakQuantity As Decimal, ByVal decPriceEachIncGst As Decimal, ByVal blnActive As Boolean)

        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Const strSqlCmd = "INSERT INTO [PosPriceBreakQuantity] ([PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]) VALUES (@PriceBreakQuantityID, @PriceBreakID, @BreakQuantity, @PriceEachIncGst, @Active)"

            ' This command is disposed at the end of this Using block
            Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection)
                scExecuteSql.CommandTimeout = 30


                ' Add parameters for all columns except those that will auto-increment
                scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakQuantityID
                scExecuteSql.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                scExecuteSql.Parameters.Add("@BreakQuantity", SqlDbType.Decimal).Value = decBreakQuantity
                scExecuteSql.Parameters.Add("@PriceEachIncGst", SqlDbType.Decimal).Value = decPriceEachIncGst
                scExecuteSql.Parameters.Add("@Active", SqlDbType.Bit).Value = blnActive

                ' Run the INSERT command
                scExecuteSql.ExecuteNonQuery()

                ' The command object will be disposed here by the Using block
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Insert: Error inserting record to table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert on the caller's open connection. The same transaction rule applies as for
    ''' the connection overload above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPosPriceBreakQuantity)

        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Const strSqlCmd = "INSERT INTO [PosPriceBreakQuantity] ([PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]) VALUES (@PriceBreakQuantityID, @PriceBreakID, @BreakQuantity, @PriceEachIncGst, @Active)"

            ' This command is disposed at the end of this Using block
            Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection)
                scExecuteSql.CommandTimeout = 30


                ' Add parameters for all columns except those that will auto-increment
                scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakQuantityID)
                scExecuteSql.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakID)
                scExecuteSql.Parameters.Add("@BreakQuantity", SqlDbType.Decimal).Value = drRow(FieldNameBreakQuantity)
                scExecuteSql.Parameters.Add("@PriceEachIncGst", SqlDbType.Decimal).Value = drRow(FieldNamePriceEachIncGst)
                scExecuteSql.Parameters.Add("@Active", SqlDbType.Bit).Value = drRow(FieldNameActive)

                ' Run the INSERT command
                scExecuteSql.ExecuteNonQuery()

                ' The command object will be disposed here by the Using block
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Insert: Error inserting record to table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs inside the caller's transaction, which must belong to scConnection. Commit and rollback
    ''' stay with the caller. A failure here is wrapped and rethrown, but nothing is rolled back.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidPriceBreakQuantityID As Guid, ByVal guidPriceBreakID As Guid, ByVal decBreakQuantity As Decimal, ByVal decPriceEachIncGst As Decimal, ByVal blnActive As Boolean)

        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Const strSqlCmd = "INSERT INTO [PosPriceBreakQuantity] ([PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]) VALUES (@PriceBreakQuantityID, @PriceBreakID, @BreakQuantity, @PriceEachIncGst, @Active)"

            ' This command is disposed at the end of this Using block
            Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection, stTransaction)
                scExecuteSql.CommandTimeout = 30


                ' Add parameters for all columns except those that will auto-increment
                scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakQuantityID
                scExecuteSql.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                scExecuteSql.Parameters.Add("@BreakQuantity", SqlDbType.Decimal).Value = decBreakQuantity
                scExecuteSql.Parameters.Add("@PriceEachIncGst", SqlDbType.Decimal).Value = decPriceEachIncGst
                scExecuteSql.Parameters.Add("@Active", SqlDbType.Bit).Value = blnActive

                ' Run the INSERT command
                scExecuteSql.ExecuteNonQuery()

                ' The command object will be disposed here by the Using block
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Insert: Error inserting record to table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction. Values are taken from drRow by field name,
    ''' and the transaction is left for the caller to commit or roll back.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPosPriceBreakQuantity)

        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Const strSqlCmd = "INSERT INTO [PosPriceBreakQuantity] ([PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]) VALUES (@PriceBreakQuantityID, @PriceBreakID, @BreakQuantity, @PriceEachIncGst, @Active)"

            ' This command is disposed at the end of this Using block
            Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection, stTransaction)
                scExecuteSql.CommandTimeout = 30


                ' Add parameters for all columns except those that will auto-increment
                scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakQuantityID)
                scExecuteSql.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakID)
                scExecuteSql.Parameters.Add("@BreakQuantity", SqlDbType.Decimal).Value = drRow(FieldNameBreakQuantity)
                scExecuteSql.Parameters.Add("@PriceEachIncGst", SqlDbType.Decimal).Value = drRow(FieldNamePriceEachIncGst)
                scExecuteSql.Parameters.Add("@Active", SqlDbType.Bit).Value = drRow(FieldNameActive)

                ' Run the INSERT command
                scExecuteSql.ExecuteNonQuery()

                ' The command object will be disposed here by the Using block
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Insert: Error inserting record to table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub

#End Region

#Region " Update Methods (Variable Number of Parameters) "
    ''' <summary>
    ''' Overwrites all four non-key columns of the row matching guidPriceBreakQuantityID. The key
    ''' itself is never changed. The row count from ExecuteNonQuery is not checked, so an ID with no
    ''' matching row changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidPriceBreakQuantityID As Guid, ByVal guidPriceBreakID As Guid, ByVal decBreakQuantity As Decimal, ByVal decPriceEachIncGst As Decimal, ByVal blnActive As Boolean)

        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Const strSqlCmd = "UPDATE [PosPriceBreakQuantity] SET [PriceBreakID] = @PriceBreakID, [BreakQuantity] = @BreakQuantity, [PriceEachIncGst] = @PriceEachIncGst, [Active] = @Active WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

            ' This connection is closed and disposed at the end of this Using block
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The update commits on this private connection as soon as it runs. It cannot take
                ' part in a caller's transaction.
                scConnection.Open()

                ' This command is disposed at the end of this Using block
                Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection)
                    scExecuteSql.CommandTimeout = 30


                    ' Add parameters for all columns except those that will auto-increment
                    scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakQuantityID
                    scExecuteSql.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                    scExecuteSql.Parameters.Add("@BreakQuantity", SqlDbType.Decimal).Value = decBreakQuantity
                    scExecuteSql.Parameters.Add("@PriceEachIncGst", SqlDbType.Decimal).Value = decPriceEachIncGst
                    scExecuteSql.Parameters.Add("@Active", SqlDbType.Bit).Value = blnActive

                    ' Run the UPDATE command
                    scExecuteSql.ExecuteNonQuery()

                    ' The command object will be disposed here by the Using block
                End Using

                ' The connection will be closed and disposed here by the Using block
                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Update: Error updating record in table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Full-row update with values read from drRow. The key column is used only in the WHERE
    ''' clause, so changing it in drRow targets a different row rather than renaming this one. If no
    ''' row matches, nothing happens and no error is raised.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrPosPriceBreakQuantity)

        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Const strSqlCmd = "UPDATE [PosPriceBreakQuantity] SET [PriceBreakID] = @PriceBreakID, [BreakQuantity] = @BreakQuantity, [PriceEachIncGst] = @PriceEachIncGst, [Active] = @Active WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

            ' This connection is closed and disposed at the end of this Using block
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' This command is disposed at the end of this Using block
                Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection)
                    scExecuteSql.CommandTimeout = 30


                    ' Add parameters for all columns except those that will auto-increment
                    scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakQuantityID)
                    scExecuteSql.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakID)
                    scExecuteSql.Parameters.Add("@BreakQuantity", SqlDbType.Decimal).Value = drRow(FieldNameBreakQuantity)
                    scExecuteSql.Parameters.Add("@PriceEachIncGst", SqlDbType.Decimal).Value = drRow(FieldNamePriceEachIncGst)
                    scExecuteSql.Parameters.Add("@Active", SqlDbType.Bit).Value = drRow(FieldNameActive)

                    ' Run the UPDATE command
                    scExecuteSql.ExecuteNonQuery()

                    ' The command object will be disposed here by the Using block
                End Using

                ' The connection will be closed and disposed here by the Using block
                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Update: Error updating record in table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub
#End Region

#Region " Update Methods (SqlParameter Array as Parameter) "
    ''' <summary>
    ''' Updates only the columns named in aspParams, for the row whose key is
    ''' guidPriceBreakQuantityID. This overload opens and closes its own connection. If aspParams is
    ''' empty, the SET list is empty and the server rejects the command. That error reaches the
    ''' caller wrapped in ApplicationException.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidPriceBreakQuantityID As Guid, ByVal ParamArray aspParams() As SqlParameter)

        ' Validate the parameter names
        Dim asColumns As New List(Of String)
        Try
            For Each sp As SqlParameter In aspParams
                ' If any parameter passed in has the wrong name, the Update will fail.
                '    This validation is here to force an exception to be thrown
                '    before attempting to run the UPDATE command, to allow easier
                '    problem diagnosis.

                If Not sp.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the generic catch below wraps it again.
                    ' The caller sees it behind the "clsDbPosPriceBreakQuantity.Update" prefix,
                    ' with this exception as InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Each parameter name doubles as its column name, so "@BreakQuantity" becomes
                ' "[BreakQuantity] = @BreakQuantity". The text after '@' must be an exact column
                ' of PosPriceBreakQuantity, or the server rejects the command. TrimStart strips
                ' every leading '@', not just the first.
                asColumns.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Update: Error updating record in table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

        ' The command text is built only after every parameter name has passed the check above. A
        ' bad name therefore fails before any connection is opened.
        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Dim strSqlCmd = "UPDATE [PosPriceBreakQuantity] SET " + String.Join(", ", asColumns.ToArray) + " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

            ' This connection is closed and disposed at the end of this Using block
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' This command is disposed at the end of this Using block
                Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection)
                    scExecuteSql.CommandTimeout = 30


                    ' Add parameters for all columns except those that will auto-increment
                    scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakQuantityID
                    ' A SqlParameter can belong to only one SqlParameterCollection at a time.
                    ' Build these parameter objects fresh for each call rather than sharing them
                    ' with another command.
                    scExecuteSql.Parameters.AddRange(aspParams)

                    ' Run the UPDATE command
                    scExecuteSql.ExecuteNonQuery()

                    ' The command object will be disposed here by the Using block
                End Using

                ' The connection will be closed and disposed here by the Using block
                scConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Update: Error updating record in table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Full-row update on the caller's open connection, which stays open afterwards. If a
    ''' transaction is active on that connection, use the transaction overload instead.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidPriceBreakQuantityID As Guid, ByVal guidPriceBreakID As Guid, ByVal decBreakQuantity As Decimal, ByVal decPriceEachIncGst As Decimal, ByVal blnActive As Boolean)

        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Const strSqlCmd = "UPDATE [PosPriceBreakQuantity] SET [PriceBreakID] = @PriceBreakID, [BreakQuantity] = @BreakQuantity, [PriceEachIncGst] = @PriceEachIncGst, [Active] = @Active WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

            ' This command is disposed at the end of this Using block
            Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection)
                scExecuteSql.CommandTimeout = 30


                ' Add parameters for all columns except those that will auto-increment
                scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakQuantityID
                scExecuteSql.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                scExecuteSql.Parameters.Add("@BreakQuantity", SqlDbType.Decimal).Value = decBreakQuantity
                scExecuteSql.Parameters.Add("@PriceEachIncGst", SqlDbType.Decimal).Value = decPriceEachIncGst
                scExecuteSql.Parameters.Add("@Active", SqlDbType.Bit).Value = blnActive

                ' Run the UPDATE command
                scExecuteSql.ExecuteNonQuery()

                ' The command object will be disposed here by the Using block
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Update: Error updating record in table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based full update on the caller's open connection. As with the other updates, a key that
    ''' matches no row passes silently.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPosPriceBreakQuantity)

        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Const strSqlCmd = "UPDATE [PosPriceBreakQuantity] SET [PriceBreakID] = @PriceBreakID, [BreakQuantity] = @BreakQuantity, [PriceEachIncGst] = @PriceEachIncGst, [Active] = @Active WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

            ' This command is disposed at the end of this Using block
            Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection)
                scExecuteSql.CommandTimeout = 30


                ' Add parameters for all columns except those that will auto-increment
                scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakQuantityID)
                scExecuteSql.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakID)
                scExecuteSql.Parameters.Add("@BreakQuantity", SqlDbType.Decimal).Value = drRow(FieldNameBreakQuantity)
                scExecuteSql.Parameters.Add("@PriceEachIncGst", SqlDbType.Decimal).Value = drRow(FieldNamePriceEachIncGst)
                scExecuteSql.Parameters.Add("@Active", SqlDbType.Bit).Value = drRow(FieldNameActive)

                ' Run the UPDATE command
                scExecuteSql.ExecuteNonQuery()

                ' The command object will be disposed here by the Using block
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Update: Error updating record in table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same column-by-column update as the overload above, but on the caller's connection. That
    ''' connection must already be open and is left open. The same naming rule applies: each
    ''' parameter name minus its '@' must be a column of the table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidPriceBreakQuantityID As Guid, ByVal ParamArray aspParams() As SqlParameter)

        ' Validate the parameter names
        Dim asColumns As New List(Of String)
        Try
            ' An empty aspParams gets through this loop without error. The failure then comes from
            ' the server, when the UPDATE is run with an empty SET list.
            For Each sp As SqlParameter In aspParams
                ' If any parameter passed in has the wrong name, the Update will fail.
                '    This validation is here to force an exception to be thrown
                '    before attempting to run the UPDATE command, to allow easier
                '    problem diagnosis.

                If Not sp.ParameterName.StartsWith("@") Then
                    ' Caught and rewrapped by the catch below, so the caller gets the Update
                    ' prefix with this message nested inside it.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' For example, "@Active" yields "[Active] = @Active". The caller's name ends up in
                ' the command text, so it must match the column exactly.
                asColumns.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Update: Error updating record in table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Dim strSqlCmd = "UPDATE [PosPriceBreakQuantity] SET " + String.Join(", ", asColumns.ToArray) + " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

            ' This command is disposed at the end of this Using block
            Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection)
                scExecuteSql.CommandTimeout = 30


                ' Add parameters for all columns except those that will auto-increment
                scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakQuantityID
                ' These parameter objects become owned by this command's collection. Reusing the
                ' same objects in another command call raises an error from SqlClient.
                scExecuteSql.Parameters.AddRange(aspParams)

                ' Run the UPDATE command
                scExecuteSql.ExecuteNonQuery()

                ' The command object will be disposed here by the Using block
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Update: Error updating record in table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Full-row update inside the caller's transaction, which must belong to scConnection. The
    ''' change becomes permanent only when the caller commits. A missing row is not reported.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidPriceBreakQuantityID As Guid, ByVal guidPriceBreakID As Guid, ByVal decBreakQuantity As Decimal, ByVal decPriceEachIncGst As Decimal, ByVal blnActive As Boolean)

        Try
            ' Drop and create the command object each time,
            '    we access the database. This wastes CPU cycles, but
            '    helps prevent mutally-deadly embraces between different
            '    tables.
            Const strSqlCmd = "UPDATE [PosPriceBreakQuantity] SET [PriceBreakID] = @PriceBreakID, [BreakQuantity] = @BreakQuantity, [PriceEachIncGst] = @PriceEachIncGst, [Active] = @Active WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

            ' This command is disposed at the end of this Using block
            Using scExecuteSql As New SqlCommand(strSqlCmd, scConnection, stTransaction)
                ' The transaction's locks are held until the caller commits or rolls back. A
                ' long-running surrounding transaction can therefore make other commands wait past
                ' this timeout.
                scExecuteSql.CommandTimeout = 30


                ' Add parameters for all columns except those that will auto-increment
                scExecuteSql.Parameters.Add("@PriceBreakQuantityID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakQuantityID
                scExecuteSql.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                scExecuteSql.Parameters.Add("@BreakQuantity", SqlDbType.Decimal).Value = decBreakQuantity
                scExecuteSql.Parameters.Add("@PriceEachIncGst", SqlDbType.Decimal).Value = decPriceEachIncGst
                scExecuteSql.Parameters.Add("@Active", SqlDbType.Bit).Value = blnActive

                ' Run the UPDATE command
                scExecuteSql.ExecuteNonQuery()

                ' The command object will be disposed here by the Using block
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This exception will be raised if the thread is being aborted.
            '    It occurs, for example, when the "Unhandled Exception" dialog
            '    is shown.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Update: Error updating record in table ""PosPriceBreakQuantity"": " & Ex.Message, Ex)

        End Try

    End Sub

#End Region

End Class
