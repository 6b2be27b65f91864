Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosSpecialProducts

	''' <summary>
	''' Each name here is both the column name in PosSpecialProducts and the key used to read and
	''' write fields of the row class, so renaming one changes both uses. The parameters below state
	''' their SqlDbType directly rather than reading the FieldType constants, so a type change has
	''' to be made in both places.
	''' </summary>
	Public Const FieldNameSpecialProductID As String = "SpecialProductID"
	Public Const FieldTypeSpecialProductID As SqlDbType = SqlDbType.UniqueIdentifier
	Public Const FieldNameSpecialProductSpecialID As String = "SpecialProductSpecialID"
	Public Const FieldTypeSpecialProductSpecialID As SqlDbType = SqlDbType.UniqueIdentifier
	Public Const FieldNameSpecialProductProductCode As String = "SpecialProductProductCode"
	''' <summary>
	''' The VarChar parameters below are given no size, so SqlClient sizes each one from the value
	''' actually sent. The text travels as non-Unicode, so characters outside the server's code page
	''' may not be stored as given.
	''' </summary>
	Public Const FieldTypeSpecialProductProductCode As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameSpecialProductQuantity As String = "SpecialProductQuantity"
    ''' <summary>
    ''' The Decimal parameters below are given no precision or scale, so SqlClient takes them from
    ''' each value sent. The column's own definition decides what is stored, and a value too large
    ''' for it makes the statement fail.
    ''' </summary>
    Public Const FieldTypeSpecialProductQuantity As SqlDbType = SqlDbType.Decimal

