' Writes single rows into the BatchDetails SQL Server table through parameterised INSERT
' statements. The column-name constants link these statements to the row objects: the row-based
' inserts use them to read each value from a clsDrBatchDetails and, when the server assigns the
' key, to write it back. Each insert either leaves fldBatchDetailsID to the identity column and
' reads it back with SELECT @@Identity on the same connection, or supplies the key itself inside
' SET IDENTITY_INSERT ON/OFF. Every method except the last opens and disposes its own connection,
' while the last borrows the caller's open one. Errors other than a thread abort are rethrown as
' an ApplicationException that wraps the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchDetails
    'CONSTANT string expressions to represent each field name
    Public Const FieldNamefldBatchDetailsID As String = "fldBatchDetailsID"
    Public Const FieldNamefldBatchDetailsDate As String = "fldBatchDetailsDate"
    Public Const FieldNamefldKillNumber As String = "fldKillNumber"
    Public Const FieldNamefldSizeID As String = "fldSizeID"
    Public Const FieldNamefldBatchDetailsWeight As String = "fldBatchDetailsWeight"
    Public Const FieldNamefldBatchID As String = "fldBatchID"
    Public Const FieldNamefldBatchDetailsPrice As String = "fldBatchDetailsPrice"
    Public Const FieldNamefldBatchDetailsKillFee As String = "fldBatchDetailsKillFee"
    Public Const FieldNamefldBatchDetailsBoningFee As String = "fldBatchDetailsBoningFee"
    Public Const FieldNamefldBatchDetailsHideRabate As String = "fldBatchDetailsHideRabate"
    Public Const FieldNamefldBatchDetailsOffalCharge As String = "fldBatchDetailsOffalCharge"
    ''' <summary>
    ''' These two names lack the fld prefix of the rest because they match the column names written
    ''' into the SQL text below. The row-based inserts index the row with them, so renaming either
    ''' the constant or the column alone breaks those inserts at run time.
    ''' </summary>
    Public Const FieldNameBatchDetailsStatus As String = "BatchDetailsStatus"
    Public Const FieldNameBatchDetailsHotWgt As String = "BatchDetailsHotWgt"

    'CONSTANT SqlDbType expressions to represent each field's type
    Public Const FieldTypefldBatchDetailsID As SqlDbType = SqlDbType.BigInt
    ''' <summary>
    ''' Weight is typed Money, the price, fee, rebate, offal and hot-weight amounts are Decimal, and
    ''' the keys are BigInt. The insert methods repeat these types literally in each Parameters.Add
    ''' instead of reading these constants, so a type change has to be made in both places to stay
    ''' consistent.
    ''' </summary>
    Public Const FieldTypefldBatchDetailsDate As SqlDbType = SqlDbType.DateTime
    Public Const FieldTypefldKillNumber As SqlDbType = SqlDbType.BigInt
    Public Const FieldTypefldSizeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldTypefldBatchDetailsWeight As SqlDbType = SqlDbType.Money
    Public Const FieldTypefldBatchID As SqlDbType = SqlDbType.BigInt
    Public Const FieldTypefldBatchDetailsPrice As SqlDbType = SqlDbType.Decimal
    Public Const FieldTypefldBatchDetailsKillFee As SqlDbType = SqlDbType.Decimal
    Public Const FieldTypefldBatchDetailsBoningFee As SqlDbType = SqlDbType.Decimal
    Public Const FieldTypefldBatchDetailsHideRabate As SqlDbType = SqlDbType.Decimal
    Public Const FieldTypefldBatchDetailsOffalCharge As SqlDbType = SqlDbType.Decimal
    Public Const FieldTypeBatchDetailsStatus As SqlDbType = SqlDbType.NVarChar
    Public Const FieldTypeBatchDetailsHotWgt As SqlDbType = SqlDbType.Decimal


    'insert a record to BatchDetails and return autonumber's value
    Friend Shared Function Insert(ByVal dtfldBatchDetailsDate As DateTime, ByVal lngfldKillNumber As Long, ByVal lngfldSizeID As Long, ByVal decfldBatchDetailsWeight As Decimal, ByVal lngfldBatchID As Long, ByVal decfldBatchDetailsPrice As Decimal, ByVal decfldBatchDetailsKillFee As Decimal, _
             ByVal decfldBatchDetailsBoningFee As Decimal, ByVal decfldBatchDetailsHideRabate As Decimal, ByVal decfldBatchDetailsOffalCharge As Decimal?, ByVal strBatchDetailsStatus As String, ByVal decBatchDetailsHotWgt As Decimal?) As Long

        ' Overload that lets the server generate the key. It takes every column except
        ' fldBatchDetailsID, inserts them, then reads the new identity on the same connection and
        ' returns it. The offal charge, status and hot weight may be Nothing and are stored as
        ' NULL; the other inputs are value types and are always sent. On any failure the method
        ' throws, so a returned value always comes from a completed insert.
        Dim sSql As String
        Dim sConnectionString As String
        Dim lngNewID As Long

        Try

            ' fldBatchDetailsID is left out of the column list so the identity column fills it.
            ' Each @name here must match a name given to Parameters.Add below. SqlClient binds by
            ' name, so the order of the Add calls does not matter, but a misspelt name fails with
            ' a missing-parameter error.
            sSql = "INSERT INTO [BatchDetails] " & _
                        "([fldBatchDetailsDate], " & _
                        "[fldKillNumber], " & _
                        "[fldSizeID], " & _
                        "[fldBatchDetailsWeight], " & _
                        "[fldBatchID], " & _
                        "[fldBatchDetailsPrice], " & _
                        "[fldBatchDetailsKillFee], " & _
                        "[fldBatchDetailsBoningFee], " & _
                        "[fldBatchDetailsHideRabate], " & _
                   "[fldBatchDetailsOffalCharge], " & _
                   "[BatchDetailsStatus], " & _
                    "[BatchDetailsHotWgt]) " & _
                 "VALUES (@fldBatchDetailsDate, " & _
                        "@fldKillNumber, " & _
                        "@fldSizeID, " & _
                        "@fldBatchDetailsWeight, " & _
                        "@fldBatchID, " & _
                        "@fldBatchDetailsPrice, " & _
                        "@fldBatchDetailsKillFee, " & _
                        "@fldBatchDetailsBoningFee, " & _
                        "@fldBatchDetailsHideRabate, " & _
                    "@fldBatchDetailsOffalCharge, " & _
                    "@BatchDetailsStatus, " & _
                    "@BatchDetailsHotWgt)"

            ' The connection string is read on every call, so each call works on a new
            ' SqlConnection and nothing stays open between calls.
            sConnectionString = Connection.PcsConnectionString

            ' The Using block disposes the connection even when the insert or the identity query
            ' throws, before the Catch below wraps the error.
            Using scConnection As New SqlConnection(sConnectionString)
                scConnection.Open()
                Using cmdToExecute As New SqlCommand(sSql, scConnection)
                    ' Allows thirty seconds for the command before SqlClient raises a timeout,
                    ' which the Catch turns into an ApplicationException.
                    cmdToExecute.CommandTimeout = 30

                    cmdToExecute.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = dtfldBatchDetailsDate
                    cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                    cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                    ' Weight goes in as Money, which holds four decimal places, so a weight such
                    ' as 250.123456 is not stored with all its digits.
                    cmdToExecute.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = decfldBatchDetailsWeight
                    cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                    cmdToExecute.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = decfldBatchDetailsPrice
                    cmdToExecute.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = decfldBatchDetailsKillFee
                    cmdToExecute.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = decfldBatchDetailsBoningFee
                    cmdToExecute.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = decfldBatchDetailsHideRabate
                    ' A Nothing nullable is turned into DBNull.Value because SqlClient treats a
                    ' parameter whose Value is Nothing as not supplied, and the command then
                    ' fails. For example, an offal charge of Nothing stores NULL, while 12.50
                    ' stores 12.50.
                    If decfldBatchDetailsOffalCharge Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = decfldBatchDetailsOffalCharge
                    End If
                    ' Status is a reference type, so Nothing is tested directly. An empty string
                    ' is not Nothing and is stored as an empty string, not NULL.
                    If strBatchDetailsStatus Is Nothing Then
                        cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = strBatchDetailsStatus
                    End If
                    ' Hot weight follows the same rule: Nothing becomes NULL, and any value,
                    ' including 0, is stored as that value.
                    If decBatchDetailsHotWgt Is Nothing Then
                        cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = decBatchDetailsHotWgt
                    End If
                    'execute query
                    cmdToExecute.ExecuteNonQuery()
                End Using

                'retrieve the autonumber value
                Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' @@Identity returns the last identity value produced in this session, so this
                    ' query reuses the connection the insert ran on and runs right after it. The
                    ' value comes back as a numeric Object, and CLng converts it to the Long the
                    ' method returns.
                    lngNewID = CLng(cmdToExecute.ExecuteScalar())
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so callers see the abort itself rather than an
            ' ApplicationException wrapping it.
            Throw
        Catch ex As Exception
            ' Every other error, from opening the connection to reading the identity, is wrapped
            ' with the method and table name in the message. The original is kept as
            ' InnerException, preserving its type and stack trace.
            Throw New System.ApplicationException("clsDbBatchDetails.Insert: Error inserting record to table ""BatchDetails"": " & _
                   ex.Message, ex)
        End Try

        Return lngNewID
    End Function

    'insert a record to BatchDetails using existing key values
    Friend Shared Sub Insert(ByVal lngfldBatchDetailsID As Long, ByVal dtfldBatchDetailsDate As DateTime, ByVal lngfldKillNumber As Long, ByVal lngfldSizeID As Long, ByVal decfldBatchDetailsWeight As Decimal, ByVal lngfldBatchID As Long, ByVal decfldBatchDetailsPrice As Decimal, _
             ByVal decfldBatchDetailsKillFee As Decimal, ByVal decfldBatchDetailsBoningFee As Decimal, ByVal decfldBatchDetailsHideRabate As Decimal, ByVal decfldBatchDetailsOffalCharge As Decimal?, ByVal strBatchDetailsStatus As String, ByVal decBatchDetailsHotWgt As Decimal?)

        ' Overload that takes the key from the caller. fldBatchDetailsID is written as given, no
        ' identity is read back, and nothing is returned. Offal charge, status and hot weight are
        ' handled for Nothing the same way as in the generating overload.
        Dim sSql As String
        Dim sConnectionString As String

        Try
            ' IDENTITY_INSERT must be ON for an explicit value to go into the identity column. It
            ' is set and cleared in the same batch because a session may have it ON for only one
            ' table at a time.
            sSql = "SET IDENTITY_INSERT [BatchDetails] ON; INSERT INTO [BatchDetails] " & _
                        "([fldBatchDetailsID], " & _
                        "[fldBatchDetailsDate], " & _
                        "[fldKillNumber], " & _
                        "[fldSizeID], " & _
                        "[fldBatchDetailsWeight], " & _
                        "[fldBatchID], " & _
                        "[fldBatchDetailsPrice], " & _
                        "[fldBatchDetailsKillFee], " & _
                        "[fldBatchDetailsBoningFee], " & _
                        "[fldBatchDetailsHideRabate], " & _
                        "[fldBatchDetailsOffalCharge], " & _
                        "[BatchDetailsStatus], " & _
                    "[BatchDetailsHotWgt]) " & _
                 "VALUES (@fldBatchDetailsID, " & _
                        "@fldBatchDetailsDate, " & _
                        "@fldKillNumber, " & _
                        "@fldSizeID, " & _
                        "@fldBatchDetailsWeight, " & _
                        "@fldBatchID, " & _
                        "@fldBatchDetailsPrice, " & _
                        "@fldBatchDetailsKillFee, " & _
                        "@fldBatchDetailsBoningFee, " & _
                        "@fldBatchDetailsHideRabate, " & _
                        "@fldBatchDetailsOffalCharge, " & _
                        "@BatchDetailsStatus, " & _
                        "@BatchDetailsHotWgt); SET IDENTITY_INSERT [BatchDetails] OFF"

            sConnectionString = Connection.PcsConnectionString

            Using scConnection As New SqlConnection(sConnectionString)
                scConnection.Open()
                Using cmdToExecute As New SqlCommand(sSql, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' The caller chooses the key value, and this method sends it as BigInt without
                    ' any check of its own.
                    cmdToExecute.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = lngfldBatchDetailsID
                    cmdToExecute.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = dtfldBatchDetailsDate
                    cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                    cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                    cmdToExecute.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = decfldBatchDetailsWeight
                    cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                    cmdToExecute.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = decfldBatchDetailsPrice
                    cmdToExecute.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = decfldBatchDetailsKillFee
                    cmdToExecute.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = decfldBatchDetailsBoningFee
                    cmdToExecute.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = decfldBatchDetailsHideRabate
                    If decfldBatchDetailsOffalCharge Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = decfldBatchDetailsOffalCharge
                    End If
                    If strBatchDetailsStatus Is Nothing Then
                        cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = strBatchDetailsStatus
                    End If
                    If decBatchDetailsHotWgt Is Nothing Then
                        cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = decBatchDetailsHotWgt
                    End If
                    'execute query
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchDetails.Insert: Error inserting record to table ""BatchDetails"": " & _
                   ex.Message, ex)
        End Try
    End Sub

    'insert single record to BatchDetails using fields from an existing DataRow
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrBatchDetails)
        ' Row-based counterpart of the generating Insert. Every column value except the key is
        ' read from drRow by the field-name constants. After the insert, the new identity is
        ' stored into the row's fldBatchDetailsID, so the caller's row object carries the
        ' generated key and nothing is returned.
        Dim sSql As String
        Dim sConnectionString As String


        Try

            ' The column list matches the generating Insert above. A column added to the table
            ' must be added both to this SQL and to the parameters below.
            sSql = "INSERT INTO [BatchDetails] " & _
                        "([fldBatchDetailsDate], " & _
                        "[fldKillNumber], " & _
                        "[fldSizeID], " & _
                        "[fldBatchDetailsWeight], " & _
                        "[fldBatchID], " & _
                        "[fldBatchDetailsPrice], " & _
                        "[fldBatchDetailsKillFee], " & _
                        "[fldBatchDetailsBoningFee], " & _
                        "[fldBatchDetailsHideRabate], " & _
                        "[fldBatchDetailsOffalCharge], " & _
                        "[BatchDetailsStatus], " & _
                    "[BatchDetailsHotWgt]) " & _
                 "VALUES (@fldBatchDetailsDate, " & _
                        "@fldKillNumber, " & _
                        "@fldSizeID, " & _
                        "@fldBatchDetailsWeight, " & _
                        "@fldBatchID, " & _
                        "@fldBatchDetailsPrice, " & _
                        "@fldBatchDetailsKillFee, " & _
                        "@fldBatchDetailsBoningFee, " & _
                        "@fldBatchDetailsHideRabate, " & _
                        "@fldBatchDetailsOffalCharge, " & _
                        "@BatchDetailsStatus, " & _
                        "@BatchDetailsHotWgt)"

            sConnectionString = Connection.PcsConnectionString

            Using scConnection As New SqlConnection(sConnectionString)
                scConnection.Open()
                Using cmdToExecute As New SqlCommand(sSql, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' Values pass through as Objects taken straight from the row, so their
                    ' conversion to each SqlDbType happens only when the command executes.
                    cmdToExecute.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldBatchDetailsDate)
                    cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldKillNumber)
                    cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSizeID)
                    cmdToExecute.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldBatchDetailsWeight)
                    cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldBatchID)
                    cmdToExecute.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchDetailsPrice)
                    cmdToExecute.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchDetailsKillFee)
                    cmdToExecute.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchDetailsBoningFee)
                    cmdToExecute.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchDetailsHideRabate)
                    ' Offal charge, status and hot weight get no Nothing test here, unlike the
                    ' typed overloads. A column holding DBNull in the row is sent as NULL as it
                    ' stands.
                    cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchDetailsOffalCharge)
                    cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBatchDetailsStatus)
                    cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = drRow.Item(FieldNameBatchDetailsHotWgt)
                    'execute query
                    cmdToExecute.ExecuteNonQuery()
                End Using

                'retrieve the autonumber value
                Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' The identity comes from the same connection right after the insert, as in
                    ' the generating Insert, and is written into the row through its default
                    ' indexer. It is not passed through CLng, so any conversion to the column's
                    ' type is left to the row.
                    drRow(FieldNamefldBatchDetailsID) = cmdToExecute.ExecuteScalar()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names InsertAutoKeys so a wrapped error points at this row-based path.
            Throw New System.ApplicationException("clsDbBatchDetails.InsertAutoKeys: Error inserting record to table ""BatchDetails"": " & _
                   ex.Message, ex)
        End Try
    End Sub

    'insert a single record to BatchDetails using existing DataRow (including Pk fields)
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrBatchDetails)
        ' Row-based counterpart of the explicit-key Insert. The key is read from drRow along with
        ' every other column, so the row must already hold fldBatchDetailsID before the call. The
        ' row is only read here, never written.
        Dim sSql As String
        Dim sConnectionString As String


        Try
            ' Uses the same IDENTITY_INSERT ON/OFF batch as the explicit-key Insert overload, so
            ' the key comes from the row rather than from the identity column.
            sSql = "SET IDENTITY_INSERT [BatchDetails] ON; INSERT INTO [BatchDetails] " & _
                        "([fldBatchDetailsID], " & _
                        "[fldBatchDetailsDate], " & _
                        "[fldKillNumber], " & _
                        "[fldSizeID], " & _
                        "[fldBatchDetailsWeight], " & _
                        "[fldBatchID], " & _
                        "[fldBatchDetailsPrice], " & _
                        "[fldBatchDetailsKillFee], " & _
                        "[fldBatchDetailsBoningFee], " & _
                        "[fldBatchDetailsHideRabate], " & _
                        "[fldBatchDetailsOffalCharge], " & _
                        "[BatchDetailsStatus], " & _
                    "[BatchDetailsHotWgt]) " & _
                 "VALUES (@fldBatchDetailsID, " & _
                        "@fldBatchDetailsDate, " & _
                        "@fldKillNumber, " & _
                        "@fldSizeID, " & _
                        "@fldBatchDetailsWeight, " & _
                        "@fldBatchID, " & _
                        "@fldBatchDetailsPrice, " & _
                        "@fldBatchDetailsKillFee, " & _
                        "@fldBatchDetailsBoningFee, " & _
                        "@fldBatchDetailsHideRabate, " & _
                        "@fldBatchDetailsOffalCharge, " & _
                        "@BatchDetailsStatus, " & _
                        "@BatchDetailsHotWgt); SET IDENTITY_INSERT [BatchDetails] OFF"

            sConnectionString = Connection.PcsConnectionString

            Using scConnection As New SqlConnection(sConnectionString)
                scConnection.Open()
                Using cmdToExecute As New SqlCommand(sSql, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' This value is the one difference from InsertAutoKeys: there the key is
                    ' written into the row after the insert, here it is read from the row and sent
                    ' with it.
                    cmdToExecute.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldBatchDetailsID)
                    cmdToExecute.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldBatchDetailsDate)
                    cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldKillNumber)
                    cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSizeID)
                    cmdToExecute.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldBatchDetailsWeight)
                    cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldBatchID)
                    cmdToExecute.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchDetailsPrice)
                    cmdToExecute.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchDetailsKillFee)
                    cmdToExecute.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchDetailsBoningFee)
                    cmdToExecute.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchDetailsHideRabate)
                    cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchDetailsOffalCharge)
                    cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBatchDetailsStatus)
                    cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = drRow.Item(FieldNameBatchDetailsHotWgt)
                    'execute query
                    cmdToExecute.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBatchDetails.Insert: Error inserting record to table ""BatchDetails"": " & _
                   ex.Message, ex)
        End Try
    End Sub

    'insert a record to BatchDetails and return autonumber's value
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal dtfldBatchDetailsDate As DateTime, ByVal lngfldKillNumber As Long, ByVal lngfldSizeID As Long, ByVal decfldBatchDetailsWeight As Decimal, ByVal lngfldBatchID As Long, ByVal decfldBatchDetailsPrice As Decimal, _
             ByVal decfldBatchDetailsKillFee As Decimal, ByVal decfldBatchDetailsBoningFee As Decimal, ByVal decfldBatchDetailsHideRabate As Decimal, ByVal decfldBatchDetailsOffalCharge As Decimal?, ByVal strBatchDetailsStatus As String, ByVal decBatchDetailsHotWgt As Decimal?) As Long

        ' Generating Insert that runs on a connection the caller owns. It never opens, closes or
        ' disposes scConnection, so the caller must pass it already open and release it
        ' afterwards. Because the identity query shares that connection and runs right after the
        ' insert, the returned key belongs to this insert even when the caller runs several
        ' inserts in turn on the same connection.
        Dim sSql As String
        Dim lngNewID As Long

        Try

            sSql = "INSERT INTO [BatchDetails] " & _
                        "([fldBatchDetailsDate], " & _
                        "[fldKillNumber], " & _
                        "[fldSizeID], " & _
                        "[fldBatchDetailsWeight], " & _
                        "[fldBatchID], " & _
                        "[fldBatchDetailsPrice], " & _
                        "[fldBatchDetailsKillFee], " & _
                        "[fldBatchDetailsBoningFee], " & _
                        "[fldBatchDetailsHideRabate], " & _
                   "[fldBatchDetailsOffalCharge], " & _
                   "[BatchDetailsStatus], " & _
                    "[BatchDetailsHotWgt]) " & _
                 "VALUES (@fldBatchDetailsDate, " & _
                        "@fldKillNumber, " & _
                        "@fldSizeID, " & _
                        "@fldBatchDetailsWeight, " & _
                        "@fldBatchID, " & _
                        "@fldBatchDetailsPrice, " & _
                        "@fldBatchDetailsKillFee, " & _
                        "@fldBatchDetailsBoningFee, " & _
                        "@fldBatchDetailsHideRabate, " & _
                    "@fldBatchDetailsOffalCharge, " & _
                    "@BatchDetailsStatus, " & _
                    "@BatchDetailsHotWgt)"


            ' Only the commands are disposed here, so scConnection stays open for the caller
            ' whether the method returns or throws.
            Using cmdToExecute As New SqlCommand(sSql, scConnection)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = dtfldBatchDetailsDate
                cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                cmdToExecute.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = decfldBatchDetailsWeight
                cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                cmdToExecute.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = decfldBatchDetailsPrice
                cmdToExecute.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = decfldBatchDetailsKillFee
                cmdToExecute.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = decfldBatchDetailsBoningFee
                cmdToExecute.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = decfldBatchDetailsHideRabate
                ' Converts Nothing to DBNull.Value as in the other typed overloads, for the same
                ' reason.
                If decfldBatchDetailsOffalCharge Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = decfldBatchDetailsOffalCharge
                End If
                If strBatchDetailsStatus Is Nothing Then
                    cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = strBatchDetailsStatus
                End If
                If decBatchDetailsHotWgt Is Nothing Then
                    cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = decBatchDetailsHotWgt
                End If
                'execute query
                cmdToExecute.ExecuteNonQuery()
            End Using

            'retrieve the autonumber value
            Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
                cmdToExecute.CommandTimeout = 30

                ' Reads the identity on the caller's connection right after the insert and
                ' converts the numeric result with CLng.
                lngNewID = CLng(cmdToExecute.ExecuteScalar())
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors are wrapped the same way as in the other overloads. The caller's connection
            ' is not closed here, so after a failure the caller must still dispose it.
            Throw New System.ApplicationException("clsDbBatchDetails.Insert: Error inserting record to table ""BatchDetails"": " & _
                   ex.Message, ex)
        End Try

        Return lngNewID
    End Function

End Class
