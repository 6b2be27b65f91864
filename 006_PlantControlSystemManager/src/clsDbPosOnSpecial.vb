Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosOnSpecial

    '''<summary>Name of the field "ID".</summary>
    Public Const FieldNameID As String = "ID"
    '''<summary>Type of the field "ID".</summary>
    Public Const FieldTypeID As SqlDbType = SqlDbType.Int
    '''<summary>Name of the field "ProductCode".</summary>
    Public Const FieldNameProductCode As String = "ProductCode"
    '''<summary>Type of the field "ProductCode".</summary>
    Public Const FieldTypeProductCode As SqlDbType = SqlDbType.VarChar
    '''<summary>Name of the field "DateStart".</summary>
    Public Const FieldNameDateStart As String = "DateStart"
    '''<summary>Type of the field "DateStart".</summary>
    Public Const FieldTypeDateStart As SqlDbType = SqlDbType.Date
    '''<summary>Name of the field "DateEnd".</summary>
    Public Const FieldNameDateEnd As String = "DateEnd"
    '''<summary>Type of the field "DateEnd".</summary>
    Public Const FieldTypeDateEnd As SqlDbType = SqlDbType.Date
    '''<summary>Name of the field "PriceIncTax".</summary>
    Public Const FieldNamePriceIncTax As String = "PriceIncTax"
    '''<summary>Type of the field "PriceIncTax".</summary>
    Public Const FieldTypePriceIncTax As SqlDbType = SqlDbType.Decimal
    '''<summary>Name of the field "Enabled".</summary>
    Public Const FieldNameEnabled As String = "Enabled"
    '''<summary>Type of the field "Enabled".</summary>
    Public Const FieldTypeEnabled As SqlDbType = SqlDbType.Bit
    '''<summary>Name of the field "IsDeleted".</summary>
    Public Const FieldNameIsDeleted As String = "IsDeleted"
    '''<summary>Type of the field "IsDeleted".</summary>
    Public Const FieldTypeIsDeleted As SqlDbType = SqlDbType.Bit


    Public Sub New()
        Call MyBase.New()

    End Sub