#Region " Insert Commands "

    ''' <summary>
    ''' Adds a line under a key made here and returns that key. The key is made before the
    ''' connection opens; if any later step fails, the exception takes the place of the return value
    ''' and the caller never receives the key. Each call runs as a single statement on its own
    ''' connection, so several calls are not atomic together; the overloads that take a transaction
    ''' are for that.
    ''' </summary>
    Friend Shared Function Insert( _
			ByVal guidSpecialProductSpecialID As System.Guid, _
			ByVal strSpecialProductProductCode As String, _
			ByVal decSpecialProductQuantity As Decimal _
			) As System.Guid

        ' The column list and the VALUES list pair up by position, so they must be kept in step.
        ' The @ names bind to the parameters added below by name, so the order of the Add calls
        ' does not change which column gets which value, but every @ name in the text needs a
        ' matching Add.
        Dim CmdText As String

        ' **********************************************************************
        ' These must be in the same order as the command parameters.
        ' **********************************************************************
        CmdText = "INSERT INTO [PosSpecialProducts] " & _
          "([SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity]) " & _
          "VALUES (@SpecialProductID, @SpecialProductSpecialID, @SpecialProductProductCode, @SpecialProductQuantity)"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' *******************************************************************
            ' Generate a new guid for Primary Key.
            ' *******************************************************************
            Insert = System.Guid.NewGuid()

            ' **********************************************************************************
            ' Open a database connection wrapped in a using block to auto-close and auto-dispose
            ' even in case of error.
            ' **********************************************************************************
            Using Connection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open is inside the Try, so a bad connection string or an unreachable server also
                ' comes back as the wrapped ApplicationException rather than as a raw
                ' SqlException.
                Connection.Open()

                ' **************************************************************************
                ' Open a command object wrapped in a using block to auto-close and 
                ' auto-dispose even in case of error.
                ' **************************************************************************
                Using Command As New SqlCommand(CmdText, Connection)

                    ' **************************************************************************
                    ' Set the timeout to 30 seconds.
                    ' **************************************************************************
                    Command.CommandTimeout = 30

                    ' ********************************************
                    ' Add command parameters.
                    ' ********************************************
                    Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = Insert
                    ' The special's ID is passed straight through; nothing here checks that it
                    ' names an existing special.
                    Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductSpecialID
                    ' A code of Nothing leaves the parameter without a value; SqlClient then sends
                    ' it as not supplied, the server rejects the statement, and the failure comes
                    ' back wrapped.
                    Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = strSpecialProductProductCode
                    ' No range is checked on the quantity; zero or negative values go to the table
                    ' as given, and any limit comes from the table itself.
                    Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = decSpecialProductQuantity

                    ' *******************************************************************
                    ' Execute the insert command.
                    ' *******************************************************************
                    Command.ExecuteNonQuery()

                End Using

                ' *******************************************************************
                ' Do NOT put a Catch in here.
                ' *******************************************************************
                Connection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            ' Any other failure is replaced by an ApplicationException carrying the method name
            ' and the original message, with the original kept as InnerException. Callers that
            ' want the SqlException have to look at InnerException. The ThreadAbortException
            ' clause must stay above this one, or a thread abort would be caught here and wrapped.
            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.Insert: Error inserting record to table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Adds a line under the key the caller gives. The key is not checked here; a key already in
    ''' use, or any other refusal by the server, comes back as the wrapped ApplicationException
    ''' below.
    ''' </summary>
    Friend Shared Sub Insert( _
			ByVal guidSpecialProductID As System.Guid, _
			ByVal guidSpecialProductSpecialID As System.Guid, _
			ByVal strSpecialProductProductCode As String, _
			ByVal decSpecialProductQuantity As Decimal _
			)

        Dim CmdText As String

        ' **********************************************************************
        ' These must be in the same order as the command parameters.
        ' **********************************************************************
        CmdText = "INSERT INTO [PosSpecialProducts] " & _
          "([SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity]) " & _
          "VALUES (@SpecialProductID, @SpecialProductSpecialID, @SpecialProductProductCode, @SpecialProductQuantity)"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' **********************************************************************************
            ' Open a database connection wrapped in a using block to auto-close and auto-dispose
            ' even in case of error.
            ' **********************************************************************************
            Using Connection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' The connection is opened per call and closed by the Using block, so this insert
                ' cannot join work done on any other connection.
                Connection.Open()

                ' **************************************************************************
                ' Open a command object wrapped in a using block to auto-close and 
                ' auto-dispose even in case of error.
                ' **************************************************************************
                Using Command As New SqlCommand(CmdText, Connection)

                    ' **************************************************************************
                    ' Set the timeout to 30 seconds.
                    ' **************************************************************************
                    Command.CommandTimeout = 30

                    ' ********************************************
                    ' Add command parameters.
                    ' ********************************************
                    Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductID
                    ' Unlike the other Insert, the key is the caller's, so the caller is
                    ' responsible for it being new.
                    Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductSpecialID
                    Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = strSpecialProductProductCode
                    Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = decSpecialProductQuantity

                    ' *******************************************************************
                    ' Execute the insert command.
                    ' *******************************************************************
                    Command.ExecuteNonQuery()

                End Using

                ' *******************************************************************
                ' Do NOT put a Catch in here.
                ' *******************************************************************
                Connection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.Insert: Error inserting record to table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the values held in drRow under a newly made key and then stores that key back into
    ''' the row. The ID already in the row, if any, is ignored by the insert.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
			ByVal drRow As clsDbPosSpecialProducts.clsDrPosSpecialProducts)

        Dim CmdText As String

        ' **********************************************************************
        ' These must be in the same order as the command parameters.
        ' **********************************************************************
        CmdText = "INSERT INTO [PosSpecialProducts] " & _
          "([SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity]) " & _
          "VALUES (@SpecialProductID, @SpecialProductSpecialID, @SpecialProductProductCode, @SpecialProductQuantity)"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' *******************************************************************
            ' Generate a new guid for Primary Key.
            ' *******************************************************************
            Dim guidKey As System.Guid = System.Guid.NewGuid()

            ' **********************************************************************************
            ' Open a database connection wrapped in a using block to auto-close and auto-dispose
            ' even in case of error.
            ' **********************************************************************************
            Using Connection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Each call gets its own connection, so inserting many rows this way opens and
                ' closes one connection per row.
                Connection.Open()

                ' **************************************************************************
                ' Open a command object wrapped in a using block to auto-close and 
                ' auto-dispose even in case of error.
                ' **************************************************************************
                Using Command As New SqlCommand(CmdText, Connection)

                    ' **************************************************************************
                    ' Set the timeout to 30 seconds.
                    ' **************************************************************************
                    Command.CommandTimeout = 30

                    ' ********************************************
                    ' Add command parameters.
                    ' ********************************************
                    Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = guidKey
                    ' The values are read from the row as objects and converted by SqlClient to
                    ' each parameter's type when the command runs. A value that can't be converted
                    ' fails at that point and is wrapped like any other error.
                    Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductSpecialID)
                    Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = drRow(FieldNameSpecialProductProductCode)
                    Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = drRow(FieldNameSpecialProductQuantity)

                    ' *******************************************************************
                    ' Execute the insert command.
                    ' *******************************************************************
                    Command.ExecuteNonQuery()

                    ' Write the key into the row only after the insert has run, so a failed insert
                    ' leaves the row's old ID untouched. Any ID the row held before the call plays
                    ' no part in the insert and is replaced here.
                    drRow(FieldNameSpecialProductID) = guidKey

                End Using

                ' *******************************************************************
                ' Do NOT put a Catch in here.
                ' *******************************************************************
                Connection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.InsertAutoKeys: Error inserting record to table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts drRow under the ID it already holds. Nothing here checks that the ID has been set,
    ''' and the row itself is not changed.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
			ByVal drRow As clsDbPosSpecialProducts.clsDrPosSpecialProducts)

        Dim CmdText As String

        ' **********************************************************************
        ' These must be in the same order as the command parameters.
        ' **********************************************************************
        CmdText = "INSERT INTO [PosSpecialProducts] " & _
          "([SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity]) " & _
          "VALUES (@SpecialProductID, @SpecialProductSpecialID, @SpecialProductProductCode, @SpecialProductQuantity)"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' **********************************************************************************
            ' Open a database connection wrapped in a using block to auto-close and auto-dispose
            ' even in case of error.
            ' **********************************************************************************
            Using Connection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Opened inside the Try, so a failure to connect is wrapped the same way as a
                ' failed insert.
                Connection.Open()

                ' **************************************************************************
                ' Open a command object wrapped in a using block to auto-close and 
                ' auto-dispose even in case of error.
                ' **************************************************************************
                Using Command As New SqlCommand(CmdText, Connection)

                    ' **************************************************************************
                    ' Set the timeout to 30 seconds.
                    ' **************************************************************************
                    Command.CommandTimeout = 30

                    ' ********************************************
                    ' Add command parameters.
                    ' ********************************************
                    Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductID)
                    ' The row's own ID becomes the key, so it must be set before the call.
                    Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductSpecialID)
                    Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = drRow(FieldNameSpecialProductProductCode)
                    Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = drRow(FieldNameSpecialProductQuantity)

                    ' *******************************************************************
                    ' Execute the insert command.
                    ' *******************************************************************
                    Command.ExecuteNonQuery()

                End Using

                ' *******************************************************************
                ' Do NOT put a Catch in here.
                ' *******************************************************************
                Connection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.Insert: Error inserting record to table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on a connection the caller owns, which must already be open; it is neither opened nor
    ''' closed here. No transaction is given to the command, so on a connection with a pending local
    ''' transaction SqlClient refuses to run it. The overload that also takes the transaction is for
    ''' that case.
    ''' </summary>
    Friend Shared Function Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal guidSpecialProductSpecialID As System.Guid, _
			ByVal strSpecialProductProductCode As String, _
			ByVal decSpecialProductQuantity As Decimal _
			) As System.Guid

        Dim CmdText As String

        ' **********************************************************************
        ' These must be in the same order as the command parameters.
        ' **********************************************************************
        CmdText = "INSERT INTO [PosSpecialProducts] " & _
          "([SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity]) " & _
          "VALUES (@SpecialProductID, @SpecialProductSpecialID, @SpecialProductProductCode, @SpecialProductQuantity)"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' *******************************************************************
            ' Generate a new guid for Primary Key.
            ' *******************************************************************
            Insert = System.Guid.NewGuid()

            ' **************************************************************************
            ' Open a command object wrapped in a using block to auto-close and 
            ' auto-dispose even in case of error.
            ' **************************************************************************
            Using Command As New SqlCommand(CmdText, scConnection)

                ' **************************************************************************
                ' Set the timeout to 30 seconds.
                ' **************************************************************************
                Command.CommandTimeout = 30

                ' ********************************************
                ' Add command parameters.
                ' ********************************************
                Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = Insert
                Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductSpecialID
                Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = strSpecialProductProductCode
                Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = decSpecialProductQuantity

                ' *******************************************************************
                ' Execute the insert command.
                ' *******************************************************************
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            ' The caller's connection is not closed here when the insert fails; what to do with it
            ' is left to the caller.
            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.Insert: Error inserting record to table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Caller-keyed insert on the caller's open connection, without a transaction. The connection
    ''' is left open for the caller to reuse or close.
    ''' </summary>
    Friend Shared Sub Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal guidSpecialProductID As System.Guid, _
			ByVal guidSpecialProductSpecialID As System.Guid, _
			ByVal strSpecialProductProductCode As String, _
			ByVal decSpecialProductQuantity As Decimal _
			)

        Dim CmdText As String

        ' **********************************************************************
        ' These must be in the same order as the command parameters.
        ' **********************************************************************
        CmdText = "INSERT INTO [PosSpecialProducts] " & _
          "([SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity]) " & _
          "VALUES (@SpecialProductID, @SpecialProductSpecialID, @SpecialProductProductCode, @SpecialProductQuantity)"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' **************************************************************************
            ' Open a command object wrapped in a using block to auto-close and 
            ' auto-dispose even in case of error.
            ' **************************************************************************
            Using Command As New SqlCommand(CmdText, scConnection)

                ' **************************************************************************
                ' Set the timeout to 30 seconds.
                ' **************************************************************************
                Command.CommandTimeout = 30

                ' ********************************************
                ' Add command parameters.
                ' ********************************************
                Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductID
                ' The caller's key is used as given; nothing here checks that it is new.
                Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductSpecialID
                Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = strSpecialProductProductCode
                Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = decSpecialProductQuantity

                ' *******************************************************************
                ' Execute the insert command.
                ' *******************************************************************
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.Insert: Error inserting record to table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Auto-keyed insert on the caller's open connection, without a transaction. The connection is
    ''' left open afterwards.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
			ByVal scConnection As SqlConnection, _
			ByVal drRow As clsDbPosSpecialProducts.clsDrPosSpecialProducts)

        Dim CmdText As String

        ' **********************************************************************
        ' These must be in the same order as the command parameters.
        ' **********************************************************************
        CmdText = "INSERT INTO [PosSpecialProducts] " & _
          "([SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity]) " & _
          "VALUES (@SpecialProductID, @SpecialProductSpecialID, @SpecialProductProductCode, @SpecialProductQuantity)"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' *******************************************************************
            ' Generate a new guid for Primary Key.
            ' *******************************************************************
            Dim guidKey As System.Guid = System.Guid.NewGuid()

            ' **************************************************************************
            ' Open a command object wrapped in a using block to auto-close and 
            ' auto-dispose even in case of error.
            ' **************************************************************************
            Using Command As New SqlCommand(CmdText, scConnection)

                ' **************************************************************************
                ' Set the timeout to 30 seconds.
                ' **************************************************************************
                Command.CommandTimeout = 30

                ' ********************************************
                ' Add command parameters.
                ' ********************************************
                Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = guidKey
                ' Values come from the row by the field name constants; the row's ID is not read
                ' for the insert.
                Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductSpecialID)
                Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = drRow(FieldNameSpecialProductProductCode)
                Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = drRow(FieldNameSpecialProductQuantity)

                ' *******************************************************************
                ' Execute the insert command.
                ' *******************************************************************
                Command.ExecuteNonQuery()

                ' The key is written back only after the insert has run, so a failed insert leaves
                ' the row's old ID in place. Nothing here closes the caller's connection, whether
                ' the insert works or fails.
                drRow(FieldNameSpecialProductID) = guidKey

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.InsertAutoKeys: Error inserting record to table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-keyed insert on the caller's open connection, without a transaction; the row itself is
    ''' not changed.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlConnection, _
			ByVal drRow As clsDbPosSpecialProducts.clsDrPosSpecialProducts)

        Dim CmdText As String

        ' **********************************************************************
        ' These must be in the same order as the command parameters.
        ' **********************************************************************
        CmdText = "INSERT INTO [PosSpecialProducts] " & _
          "([SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity]) " & _
          "VALUES (@SpecialProductID, @SpecialProductSpecialID, @SpecialProductProductCode, @SpecialProductQuantity)"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' **************************************************************************
            ' Open a command object wrapped in a using block to auto-close and 
            ' auto-dispose even in case of error.
            ' **************************************************************************
            Using Command As New SqlCommand(CmdText, scConnection)

                ' **************************************************************************
                ' Set the timeout to 30 seconds.
                ' **************************************************************************
                Command.CommandTimeout = 30

                ' ********************************************
                ' Add command parameters.
                ' ********************************************
                Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductID)
                ' The row's ID, read just above, becomes the key, so it must be set before the
                ' call.
                Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductSpecialID)
                Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = drRow(FieldNameSpecialProductProductCode)
                Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = drRow(FieldNameSpecialProductQuantity)

                ' *******************************************************************
                ' Execute the insert command.
                ' *******************************************************************
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.Insert: Error inserting record to table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Enlists the insert in the caller's transaction, which must belong to scConnection. The line
    ''' is kept only if the caller commits; commit, rollback and closing the connection all stay
    ''' with the caller. The key returned here names a line that a later rollback would remove
    ''' again.
    ''' </summary>
    Friend Shared Function Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal guidSpecialProductSpecialID As System.Guid, _
			ByVal strSpecialProductProductCode As String, _
			ByVal decSpecialProductQuantity As Decimal _
			) As System.Guid

        Dim CmdText As String

        ' **********************************************************************
        ' These must be in the same order as the command parameters.
        ' **********************************************************************
        CmdText = "INSERT INTO [PosSpecialProducts] " & _
          "([SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity]) " & _
          "VALUES (@SpecialProductID, @SpecialProductSpecialID, @SpecialProductProductCode, @SpecialProductQuantity)"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' *******************************************************************
            ' Generate a new guid for Primary Key.
            ' *******************************************************************
            Insert = System.Guid.NewGuid()

            ' **************************************************************************
            ' Open a command object wrapped in a using block to auto-close and 
            ' auto-dispose even in case of error.
            ' **************************************************************************
            Using Command As New SqlCommand(CmdText, scConnection, stTransaction)

                ' **************************************************************************
                ' Set the timeout to 30 seconds.
                ' **************************************************************************
                Command.CommandTimeout = 30

                ' ********************************************
                ' Add command parameters.
                ' ********************************************
                Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = Insert
                Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductSpecialID
                Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = strSpecialProductProductCode
                Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = decSpecialProductQuantity

                ' *******************************************************************
                ' Execute the insert command.
                ' *******************************************************************
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            ' A failure is wrapped but nothing is rolled back here. Whether the transaction can go
            ' on or must be rolled back is for the caller to decide, and the connection stays open
            ' either way.
            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.Insert: Error inserting record to table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Caller-keyed insert inside the caller's transaction, which must belong to scConnection. The
    ''' line is kept only if the caller commits.
    ''' </summary>
    Friend Shared Sub Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal guidSpecialProductID As System.Guid, _
			ByVal guidSpecialProductSpecialID As System.Guid, _
			ByVal strSpecialProductProductCode As String, _
			ByVal decSpecialProductQuantity As Decimal _
			)

        Dim CmdText As String

        ' **********************************************************************
        ' These must be in the same order as the command parameters.
        ' **********************************************************************
        CmdText = "INSERT INTO [PosSpecialProducts] " & _
          "([SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity]) " & _
          "VALUES (@SpecialProductID, @SpecialProductSpecialID, @SpecialProductProductCode, @SpecialProductQuantity)"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' **************************************************************************
            ' Open a command object wrapped in a using block to auto-close and 
            ' auto-dispose even in case of error.
            ' **************************************************************************
            Using Command As New SqlCommand(CmdText, scConnection, stTransaction)

                ' **************************************************************************
                ' Set the timeout to 30 seconds.
                ' **************************************************************************
                Command.CommandTimeout = 30

                ' ********************************************
                ' Add command parameters.
                ' ********************************************
                Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductID
                Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductSpecialID
                Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = strSpecialProductProductCode
                Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = decSpecialProductQuantity

                ' *******************************************************************
                ' Execute the insert command.
                ' *******************************************************************
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            ' Wrapped but not rolled back; the transaction and the connection stay with the
            ' caller.
            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.Insert: Error inserting record to table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Auto-keyed insert inside the caller's transaction, which must belong to scConnection. The
    ''' row's ID is set before the outcome of that transaction is known.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal drRow As clsDbPosSpecialProducts.clsDrPosSpecialProducts)

        Dim CmdText As String

        ' **********************************************************************
        ' These must be in the same order as the command parameters.
        ' **********************************************************************
        CmdText = "INSERT INTO [PosSpecialProducts] " & _
          "([SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity]) " & _
          "VALUES (@SpecialProductID, @SpecialProductSpecialID, @SpecialProductProductCode, @SpecialProductQuantity)"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' *******************************************************************
            ' Generate a new guid for Primary Key.
            ' *******************************************************************
            Dim guidKey As System.Guid = System.Guid.NewGuid()

            ' **************************************************************************
            ' Open a command object wrapped in a using block to auto-close and 
            ' auto-dispose even in case of error.
            ' **************************************************************************
            Using Command As New SqlCommand(CmdText, scConnection, stTransaction)

                ' **************************************************************************
                ' Set the timeout to 30 seconds.
                ' **************************************************************************
                Command.CommandTimeout = 30

                ' ********************************************
                ' Add command parameters.
                ' ********************************************
                Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = guidKey
                ' Values come from the row by the field name constants; the row's ID is not read
                ' for the insert.
                Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductSpecialID)
                Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = drRow(FieldNameSpecialProductProductCode)
                Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = drRow(FieldNameSpecialProductQuantity)

                ' *******************************************************************
                ' Execute the insert command.
                ' *******************************************************************
                Command.ExecuteNonQuery()

                ' The row takes the new key as soon as the command has run, not when the caller
                ' commits. If the caller later rolls back, the row keeps a key that no longer
                ' exists in the table, and inserting the same row again through this method gives
                ' it a different key.
                drRow(FieldNameSpecialProductID) = guidKey

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.InsertAutoKeys: Error inserting record to table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-keyed insert inside the caller's transaction, which must belong to scConnection; the row
    ''' itself is not changed.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal drRow As clsDbPosSpecialProducts.clsDrPosSpecialProducts)

        Dim CmdText As String

        ' **********************************************************************
        ' These must be in the same order as the command parameters.
        ' **********************************************************************
        CmdText = "INSERT INTO [PosSpecialProducts] " & _
          "([SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity]) " & _
          "VALUES (@SpecialProductID, @SpecialProductSpecialID, @SpecialProductProductCode, @SpecialProductQuantity)"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' **************************************************************************
            ' Open a command object wrapped in a using block to auto-close and 
            ' auto-dispose even in case of error.
            ' **************************************************************************
            Using Command As New SqlCommand(CmdText, scConnection, stTransaction)

                ' **************************************************************************
                ' Set the timeout to 30 seconds.
                ' **************************************************************************
                Command.CommandTimeout = 30

                ' ********************************************
                ' Add command parameters.
                ' ********************************************
                Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductID)
                ' The row's ID becomes the key, so it must be set before the call.
                Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductSpecialID)
                Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = drRow(FieldNameSpecialProductProductCode)
                Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = drRow(FieldNameSpecialProductQuantity)

                ' *******************************************************************
                ' Execute the insert command.
                ' *******************************************************************
                Command.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.Insert: Error inserting record to table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Update Commands "

    ''' <summary>
    ''' Overwrites all three non-key columns of the line whose ID matches; the ID itself is never
    ''' changed. The count that ExecuteNonQuery returns is discarded, so an ID that matches no line
    ''' updates nothing and raises no error. This always runs on its own connection, outside any
    ''' transaction the caller may hold.
    ''' </summary>
    Friend Shared Sub Update( _
			ByVal guidSpecialProductID As System.Guid, _
			ByVal guidSpecialProductSpecialID As System.Guid, _
			ByVal strSpecialProductProductCode As String, _
			ByVal decSpecialProductQuantity As Decimal _
			)

        ' The parameters bind by name, so their order below does not change the statement. A new
        ' column needs both a SET clause here and a matching Add below, or the server reports the
        ' parameter as missing.
        Dim CmdText As String

        ' **********************************************************************
        ' Please put the parameters in the same order as the command text.
        ' **********************************************************************
        CmdText = "UPDATE [PosSpecialProducts] " & _
          "SET [SpecialProductSpecialID] = @SpecialProductSpecialID, " & _
          "[SpecialProductProductCode] = @SpecialProductProductCode, " & _
          "[SpecialProductQuantity] = @SpecialProductQuantity " & _
          "WHERE [SpecialProductID] = @SpecialProductID"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' ************************************************************************************
            ' Open a database connection, open a command object and execute the update command.
            ' ************************************************************************************
            Using Connection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The update runs as a single statement on its own connection, so it cannot be
                ' rolled back together with any other work.
                Connection.Open()

                ' **************************************************************************
                ' Open a command object wrapped in a using block to auto-close and 
                ' auto-dispose even in case of error.
                ' **************************************************************************
                Using Command As New SqlCommand(CmdText, Connection)

                    ' **************************************************************************
                    ' Set the timeout to 30 seconds.
                    ' **************************************************************************
                    Command.CommandTimeout = 30

                    ' ********************************************
                    ' Add command parameters.
                    ' ********************************************
                    Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductID
                    ' Changing the special ID here moves the line to another special; the line's
                    ' own ID stays the same.
                    Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductSpecialID
                    Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = strSpecialProductProductCode
                    Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = decSpecialProductQuantity

                    ' *******************************************************************
                    ' Execute the update command.
                    ' *******************************************************************
                    Command.ExecuteNonQuery()

                End Using

                ' The Using block would close the connection anyway; this only closes it a little
                ' earlier.
                Connection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.Update: Error updating record in table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same update as above, with all four values read from drRow by the field name constants. The
    ''' row's ID picks the line to change, so it must still hold the key the line was stored under;
    ''' every other field in the row replaces what the table holds.
    ''' </summary>
    Friend Shared Sub Update( _
			ByVal drRow As clsDbPosSpecialProducts.clsDrPosSpecialProducts)

        Dim CmdText As String

        ' **********************************************************************
        ' Please put the parameters in the same order as the command text.
        ' **********************************************************************
        CmdText = "UPDATE [PosSpecialProducts] " & _
          "SET [SpecialProductSpecialID] = @SpecialProductSpecialID, " & _
          "[SpecialProductProductCode] = @SpecialProductProductCode, " & _
          "[SpecialProductQuantity] = @SpecialProductQuantity " & _
          "WHERE [SpecialProductID] = @SpecialProductID"

        ' **********************************************************************
        ' Wrap Data Access calls in a Try/Catch to handle Data Access problems.
        ' **********************************************************************
        Try

            ' ************************************************************************************
            ' Open a database connection, open a command object and execute the update command.
            ' ************************************************************************************
            Using Connection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened inside the Try, so a failure to connect is wrapped the same way as a
                ' failed update.
                Connection.Open()

                ' **************************************************************************
                ' Open a command object wrapped in a using block to auto-close and 
                ' auto-dispose even in case of error.
                ' **************************************************************************
                Using Command As New SqlCommand(CmdText, Connection)

                    ' **************************************************************************
                    ' Set the timeout to 30 seconds.
                    ' **************************************************************************
                    Command.CommandTimeout = 30

                    ' ********************************************
                    ' Add command parameters.
                    ' ********************************************
                    Command.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductID)
                    ' The row's ID goes only into the WHERE clause; it selects the line and is
                    ' never written.
                    Command.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductSpecialID)
                    Command.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = drRow(FieldNameSpecialProductProductCode)
                    Command.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = drRow(FieldNameSpecialProductQuantity)

                    ' *******************************************************************
                    ' Execute the update command.
                    ' *******************************************************************
                    Command.ExecuteNonQuery()

                End Using

                ' The Using block would close the connection anyway; this only closes it a little
                ' earlier.
                Connection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' *************************************************************************************
            ' Let thread aborts pass through unchanged.
            ' *************************************************************************************
            Throw

        Catch ex As Exception

            Throw New System.ApplicationException( _
              "clsDbPosSpecialProducts.Update: Error updating record in table ""PosSpecialProducts"": " _
              & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
