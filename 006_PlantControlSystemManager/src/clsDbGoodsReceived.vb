' Writes rows into the GoodsReceived SQL Server table using parameterised INSERT statements, with
' each column's name and SqlDbType kept as paired constants. One group of methods opens and closes
' its own connection from modGlobals.Connection.PcsConnectionString. The other group runs on a
' SqlConnection the caller supplies, so several calls can share one session. In each group, some
' methods let the server assign fldGoodsReceivedID and read it back with SELECT @@Identity on the
' same connection, while others insert an explicit ID. Values arrive either as typed arguments or
' from a clsDrGoodsReceived row indexed by the name constants. Every method rethrows thread aborts
' unchanged and wraps any other failure in an ApplicationException that keeps the original as its
' inner exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbGoodsReceived

#Region " Constants Declaration "

    ''' <summary>
    ''' Each FieldName constant is the column name and is also the key the row-based methods use to
    ''' read and write fields of a clsDrGoodsReceived. The FieldType constant next to it records the
    ''' SqlDbType that the parameters for that column are declared with.
    ''' </summary>
    Public Const FieldNamefldGoodsReceivedID As String = "fldGoodsReceivedID"

    ''' <summary>
    ''' BigInt corresponds to a .NET Long, which is why the typed Insert functions convert the
    ''' read-back identity with CLng.
    ''' </summary>
    Public Const FieldTypefldGoodsReceivedID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldGoodsReceivedDate As String = "fldGoodsReceivedDate"

    ''' <summary>
    ''' SQL Server datetime only covers years 1753 to 9999 and stores time to roughly a 1/300 second
    ''' step. A DateTime outside that range fails when the command runs, and the caller sees it as
    ''' an ApplicationException.
    ''' </summary>
    Public Const FieldTypefldGoodsReceivedDate As SqlDbType = SqlDbType.DateTime

    Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"

    ''' <summary>
    ''' SmallInt matches the Short operator-code arguments, so values are limited to -32768 through
    ''' 32767.
    ''' </summary>
    Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt

    Public Const FieldNamefldGoodsReceivedNote As String = "fldGoodsReceivedNote"

    ''' <summary>
    ''' VarChar is a non-Unicode type, so text is stored in the column's code page rather than as
    ''' UTF-16.
    ''' </summary>
    Public Const FieldTypefldGoodsReceivedNote As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldGoodsReceivedSupplierName As String = "fldGoodsReceivedSupplierName"

    Public Const FieldTypefldGoodsReceivedSupplierName As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldGoodsReceivedOrderNo As String = "fldGoodsReceivedOrderNo"

    Public Const FieldTypefldGoodsReceivedOrderNo As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldGoodsReceivedProcessed As String = "fldGoodsReceivedProcessed"

    ''' <summary>
    ''' Bit pairs with the Boolean? arguments: True is stored as 1, False as 0, and a missing value
    ''' as NULL.
    ''' </summary>
    Public Const FieldTypefldGoodsReceivedProcessed As SqlDbType = SqlDbType.Bit

#End Region

#Region " Class Methods "