#Region "Inserting"


    ''' <summary>
    ''' Inserts a new record to table "PosOnSpecial".
    ''' </summary>
    ''' <returns>
    ''' Returns the ID value assigned by the database
    ''' to the column ID.
    ''' </returns>
    Friend Shared Function Insert(
                  ByVal strProductCode As String,
                  ByVal dtDateStart As Date?,
                  ByVal dtDateEnd As Date?,
                  ByVal decPriceIncTax As Decimal,
                  ByVal blnEnabled As Boolean,
                  ByVal blnIsDeleted As Boolean) _
                  As Integer

        ' Opens a connection of its own, inserts the row, then reads @@Identity on that same
        ' connection before it is disposed. @@Identity belongs to the session, so the read must
        ' stay on this connection and come after the insert. A Nothing product code is not turned
        ' into DBNull. A parameter whose Value is Nothing counts as not supplied, so the INSERT
        ' fails and comes back wrapped in an ApplicationException.
        Try

            ' The column list and the VALUES list must keep the same count and order. The
            ' parameters added below are bound by name, so the order in which they are added does
            ' not matter.
            Dim strSQL As String

            ' Generate the INSERT SQL.

            strSQL =
                "INSERT INTO [PosOnSpecial] (" &
                "[ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" &
                ") VALUES (" &
                "@ProductCode, @DateStart, @DateEnd, @PriceIncTax, @Enabled, @IsDeleted" &
                ")"

            ' Open connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The Using block disposes the connection even when a command throws, so a failed
                ' insert or identity read does not leave it open.
                scConnection.Open()

                ' Initialize the command.
                Using cmdToExecute As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout.
                    cmdToExecute.CommandTimeout = 30

                    ' Add parameters and set values.
                    cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = strProductCode
                    ' A missing date is sent as DBNull.Value, which stores SQL NULL. A Value of
                    ' Nothing would instead count as an unsupplied parameter and make the INSERT
                    ' fail.
                    If dtDateStart Is Nothing Then
                        cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = DBNull.Value
                    Else
                        ' This branch runs only when the Nullable has a value, so CType unwraps it
                        ' without throwing.
                        cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = CType(dtDateStart, Date)
                    End If
                    ' DateEnd follows the same rule as DateStart. Either date may be NULL on its
                    ' own, and no order between the two dates is checked here.
                    If dtDateEnd Is Nothing Then
                        cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = CType(dtDateEnd, Date)
                    End If
                    cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = decPriceIncTax
                    cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled
                    cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = blnIsDeleted

                    ' Execute the query.
                    cmdToExecute.ExecuteNonQuery()

                    ' Close the command.
                End Using

                ' Initialize the command.
                Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)

                    ' Set the command timeout.
                    cmdToExecute.CommandTimeout = 30

                    ' Execute the query and obtain the value of the identity column.
                    Insert = CType(cmdToExecute.ExecuteScalar(), Integer)

                    ' Close the command.
                End Using

                ' Close connection.
                scConnection.Close()
            End Using

        Catch exc As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that an aborting thread is not turned into an
            ' ApplicationException by the general handler below.
            Throw

        Catch exc As Exception
            ' The message names the method and the table. The original exception stays as
            ' InnerException, so SqlException details such as the error number are not lost.
            ' @@Identity is numeric(38,0), so ExecuteScalar yields a Decimal that CType narrows to
            ' Integer. A value above 2,147,483,647 would raise OverflowException and end up here.
            Throw New ApplicationException("clsDbPosOnSpecial.Insert: Error inserting record to table ""PosOnSpecial"": " & exc.Message, exc)

        End Try

    End Function


    ''' <summary>
    ''' Inserts a new record to table "PosOnSpecial".
    ''' </summary>
    Friend Shared Sub Insert(
                  ByVal intID As Integer,
                  ByVal strProductCode As String,
                  ByVal dtDateStart As Date?,
                  ByVal dtDateEnd As Date?,
                  ByVal decPriceIncTax As Decimal,
                  ByVal blnEnabled As Boolean,
                  ByVal blnIsDeleted As Boolean)

        ' The caller supplies the ID and nothing is read back. Nothing here checks whether that ID
        ' already exists, so whatever the database rejects comes back wrapped in an
        ' ApplicationException.
        Try

            ' Same layout as the insert without an ID, with [ID] added first to both lists.
            Dim strSQL As String

            ' Generate the INSERT SQL.

            strSQL =
                "SET IDENTITY_INSERT [PosOnSpecial] ON; INSERT INTO [PosOnSpecial] (" &
                "[ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" &
                ") VALUES (" &
                "@ID, @ProductCode, @DateStart, @DateEnd, @PriceIncTax, @Enabled, @IsDeleted" &
                "); SET IDENTITY_INSERT [PosOnSpecial] OFF"

            ' Open connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened here and lives only for this one INSERT.
                scConnection.Open()

                ' Initialize the command.
                Using cmdToExecute As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout.
                    cmdToExecute.CommandTimeout = 30

                    ' Add parameters and set values.
                    cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                    ' A Nothing product code is passed through as Nothing, so the INSERT fails as
                    ' an unsupplied parameter rather than storing NULL.
                    cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = strProductCode
                    If dtDateStart Is Nothing Then
                        cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = CType(dtDateStart, Date)
                    End If
                    If dtDateEnd Is Nothing Then
                        cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = CType(dtDateEnd, Date)
                    End If
                    cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = decPriceIncTax
                    cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled
                    cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = blnIsDeleted

                    ' Execute the query.
                    cmdToExecute.ExecuteNonQuery()

                    ' Close the command.
                End Using

                ' Close connection.
                scConnection.Close()
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Insert: Error inserting record to table ""PosOnSpecial"": " & exc.Message, exc)

        End Try

    End Sub


    ''' <summary>
    ''' Inserts a new record to table "PosOnSpecial".
    ''' </summary>
    ''' <remarks>
    ''' The properties AutoKey fields will contain
    ''' the values assigned by the database engine 
    ''' to those fields.
    ''' </remarks>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrPosOnSpecial)

        ' After the insert, the new identity is written into the ID field of drRow, so the
        ' caller's row object is changed in place. The value is stored as ExecuteScalar returns
        ' it, without the Integer cast the Insert functions apply.
        Try

            Dim strSQL As String

            ' Generate the INSERT SQL.

            strSQL =
                "INSERT INTO [PosOnSpecial] (" &
                "[ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" &
                ") VALUES (" &
                "@ProductCode, @DateStart, @DateEnd, @PriceIncTax, @Enabled, @IsDeleted" &
                ")"

            ' Open connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The identity read below must run before this connection is disposed, because
                ' @@Identity is kept per session.
                scConnection.Open()

                ' Initialize the command.
                Using cmdToExecute As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout.
                    cmdToExecute.CommandTimeout = 30

                    ' Add parameters and get values from drRow.
                    cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCode)
                    ' Row values pass straight through with no Nothing check. A DBNull held in the
                    ' row is stored as SQL NULL.
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = drRow(FieldNameDateStart)
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = drRow(FieldNameDateEnd)
                    cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = drRow(FieldNamePriceIncTax)
                    cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)
                    cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = drRow(FieldNameIsDeleted)

                    ' Execute the query.
                    cmdToExecute.ExecuteNonQuery()

                    ' Close the command.
                End Using

                ' Initialize the command.
                Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)

                    ' Set the command timeout.
                    cmdToExecute.CommandTimeout = 30

                    ' Execute the query and obtain the value of the identity column.
                    drRow(FieldNameID) = cmdToExecute.ExecuteScalar()

                    ' Close the command.
                End Using

                ' Close connection.
                scConnection.Close()
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.InsertAutoKeys: Error inserting record to table ""PosOnSpecial"": " & exc.Message, exc)

        End Try

    End Sub


    ''' <summary>
    ''' Inserts a new record to table "PosOnSpecial".
    ''' </summary>
    ''' <remarks>
    ''' The properties ManualKey fields should 
    ''' already contain the values to be inserted into
    ''' the record.
    ''' </remarks>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrPosOnSpecial)

        ' The ID field of drRow must already hold the value to insert. It is sent as given, and
        ' the row is not changed afterwards.
        Try

            Dim strSQL As String

            ' Generate the INSERT SQL.

            strSQL =
                "SET IDENTITY_INSERT [PosOnSpecial] ON; INSERT INTO [PosOnSpecial] (" &
                "[ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" &
                ") VALUES (" &
                "@ID, @ProductCode, @DateStart, @DateEnd, @PriceIncTax, @Enabled, @IsDeleted" &
                "); SET IDENTITY_INSERT [PosOnSpecial] OFF"

            ' Open connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' One connection, one INSERT; nothing is read back.
                scConnection.Open()

                ' Initialize the command.
                Using cmdToExecute As New SqlCommand(strSQL, scConnection)

                    ' Set the command timeout.
                    cmdToExecute.CommandTimeout = 30

                    ' Add parameters and get values from drRow.
                    cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
                    cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCode)
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = drRow(FieldNameDateStart)
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = drRow(FieldNameDateEnd)
                    cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = drRow(FieldNamePriceIncTax)
                    cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)
                    cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = drRow(FieldNameIsDeleted)

                    ' Execute the query.
                    cmdToExecute.ExecuteNonQuery()

                    ' Close the command.
                End Using

                ' Close connection.
                scConnection.Close()
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Insert: Error inserting record to table ""PosOnSpecial"": " & exc.Message, exc)

        End Try

    End Sub


    ''' <summary>
    ''' Inserts a new record to table "PosOnSpecial".
    ''' </summary>
    ''' <returns>
    ''' Returns the ID value assigned by the database
    ''' to the column ID.
    ''' </returns>
    Friend Shared Function Insert(
                  ByVal scConnection As SqlConnection,
                  ByVal strProductCode As String,
                  ByVal dtDateStart As Date?,
                  ByVal dtDateEnd As Date?,
                  ByVal decPriceIncTax As Decimal,
                  ByVal blnEnabled As Boolean,
                  ByVal blnIsDeleted As Boolean) _
                  As Integer

        ' The caller owns scConnection: it must already be open, and it is not opened, closed or
        ' disposed here. Both commands run on it, so the identity read stays in the insert's
        ' session. No transaction is attached. If the connection has a pending local transaction,
        ' SqlClient refuses to run these commands, and the overloads that take a transaction must
        ' be used instead.
        Try

            ' Same statement as the insert that opens its own connection; only the connection
            ' handling differs.
            Dim strSQL As String

            ' Generate the INSERT SQL.

            strSQL =
                "INSERT INTO [PosOnSpecial] (" &
                "[ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" &
                ") VALUES (" &
                "@ProductCode, @DateStart, @DateEnd, @PriceIncTax, @Enabled, @IsDeleted" &
                ")"

            ' Initialize the command.
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add parameters and set values.
                cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = strProductCode
                ' Nothing dates become DBNull.Value for the same reason as in the other overloads.
                If dtDateStart Is Nothing Then
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = CType(dtDateStart, Date)
                End If
                If dtDateEnd Is Nothing Then
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = CType(dtDateEnd, Date)
                End If
                cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = decPriceIncTax
                cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled
                cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = blnIsDeleted

                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()

                ' Close the command.
            End Using

            ' Initialize the command.
            Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)

                ' Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Execute the query and obtain the value of the identity column.
                Insert = CType(cmdToExecute.ExecuteScalar(), Integer)

                ' Close the command.
            End Using

        Catch exc As System.Threading.ThreadAbortException
            ' Kept out of the wrapping so that a thread abort keeps its own type.
            Throw

        Catch exc As Exception
            ' Any failure of the insert, the identity read or the Integer cast ends up here, and
            ' the caller's connection is left as it was.
            Throw New ApplicationException("clsDbPosOnSpecial.Insert: Error inserting record to table ""PosOnSpecial"": " & exc.Message, exc)

        End Try

    End Function


    ''' <summary>
    ''' Inserts a new record to table "PosOnSpecial".
    ''' </summary>
    Friend Shared Sub Insert(
                  ByVal scConnection As SqlConnection,
                  ByVal intID As Integer,
                  ByVal strProductCode As String,
                  ByVal dtDateStart As Date?,
                  ByVal dtDateEnd As Date?,
                  ByVal decPriceIncTax As Decimal,
                  ByVal blnEnabled As Boolean,
                  ByVal blnIsDeleted As Boolean)

        ' The caller's connection must be open and is left open. The caller supplies the ID, and
        ' nothing is read back.
        Try

            Dim strSQL As String

            ' Generate the INSERT SQL.

            strSQL =
                "INSERT INTO [PosOnSpecial] (" &
                "[ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" &
                ") VALUES (" &
                "@ID, @ProductCode, @DateStart, @DateEnd, @PriceIncTax, @Enabled, @IsDeleted" &
                ")"

            ' Initialize the command.
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add parameters and set values.
                cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                ' A Nothing product code is not converted to DBNull, so the INSERT fails as an
                ' unsupplied parameter.
                cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = strProductCode
                If dtDateStart Is Nothing Then
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = CType(dtDateStart, Date)
                End If
                If dtDateEnd Is Nothing Then
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = CType(dtDateEnd, Date)
                End If
                cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = decPriceIncTax
                cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled
                cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = blnIsDeleted

                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()

                ' Close the command.
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Insert: Error inserting record to table ""PosOnSpecial"": " & exc.Message, exc)

        End Try

    End Sub


    ''' <summary>
    ''' Inserts a new record to table "PosOnSpecial".
    ''' </summary>
    ''' <remarks>
    ''' The properties AutoKey fields will contain
    ''' the values assigned by the database engine 
    ''' to those fields.
    ''' </remarks>
    Friend Shared Sub InsertAutoKeys(
                  ByVal scConnection As SqlConnection,
                  ByVal drRow As clsDrPosOnSpecial)

        ' The caller's connection must be open. The identity is read on it straight after the
        ' insert and stored into the ID field of drRow.
        Try

            Dim strSQL As String

            ' Generate the INSERT SQL.

            strSQL =
                "INSERT INTO [PosOnSpecial] (" &
                "[ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" &
                ") VALUES (" &
                "@ProductCode, @DateStart, @DateEnd, @PriceIncTax, @Enabled, @IsDeleted" &
                ")"

            ' Initialize the command.
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add parameters and get values from drRow.
                cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCode)
                ' Each value is taken from the row by field name and passed unchanged; a DBNull
                ' becomes SQL NULL.
                cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = drRow(FieldNameDateStart)
                cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = drRow(FieldNameDateEnd)
                cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = drRow(FieldNamePriceIncTax)
                cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)
                cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = drRow(FieldNameIsDeleted)

                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()

                ' Close the command.
            End Using

            ' Initialize the command.
            Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)

                ' Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Execute the query and obtain the value of the identity column.
                drRow(FieldNameID) = cmdToExecute.ExecuteScalar()

                ' Close the command.
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.InsertAutoKeys: Error inserting record to table ""PosOnSpecial"": " & exc.Message, exc)

        End Try

    End Sub


    ''' <summary>
    ''' Inserts a new record to table "PosOnSpecial".
    ''' </summary>
    ''' <remarks>
    ''' The properties ManualKey fields should 
    ''' already contain the values to be inserted into
    ''' the record.
    ''' </remarks>
    Friend Shared Sub InsertManualKeys(
                  ByVal scConnection As SqlConnection,
                  ByVal drRow As clsDrPosOnSpecial)

        ' The caller's connection must be open, and the ID field of drRow must already be set. The
        ' row is not updated afterwards.
        Try

            Dim strSQL As String

            ' Generate the INSERT SQL.

            strSQL =
                "INSERT INTO [PosOnSpecial] (" &
                "[ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" &
                ") VALUES (" &
                "@ID, @ProductCode, @DateStart, @DateEnd, @PriceIncTax, @Enabled, @IsDeleted" &
                ")"

            ' Initialize the command.
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)

                ' Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add parameters and get values from drRow.
                cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
                ' The row values go through unchanged, as in the other row-based overloads.
                cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCode)
                cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = drRow(FieldNameDateStart)
                cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = drRow(FieldNameDateEnd)
                cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = drRow(FieldNamePriceIncTax)
                cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)
                cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = drRow(FieldNameIsDeleted)

                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()

                ' Close the command.
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsDbPosOnSpecial.Insert: Error inserting record to table ""PosOnSpecial"": " & exc.Message, exc)

        End Try

    End Sub


    ''' <summary>
    ''' Inserts a new record to table "PosOnSpecial".
    ''' </summary>
    ''' <returns>
    ''' Returns the ID value assigned by the database
    ''' to the column ID.
    ''' </returns>
    Friend Shared Function Insert(
                  ByVal scConnection As SqlConnection,
                  ByVal stTransaction As SqlTransaction,
                  ByVal strProductCode As String,
                  ByVal dtDateStart As Date?,
                  ByVal dtDateEnd As Date?,
                  ByVal decPriceIncTax As Decimal,
                  ByVal blnEnabled As Boolean,
                  ByVal blnIsDeleted As Boolean) _
                  As Integer

        ' Both commands are given stTransaction. SqlClient rejects a command on a connection with
        ' a pending local transaction unless that transaction is attached to the command. The
        ' identity read also has to run in the same session as the insert. Nothing is committed or
        ' rolled back here; after a failure the caller decides what happens to the transaction.
        Try

            ' Same statement as the other identity-returning overloads; only the transaction
            ' differs.
            Dim strSQL As String

            ' Generate the INSERT SQL.

            strSQL =
                "INSERT INTO [PosOnSpecial] (" &
                "[ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" &
                ") VALUES (" &
                "@ProductCode, @DateStart, @DateEnd, @PriceIncTax, @Enabled, @IsDeleted" &
                ")"

            ' Initialize the command.
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add parameters and set values.
                cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = strProductCode
                ' A Nothing date is stored as SQL NULL through DBNull.Value.
                If dtDateStart Is Nothing Then
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = CType(dtDateStart, Date)
                End If
                If dtDateEnd Is Nothing Then
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = CType(dtDateEnd, Date)
                End If
                cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = decPriceIncTax
                cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled
                cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = blnIsDeleted

                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()

                ' Close the command.
            End Using

            ' Initialize the command.
            Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                ' Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Execute the query and obtain the value of the identity column.
                Insert = CType(cmdToExecute.ExecuteScalar(), Integer)

                ' Close the command.
            End Using

        Catch exc As System.Threading.ThreadAbortException
            ' Not wrapped, so a thread abort passes through with its own type.
            Throw

        Catch exc As Exception
            ' The transaction is still open after this is thrown. Rolling it back or going on is
            ' left to the caller.
            Throw New ApplicationException("clsDbPosOnSpecial.Insert: Error inserting record to table ""PosOnSpecial"": " & exc.Message, exc)

        End Try

    End Function


    ''' <summary>
    ''' Inserts a new record to table "PosOnSpecial".
    ''' </summary>
    Friend Shared Sub Insert(
                  ByVal scConnection As SqlConnection,
                  ByVal stTransaction As SqlTransaction,
                  ByVal intID As Integer,
                  ByVal strProductCode As String,
                  ByVal dtDateStart As Date?,
                  ByVal dtDateEnd As Date?,
                  ByVal decPriceIncTax As Decimal,
                  ByVal blnEnabled As Boolean,
                  ByVal blnIsDeleted As Boolean)

        ' Runs inside the caller's transaction with a caller-supplied ID. Nothing is committed
        ' here, and nothing is read back.
        Try

            Dim strSQL As String

            ' Generate the INSERT SQL.

            strSQL =
                "INSERT INTO [PosOnSpecial] (" &
                "[ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" &
                ") VALUES (" &
                "@ID, @ProductCode, @DateStart, @DateEnd, @PriceIncTax, @Enabled, @IsDeleted" &
                ")"

            ' Initialize the command.
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add parameters and set values.
                cmdToExecute.Parameters.Add("@ID", SqlDbType.Int).Value = intID
                ' A Nothing product code fails as an unsupplied parameter instead of storing NULL.
                cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = strProductCode
                If dtDateStart Is Nothing Then
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = CType(dtDateStart, Date)
                End If
                If dtDateEnd Is Nothing Then
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = CType(dtDateEnd, Date)
                End If
                cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = decPriceIncTax
                cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled
                cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = blnIsDeleted

                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()

                ' Close the command.
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            ' The caller's transaction stays open after this is thrown.
            Throw New ApplicationException("clsDbPosOnSpecial.Insert: Error inserting record to table ""PosOnSpecial"": " & exc.Message, exc)

        End Try

    End Sub


    ''' <summary>
    ''' Inserts a new record to table "PosOnSpecial".
    ''' </summary>
    ''' <remarks>
    ''' The properties AutoKey fields will contain
    ''' the values assigned by the database engine 
    ''' to those fields.
    ''' </remarks>
    Friend Shared Sub InsertAutoKeys(
                  ByVal scConnection As SqlConnection,
                  ByVal stTransaction As SqlTransaction,
                  ByVal drRow As clsDrPosOnSpecial)

        ' The insert and the identity read both run in the caller's transaction. The new ID is
        ' written into drRow at once, even though the transaction may later be rolled back, so
        ' after a rollback the row holds an ID that was never committed.
        Try

            Dim strSQL As String

            ' Generate the INSERT SQL.

            strSQL =
                "INSERT INTO [PosOnSpecial] (" &
                "[ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" &
                ") VALUES (" &
                "@ProductCode, @DateStart, @DateEnd, @PriceIncTax, @Enabled, @IsDeleted" &
                ")"

            ' Initialize the command.
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add parameters and get values from drRow.
                cmdToExecute.Parameters.Add("@ProductCode", SqlDbType.VarChar).Value = drRow(FieldNameProductCode)
                ' Row values pass through unchanged; a DBNull becomes SQL NULL.
                cmdToExecute.Parameters.Add("@DateStart", SqlDbType.Date).Value = drRow(FieldNameDateStart)
                cmdToExecute.Parameters.Add("@DateEnd", SqlDbType.Date).Value = drRow(FieldNameDateEnd)
                cmdToExecute.Parameters.Add("@PriceIncTax", SqlDbType.Decimal).Value = drRow(FieldNamePriceIncTax)
                cmdToExecute.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)
                cmdToExecute.Parameters.Add("@IsDeleted", SqlDbType.Bit).Value = drRow(FieldNameIsDeleted)

                ' Execute the query.
                cmdToExecute.ExecuteNonQuery()

                ' Close the command.
            End Using

            ' Initialize the command.
            Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                ' Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Execute the query and obtain the value of the identity column.
                drRow(FieldNameID) = cmdToExecute.ExecuteScalar()

                ' Close the command.
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            ' The row is updated only after both commands succeed. If either one fails, the ID
            ' field of drRow keeps its previous value.
            Throw New ApplicationException("clsDbPosOnSpecial.InsertAutoKeys: Error inserting record to table ""PosOnSpecial"": " & exc.Message, exc)

        End Try

    End Sub


#End Region


End Class