#Region " Insert Methods "

    ''' <summary>
    ''' Insert records to the table.
    '''              Table Fields:
    '''                 fldGoodsReceivedID - bigint, not null
    '''                 fldGoodsReceivedDate - datetime, not null
    '''                 fldOperatorCode - smallint, not null
    '''                 fldGoodsReceivedNote - varchar(max), not null
    '''                 fldGoodsReceivedSupplierName - varchar(50), null
    '''                 fldGoodsReceivedOrderNo - varchar(20), null
    '''                 fldGoodsReceivedProcessed - bit, null
    ''' </summary>
    Friend Shared Function Insert(ByVal dtfldGoodsReceivedDate As DateTime, ByVal shtfldOperatorCode As Short, _
     ByVal strfldGoodsReceivedNote As String, ByVal strfldGoodsReceivedSupplierName As String, ByVal strfldGoodsReceivedOrderNo As String, _
     ByVal blnfldGoodsReceivedProcessed As Boolean?) As Long

        Try
            ' The identity column is left out of the column list so the server generates the key.
            ' The value is fetched afterwards by the second command below.
            Dim strSql As String = "INSERT INTO [GoodsReceived] ([fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], " & _
             "[fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed]) " & _
             "VALUES (@fldGoodsReceivedDate, @fldOperatorCode, @fldGoodsReceivedNote, @fldGoodsReceivedSupplierName, " & _
             "@fldGoodsReceivedOrderNo, @fldGoodsReceivedProcessed)"

            ' A fresh connection is built for each call from the global connection string. The
            ' Using block disposes it even when an exception leaves early.
            Using myConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                myConnection.Open()

                ' The insert command is disposed before the identity query is created, but both
                ' run on the same open connection, which the read-back depends on.
                Using mySqlCommand As New SqlCommand(strSql, myConnection)
                    ' The timeout is in seconds and applies to this command only. The identity
                    ' query sets its own timeout separately.
                    mySqlCommand.CommandTimeout = 30

                    ' Each parameter's SqlDbType is set explicitly rather than inferred from the
                    ' .NET value. This keeps the SQL types in line with the FieldType constants.
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = dtfldGoodsReceivedDate
                    mySqlCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    ' The note is passed without a Nothing check. A parameter whose Value is
                    ' Nothing is treated by ADO.NET as not supplied, so SQL Server would reject
                    ' the statement rather than store NULL.
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = strfldGoodsReceivedNote

                    ' Nothing is swapped for DBNull.Value because a parameter with a null Value is
                    ' omitted from the call. DBNull.Value is what makes the server store NULL in
                    ' this nullable column.
                    If strfldGoodsReceivedSupplierName Is Nothing Then
                        mySqlCommand.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        mySqlCommand.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = strfldGoodsReceivedSupplierName
                    End If

                    ' This uses the same Nothing-to-DBNull mapping as the supplier name, so a
                    ' Nothing order number becomes a NULL column value.
                    If strfldGoodsReceivedOrderNo Is Nothing Then
                        mySqlCommand.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        mySqlCommand.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = strfldGoodsReceivedOrderNo
                    End If

                    ' Is Nothing on a Boolean? is true when it has no value. For example, passing
                    ' Nothing stores NULL, while passing True takes the Else branch and stores 1.
                    If blnfldGoodsReceivedProcessed Is Nothing Then
                        mySqlCommand.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        ' The nullable value is boxed as a plain Boolean here, because the Is
                        ' Nothing branch has already excluded the empty case.
                        mySqlCommand.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedProcessed
                    End If

                    ' The affected-row count returned by ExecuteNonQuery is not checked. A failed
                    ' insert shows up only as an exception.
                    mySqlCommand.ExecuteNonQuery()
                End Using

                ' @@Identity is scoped to the session, so it must be queried on this same
                ' connection right after the insert. On a different connection it would not
                ' reflect this row.
                Using scCommand As New SqlCommand("SELECT @@Identity", myConnection)
                    scCommand.CommandTimeout = 30
                    ' ExecuteScalar returns @@Identity as a numeric (Decimal) object, which CLng
                    ' narrows to Long. For example, a new row given ID 1042 yields Decimal 1042
                    ' and then 1042L. If no identity was produced, the result is DBNull, CLng
                    ' throws, and the error is wrapped below.
                    Insert = CLng(scCommand.ExecuteScalar)
                End Using

                ' This explicit Close runs only on the success path. If an exception skips it,
                ' Dispose at End Using still closes the connection.
                myConnection.Close()
            End Using

        Catch ex As ThreadAbortException

            ' A bare Throw lets the abort propagate unchanged. This catch must come before the
            ' general one, because ThreadAbortException also derives from Exception and would
            ' otherwise be wrapped.
            Throw

        Catch ex As Exception

            ' Every other failure is rewrapped with the method name and table in the message. The
            ' original exception is kept as InnerException so its SQL error details are not lost.
            Throw New ApplicationException("clsDbGoodsReceived.Insert: " & _
             "Error inserting record to table ""GoodsReceived"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Insert records to the table.
    '''              Table Fields:
    '''                 fldGoodsReceivedID - bigint, not null
    '''                 fldGoodsReceivedDate - datetime, not null
    '''                 fldOperatorCode - smallint, not null
    '''                 fldGoodsReceivedNote - varchar(max), not null
    '''                 fldGoodsReceivedSupplierName - varchar(50), null
    '''                 fldGoodsReceivedOrderNo - varchar(20), null
    '''                 fldGoodsReceivedProcessed - bit, null
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldGoodsReceivedID As Long, ByVal dtfldGoodsReceivedDate As DateTime, _
     ByVal shtfldOperatorCode As Short, ByVal strfldGoodsReceivedNote As String, ByVal strfldGoodsReceivedSupplierName As String, _
     ByVal strfldGoodsReceivedOrderNo As String, ByVal blnfldGoodsReceivedProcessed As Boolean?)

        Try
            ' Turning IDENTITY_INSERT on lets the batch write a caller-chosen value into the
            ' identity column. Turning it off in the same batch matters because SQL Server allows
            ' it on for only one table per session at a time.
            Dim strSql As String = "SET IDENTITY_INSERT [GoodsReceived] ON; INSERT INTO [GoodsReceived] ([fldGoodsReceivedID], [fldGoodsReceivedDate], " & _
             "[fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed]) " & _
             "VALUES (@fldGoodsReceivedID, @fldGoodsReceivedDate, " & _
             "@fldOperatorCode, @fldGoodsReceivedNote, @fldGoodsReceivedSupplierName, " & _
             "@fldGoodsReceivedOrderNo, @fldGoodsReceivedProcessed); SET IDENTITY_INSERT [GoodsReceived] OFF"

            Using myConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                myConnection.Open()

                Using mySqlCommand As New SqlCommand(strSql, myConnection)
                    mySqlCommand.CommandTimeout = 30

                    ' The ID is supplied by the caller, so this overload returns nothing. The key
                    ' is already known.
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = dtfldGoodsReceivedDate
                    mySqlCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    ' As in the identity-generating overload, the note has no Nothing guard, while
                    ' the three nullable columns below are mapped to DBNull.Value.
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = strfldGoodsReceivedNote

                    If strfldGoodsReceivedSupplierName Is Nothing Then
                        mySqlCommand.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        mySqlCommand.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = strfldGoodsReceivedSupplierName
                    End If

                    If strfldGoodsReceivedOrderNo Is Nothing Then
                        mySqlCommand.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        mySqlCommand.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = strfldGoodsReceivedOrderNo
                    End If

                    If blnfldGoodsReceivedProcessed Is Nothing Then
                        mySqlCommand.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        mySqlCommand.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedProcessed
                    End If

                    ' The whole batch, including both SET statements, runs as a single command
                    ' text in one round trip.
                    mySqlCommand.ExecuteNonQuery()
                End Using

                ' The connection is closed here on success and by Dispose otherwise, so the
                ' session holding the IDENTITY_INSERT setting ends with this call.
                myConnection.Close()
            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            ' The message prefix is the same as the other Insert overloads, so these errors cannot
            ' be told apart by prefix alone.
            Throw New ApplicationException("clsDbGoodsReceived.Insert: " & _
             "Error inserting record to table ""GoodsReceived"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Insert records to the table with auto records.
    '''              The value of the autokeys will return through drRow parameter.
    '''              Table Fields:
    '''                 fldGoodsReceivedID - bigint, not null
    '''                 fldGoodsReceivedDate - datetime, not null
    '''                 fldOperatorCode - smallint, not null
    '''                 fldGoodsReceivedNote - varchar(max), not null
    '''                 fldGoodsReceivedSupplierName - varchar(50), null
    '''                 fldGoodsReceivedOrderNo - varchar(20), null
    '''                 fldGoodsReceivedProcessed - bit, null
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbGoodsReceived.clsDrGoodsReceived)

        Try
            ' The column list matches the typed overload, but the values come from the row object
            ' instead of arguments.
            Dim strSql As String = "INSERT INTO [GoodsReceived] ([fldGoodsReceivedDate], " & _
             "[fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed]) " & _
             "VALUES (@fldGoodsReceivedDate, " & _
             "@fldOperatorCode, @fldGoodsReceivedNote, @fldGoodsReceivedSupplierName, " & _
             "@fldGoodsReceivedOrderNo, @fldGoodsReceivedProcessed)"

            Using myConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                myConnection.Open()

                Using mySqlCommand As New SqlCommand(strSql, myConnection)
                    mySqlCommand.CommandTimeout = 30

                    ' Each value is read from the row by its field-name key and passed as it is.
                    ' No Nothing-to-DBNull mapping happens here, so an empty nullable field must
                    ' already hold DBNull.Value in the row to be stored as NULL.
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsReceivedDate)
                    mySqlCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedNote)
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedSupplierName)
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedOrderNo)
                    ' The Bit parameter takes whatever object the row holds for the processed
                    ' flag. That object must be convertible to a bit or be DBNull.Value.
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsReceivedProcessed)

                    mySqlCommand.ExecuteNonQuery()
                End Using

                ' The identity is queried on the same connection, straight after the insert, so it
                ' refers to the row just written.
                Using scCommand As New SqlCommand("SELECT @@Identity", myConnection)
                    scCommand.CommandTimeout = 30
                    ' The new key is written back into the caller's row object, which is how this
                    ' Sub returns it. The raw scalar object is stored without CLng, so any
                    ' conversion is left to the row's indexer.
                    drRow(FieldNamefldGoodsReceivedID) = scCommand.ExecuteScalar
                End Using

                myConnection.Close()
            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            ' The prefix names InsertAutoKeys, which sets these errors apart from the typed Insert
            ' overloads.
            Throw New ApplicationException("clsDbGoodsReceived.InsertAutoKeys: " & _
             "Error inserting record to table ""GoodsReceived"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Insert records to the table with manual keys.
    '''              Table Fields:
    '''                 fldGoodsReceivedID - bigint, not null
    '''                 fldGoodsReceivedDate - datetime, not null
    '''                 fldOperatorCode - smallint, not null
    '''                 fldGoodsReceivedNote - varchar(max), not null
    '''                 fldGoodsReceivedSupplierName - varchar(50), null
    '''                 fldGoodsReceivedOrderNo - varchar(20), null
    '''                 fldGoodsReceivedProcessed - bit, null
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbGoodsReceived.clsDrGoodsReceived)

        Try
            ' This uses the same IDENTITY_INSERT on/insert/off batch as the explicit-ID Insert
            ' overload. Here the ID comes from the row rather than an argument.
            Dim strSql As String = "SET IDENTITY_INSERT [GoodsReceived] ON; INSERT INTO [GoodsReceived] ([fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo]" & ", [fldGoodsReceivedProcessed]) " & _
             "VALUES (@fldGoodsReceivedID, " & _
             "@fldGoodsReceivedDate, @fldOperatorCode, @fldGoodsReceivedNote, @fldGoodsReceivedSupplierName, " & _
             "@fldGoodsReceivedOrderNo, @fldGoodsReceivedProcessed); SET IDENTITY_INSERT [GoodsReceived] OFF"

            Using myConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                myConnection.Open()

                Using mySqlCommand As New SqlCommand(strSql, myConnection)
                    mySqlCommand.CommandTimeout = 30

                    ' The row must already carry the ID to insert. The value is sent unchanged and
                    ' is not read back afterwards.
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsReceivedID)
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsReceivedDate)
                    mySqlCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedNote)
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedSupplierName)
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedOrderNo)
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsReceivedProcessed)

                    ' No identity query follows, because the caller supplied the key.
                    mySqlCommand.ExecuteNonQuery()
                End Using

                myConnection.Close()
            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            ' The prefix reads Insert rather than InsertManualKeys, so a log search for
            ' InsertManualKeys will not find these errors.
            Throw New ApplicationException("clsDbGoodsReceived.Insert: " & _
             "Error inserting record to table ""GoodsReceived"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Insert records to the table.
    '''              Table Fields:
    '''                 fldGoodsReceivedID - bigint, not null
    '''                 fldGoodsReceivedDate - datetime, not null
    '''                 fldOperatorCode - smallint, not null
    '''                 fldGoodsReceivedNote - varchar(max), not null
    '''                 fldGoodsReceivedSupplierName - varchar(50), null
    '''                 fldGoodsReceivedOrderNo - varchar(20), null
    '''                 fldGoodsReceivedProcessed - bit, null
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal dtfldGoodsReceivedDate As DateTime, _
     ByVal shtfldOperatorCode As Short, ByVal strfldGoodsReceivedNote As String, ByVal strfldGoodsReceivedSupplierName As String, _
     ByVal strfldGoodsReceivedOrderNo As String, ByVal blnfldGoodsReceivedProcessed As Boolean?) As Long

        Try
            ' The statement text is the same as the self-connecting identity overload. Only the
            ' connection handling differs.
            Dim strSql As String = "INSERT INTO [GoodsReceived] ([fldGoodsReceivedDate], " & _
             "[fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed]) " & _
             "VALUES (@fldGoodsReceivedDate, " & _
             "@fldOperatorCode, @fldGoodsReceivedNote, @fldGoodsReceivedSupplierName, " & _
             "@fldGoodsReceivedOrderNo, @fldGoodsReceivedProcessed)"

            ' The caller's connection is used as given. It must already be open, and it is neither
            ' closed nor disposed here, so its lifetime and any chaining of inserts in one session
            ' stay with the caller.
            Using mySqlCommand As New SqlCommand(strSql, scConnection)
                mySqlCommand.CommandTimeout = 30

                mySqlCommand.Parameters.Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = dtfldGoodsReceivedDate
                mySqlCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                mySqlCommand.Parameters.Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = strfldGoodsReceivedNote

                ' The nullable arguments follow the same rule as the other typed overloads:
                ' Nothing becomes DBNull.Value and is stored as NULL.
                If strfldGoodsReceivedSupplierName Is Nothing Then
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = strfldGoodsReceivedSupplierName
                End If

                If strfldGoodsReceivedOrderNo Is Nothing Then
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = strfldGoodsReceivedOrderNo
                End If

                If blnfldGoodsReceivedProcessed Is Nothing Then
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedProcessed
                End If

                ' The insert runs in the caller's session. Anything the caller set on that session
                ' beforehand also applies to this statement.
                mySqlCommand.ExecuteNonQuery()
            End Using

            ' The identity query uses the same caller connection and must follow the insert
            ' directly. If another insert ran on that connection in between, @@Identity would
            ' reflect that one instead.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                ' This uses the same Decimal-to-Long conversion as the self-connecting overload. A
                ' DBNull result makes CLng throw, and the error is wrapped below.
                Insert = CLng(scCommand.ExecuteScalar)
            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceived.Insert: " & _
             "Error inserting record to table ""GoodsReceived"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Insert records to the table.
    '''              Table Fields:
    '''                 fldGoodsReceivedID - bigint, not null
    '''                 fldGoodsReceivedDate - datetime, not null
    '''                 fldOperatorCode - smallint, not null
    '''                 fldGoodsReceivedNote - varchar(max), not null
    '''                 fldGoodsReceivedSupplierName - varchar(50), null
    '''                 fldGoodsReceivedOrderNo - varchar(20), null
    '''                 fldGoodsReceivedProcessed - bit, null
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldGoodsReceivedID As Long, ByVal dtfldGoodsReceivedDate As DateTime, ByVal shtfldOperatorCode As Short, ByVal strfldGoodsReceivedNote As String, ByVal strfldGoodsReceivedSupplierName As String, ByVal strfldGoodsReceivedOrderNo As String, ByVal blnfldGoodsReceivedProcessed As Boolean?)

        Try
            ' Unlike the self-connecting explicit-ID overload, this text sets no IDENTITY_INSERT.
            ' SQL Server accepts the explicit ID only if IDENTITY_INSERT is already on for
            ' GoodsReceived in the caller's session.
            Dim strSql As String = "INSERT INTO [GoodsReceived] ([fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo]" & ", [fldGoodsReceivedProcessed]) " & _
             "VALUES (@fldGoodsReceivedID, " & _
             "@fldGoodsReceivedDate, @fldOperatorCode, @fldGoodsReceivedNote, @fldGoodsReceivedSupplierName, " & _
             "@fldGoodsReceivedOrderNo, @fldGoodsReceivedProcessed)"

            Using mySqlCommand As New SqlCommand(strSql, scConnection)
                mySqlCommand.CommandTimeout = 30

                ' The caller-chosen key is bound as BigInt, matching FieldTypefldGoodsReceivedID.
                mySqlCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                mySqlCommand.Parameters.Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = dtfldGoodsReceivedDate
                mySqlCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                mySqlCommand.Parameters.Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = strfldGoodsReceivedNote

                If strfldGoodsReceivedSupplierName Is Nothing Then
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = strfldGoodsReceivedSupplierName
                End If

                If strfldGoodsReceivedOrderNo Is Nothing Then
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = strfldGoodsReceivedOrderNo
                End If

                If blnfldGoodsReceivedProcessed Is Nothing Then
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    mySqlCommand.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedProcessed
                End If

                ' Nothing is read back after the insert, and the connection is left open for the
                ' caller's next command.
                mySqlCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceived.Insert: " & _
             "Error inserting record to table ""GoodsReceived"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Insert records to the table with auto records.
    '''              The value of the autokeys will return through drRow parameter.
    '''              Table Fields:
    '''                 fldGoodsReceivedID - bigint, not null
    '''                 fldGoodsReceivedDate - datetime, not null
    '''                 fldOperatorCode - smallint, not null
    '''                 fldGoodsReceivedNote - varchar(max), not null
    '''                 fldGoodsReceivedSupplierName - varchar(50), null
    '''                 fldGoodsReceivedOrderNo - varchar(20), null
    '''                 fldGoodsReceivedProcessed - bit, null
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbGoodsReceived.clsDrGoodsReceived)

        Try
            ' This is the row-based insert that lets the server assign the identity, running on
            ' the caller's connection.
            Dim strSql As String = "INSERT INTO [GoodsReceived] ([fldGoodsReceivedDate], " & _
             "[fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], " & _
             "[fldGoodsReceivedProcessed]) " & _
             "VALUES (@fldGoodsReceivedDate, " & _
             "@fldOperatorCode, @fldGoodsReceivedNote, @fldGoodsReceivedSupplierName, " & _
             "@fldGoodsReceivedOrderNo, @fldGoodsReceivedProcessed)"

            Using mySqlCommand As New SqlCommand(strSql, scConnection)
                mySqlCommand.CommandTimeout = 30

                ' As in the self-connecting row overload, the row values go to the parameters
                ' unchanged. Fields meant to be NULL must hold DBNull.Value.
                mySqlCommand.Parameters.Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsReceivedDate)
                mySqlCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                mySqlCommand.Parameters.Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedNote)
                mySqlCommand.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedSupplierName)
                mySqlCommand.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedOrderNo)
                mySqlCommand.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsReceivedProcessed)

                mySqlCommand.ExecuteNonQuery()
            End Using

            ' Because the caller owns the connection, the read-back is correct only if no other
            ' statement on that session inserted into an identity table between these two
            ' commands.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                ' The scalar result is written straight into the row's ID field, with no
                ' conversion here.
                drRow(FieldNamefldGoodsReceivedID) = scCommand.ExecuteScalar
            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceived.InsertAutoKeys: " & _
             "Error inserting record to table ""GoodsReceived"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Insert records to the table with manual keys.
    '''              Table Fields:
    '''                 fldGoodsReceivedID - bigint, not null
    '''                 fldGoodsReceivedDate - datetime, not null
    '''                 fldOperatorCode - smallint, not null
    '''                 fldGoodsReceivedNote - varchar(max), not null
    '''                 fldGoodsReceivedSupplierName - varchar(50), null
    '''                 fldGoodsReceivedOrderNo - varchar(20), null
    '''                 fldGoodsReceivedProcessed - bit, null
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbGoodsReceived.clsDrGoodsReceived)

        Try
            ' This inserts with a row-supplied key on the caller's connection. As with the typed
            ' counterpart, no IDENTITY_INSERT toggle is included, so the session must already
            ' permit explicit IDs.
            Dim strSql As String = "INSERT INTO [GoodsReceived] ([fldGoodsReceivedID], " & _
             "[fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo]" & ", [fldGoodsReceivedProcessed]) " & _
             "VALUES (@fldGoodsReceivedID, " & _
             "@fldGoodsReceivedDate, @fldOperatorCode, @fldGoodsReceivedNote, @fldGoodsReceivedSupplierName, " & _
             "@fldGoodsReceivedOrderNo, @fldGoodsReceivedProcessed)"

            Using mySqlCommand As New SqlCommand(strSql, scConnection)
                mySqlCommand.CommandTimeout = 30

                ' The ID must be set in the row before the call, because it is bound exactly as
                ' the row holds it.
                mySqlCommand.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsReceivedID)
                mySqlCommand.Parameters.Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsReceivedDate)
                mySqlCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                mySqlCommand.Parameters.Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedNote)
                mySqlCommand.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedSupplierName)
                mySqlCommand.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedOrderNo)
                mySqlCommand.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsReceivedProcessed)

                ' The connection stays open afterwards, and any error is wrapped under the Insert
                ' prefix like the other manual-key path.
                mySqlCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceived.Insert: " & _
             "Error inserting record to table ""GoodsReceived"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

#End Region

End Class
