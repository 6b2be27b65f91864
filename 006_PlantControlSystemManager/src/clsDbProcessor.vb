' Inserts rows into the [Processor] table, either through a fresh connection built from
' Connection.PcsConnectionString or through an open SqlConnection the caller passes in. There are
' two kinds of insert: one lets the server generate fldProcessorID and then reads it back with
' SELECT @@Identity on the same connection, and the other writes a caller-chosen ID. The row-based
' variants read each value from a clsDrProcessor by the column-name constants, and the auto-key
' one writes the new ID back into that row. Every method rethrows thread aborts unchanged and
' wraps any other failure in an ApplicationException that names the method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProcessor
    ''' <summary>
    ''' Each FieldName constant is the exact column name in [Processor] and also serves as the key
    ''' for indexing a clsDrProcessor row in InsertAutoKeys and InsertManualKeys, so renaming one
    ''' changes both the lookup and the column the row must expose. The FieldType partner records
    ''' the SqlDbType that the insert methods declare for that column's parameter.
    ''' </summary>
    Public Const FieldNamefldProcessorID As String = "fldProcessorID"
    ''' <summary>
    ''' BigInt maps to Long, which is the type of the explicit-key parameters and of the value
    ''' returned by the auto-key Insert.
    ''' </summary>
    Public Const FieldTypefldProcessorID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldProcessorCode As String = "fldProcessorCode"
    Public Const FieldTypefldProcessorCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProcessorName As String = "fldProcessorName"
    Public Const FieldTypefldProcessorName As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProcessorAddress As String = "fldProcessorAddress"
    Public Const FieldTypefldProcessorAddress As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProcessorCity As String = "fldProcessorCity"
    Public Const FieldTypefldProcessorCity As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProcessorState As String = "fldProcessorState"
    Public Const FieldTypefldProcessorState As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProcessorPostcode As String = "fldProcessorPostcode"
    Public Const FieldTypefldProcessorPostcode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProcessorTel As String = "fldProcessorTel"
    Public Const FieldTypefldProcessorTel As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProcessorFax As String = "fldProcessorFax"
    Public Const FieldTypefldProcessorFax As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProcessorEmail As String = "fldProcessorEmail"
    Public Const FieldTypefldProcessorEmail As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProcessorWeb As String = "fldProcessorWeb"
    Public Const FieldTypefldProcessorWeb As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProcessorABN As String = "fldProcessorABN"
    Public Const FieldTypefldProcessorABN As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProcessorContact1 As String = "fldProcessorContact1"
    Public Const FieldTypefldProcessorContact1 As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldProcessorContact2 As String = "fldProcessorContact2"
    Public Const FieldTypefldProcessorContact2 As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' This is the only Bit column in the list. It is bound from a Boolean, or from whatever value
    ''' the row holds in this column.
    ''' </summary>
    Public Const FieldNamefldProcessorActive As String = "fldProcessorActive"
    Public Const FieldTypefldProcessorActive As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' Opens its own connection, inserts one row with a server-generated ID, and returns that ID.
    ''' Every argument except the Boolean is sent as VarChar.
    ''' </summary>
    Friend Shared Overloads Function Insert(ByVal strfldProcessorCode As String, ByVal strfldProcessorName As String, ByVal strfldProcessorAddress As String, ByVal strfldProcessorCity As String, ByVal strfldProcessorState As String, ByVal strfldProcessorPostcode As String, ByVal strfldProcessorTel As String, ByVal strfldProcessorFax As String, ByVal strfldProcessorEmail As String, ByVal strfldProcessorWeb As String, ByVal strfldProcessorABN As String, ByVal strfldProcessorContact1 As String, ByVal strfldProcessorContact2 As String, ByVal blnfldProcessorActive As Boolean) As Long
        Try
            ' fldProcessorID is left out of the column list so the server assigns it. The column
            ' names and @-placeholders must stay in the same order pair by pair, or values land in
            ' the wrong columns.
            Dim strSQL As String = "INSERT INTO [Processor] " & _
                    "([fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]) " & _
                    "VALUES (@fldProcessorCode, @fldProcessorName, @fldProcessorAddress, @fldProcessorCity, @fldProcessorState, @fldProcessorPostcode, @fldProcessorTel, @fldProcessorFax, @fldProcessorEmail, @fldProcessorWeb, @fldProcessorABN, @fldProcessorContact1, @fldProcessorContact2, @fldProcessorActive)"
            ' A new connection is opened on each call. The Using block disposes it even when the
            ' insert or the identity query throws, so a failure does not leave it open.
            Using cnInsert As New SqlConnection(Connection.PcsConnectionString)
                cnInsert.Open()

                Using cmdInsert As SqlCommand = New SqlCommand(strSQL, cnInsert)
                    ' The 30-second limit applies to this command only; the identity query sets
                    ' its own.
                    cmdInsert.CommandTimeout = 30

                    ' These VarChar parameters are declared without a size, so SqlClient sizes
                    ' each one from the value given. Each name passed to Add must match a
                    ' placeholder in strSQL exactly, or the server reports an undeclared variable.
                    cmdInsert.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = strfldProcessorCode
                    cmdInsert.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = strfldProcessorName
                    cmdInsert.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = strfldProcessorAddress
                    cmdInsert.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = strfldProcessorCity
                    cmdInsert.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = strfldProcessorState
                    cmdInsert.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = strfldProcessorPostcode
                    cmdInsert.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = strfldProcessorTel
                    cmdInsert.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = strfldProcessorFax
                    cmdInsert.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = strfldProcessorEmail
                    cmdInsert.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = strfldProcessorWeb
                    cmdInsert.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = strfldProcessorABN
                    cmdInsert.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = strfldProcessorContact1
                    cmdInsert.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = strfldProcessorContact2
                    cmdInsert.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = blnfldProcessorActive
                    ' The affected-row count is discarded. Success is judged only by the absence
                    ' of an exception.
                    cmdInsert.ExecuteNonQuery()
                End Using

                ' @@Identity reports the last identity value generated in the current session. It
                ' therefore has to run on cnInsert, after the insert and while the connection is
                ' still open; on another connection it would not see this row's key.
                Using cmdInsert As SqlCommand = New SqlCommand("SELECT @@Identity", cnInsert)
                    cmdInsert.CommandTimeout = 30
                    ' @@Identity comes back as a numeric value, which SqlClient delivers as
                    ' Decimal; CType narrows it to Long, so 42D becomes 42. If the session
                    ' generated no identity, the scalar is DBNull, the conversion throws, and the
                    ' general catch wraps the error.
                    Insert = CType(cmdInsert.ExecuteScalar(), Long)
                End Using

                ' This closes the connection explicitly before the Using block disposes it;
                ' disposal alone would also close it.
                cnInsert.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are, so callers still see an abort rather than an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure (opening the connection, a constraint violation, or the Long
            ' conversion) is rewrapped with the method and table name. The original exception is
            ' kept as InnerException for diagnosis.
            Throw New System.ApplicationException("clsDbProcessor.Insert: Error inserting record to table ""Processor"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts one row with a caller-chosen fldProcessorID on its own connection. It returns
    ''' nothing because the caller already knows the key.
    ''' </summary>
    Friend Shared Overloads Sub Insert(ByVal lngfldProcessorID As Long, ByVal strfldProcessorCode As String, ByVal strfldProcessorName As String, ByVal strfldProcessorAddress As String, ByVal strfldProcessorCity As String, ByVal strfldProcessorState As String, ByVal strfldProcessorPostcode As String, ByVal strfldProcessorTel As String, ByVal strfldProcessorFax As String, ByVal strfldProcessorEmail As String, ByVal strfldProcessorWeb As String, ByVal strfldProcessorABN As String, ByVal strfldProcessorContact1 As String, ByVal strfldProcessorContact2 As String, ByVal blnfldProcessorActive As Boolean)
        Try
            ' IDENTITY_INSERT is a per-session setting, so it is switched on, used and switched
            ' off inside one batch on one command, all on the session that performs the insert.
            ' For example, passing 500 stores the row with fldProcessorID 500 instead of a
            ' generated value.
            Dim strSQL As String = "SET IDENTITY_INSERT [Processor] ON; INSERT INTO [Processor] " & _
                    "([fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]) " & _
                    "VALUES (@fldProcessorID, @fldProcessorCode, @fldProcessorName, @fldProcessorAddress, @fldProcessorCity, @fldProcessorState, @fldProcessorPostcode, @fldProcessorTel, @fldProcessorFax, @fldProcessorEmail, @fldProcessorWeb, @fldProcessorABN, @fldProcessorContact1, @fldProcessorContact2, @fldProcessorActive); SET IDENTITY_INSERT [Processor] OFF"
            Using cnInsert As New SqlConnection(Connection.PcsConnectionString)
                cnInsert.Open()

                Using cmdInsert As SqlCommand = New SqlCommand(strSQL, cnInsert)
                    cmdInsert.CommandTimeout = 30

                    ' The key is the only BigInt parameter. It is bound straight from the Long
                    ' argument.
                    cmdInsert.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                    cmdInsert.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = strfldProcessorCode
                    cmdInsert.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = strfldProcessorName
                    cmdInsert.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = strfldProcessorAddress
                    cmdInsert.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = strfldProcessorCity
                    cmdInsert.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = strfldProcessorState
                    cmdInsert.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = strfldProcessorPostcode
                    cmdInsert.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = strfldProcessorTel
                    cmdInsert.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = strfldProcessorFax
                    cmdInsert.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = strfldProcessorEmail
                    cmdInsert.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = strfldProcessorWeb
                    cmdInsert.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = strfldProcessorABN
                    cmdInsert.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = strfldProcessorContact1
                    cmdInsert.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = strfldProcessorContact2
                    cmdInsert.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = blnfldProcessorActive
                    ' No identity query follows, because the key was supplied rather than
                    ' generated.
                    cmdInsert.ExecuteNonQuery()
                End Using

                ' The connection is closed here after the single command, and the Using block
                ' would close it on failure too.
                cnInsert.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProcessor.Insert: Error inserting record to table ""Processor"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the values held in drRow and lets the server generate the key, then stores that key
    ''' back into the same row. The caller's row object is therefore changed by this call.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrProcessor)
        Try
            Dim strSQL As String = "INSERT INTO [Processor] " & _
                    "([fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]) " & _
                    "VALUES (@fldProcessorCode, @fldProcessorName, @fldProcessorAddress, @fldProcessorCity, @fldProcessorState, @fldProcessorPostcode, @fldProcessorTel, @fldProcessorFax, @fldProcessorEmail, @fldProcessorWeb, @fldProcessorABN, @fldProcessorContact1, @fldProcessorContact2, @fldProcessorActive)"
            Using cnInsert As New SqlConnection(Connection.PcsConnectionString)
                cnInsert.Open()

                Using cmdInsert As SqlCommand = New SqlCommand(strSQL, cnInsert)
                    cmdInsert.CommandTimeout = 30

                    ' Values are read from the row by the FieldName constants and passed on as
                    ' they are. A DBNull in a column is sent as SQL NULL, and a value that cannot
                    ' be converted to the declared VarChar or Bit fails when the command runs and
                    ' is wrapped by the catch.
                    cmdInsert.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorCode)
                    cmdInsert.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorName)
                    cmdInsert.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorAddress)
                    cmdInsert.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorCity)
                    cmdInsert.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorState)
                    cmdInsert.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorPostcode)
                    cmdInsert.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorTel)
                    cmdInsert.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorFax)
                    cmdInsert.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorEmail)
                    cmdInsert.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorWeb)
                    cmdInsert.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorABN)
                    cmdInsert.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorContact1)
                    cmdInsert.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorContact2)
                    cmdInsert.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = drRow(clsDbProcessor.FieldNamefldProcessorActive)
                    ' The row's fldProcessorID, if it holds one, is ignored here because that
                    ' column is not in the statement.
                    cmdInsert.ExecuteNonQuery()
                End Using

                ' The identity query runs on cnInsert right after the insert, for the same session
                ' reason given in the first Insert.
                Using cmdInsert As SqlCommand = New SqlCommand("SELECT @@Identity", cnInsert)
                    cmdInsert.CommandTimeout = 30
                    ' The raw scalar is stored into the row's ID column without conversion, so the
                    ' row's own column type decides how it is held. After this, the in-memory row
                    ' carries the server-assigned key, and later code can use it to refer to the
                    ' stored record.
                    drRow(clsDbProcessor.FieldNamefldProcessorID) = cmdInsert.ExecuteScalar()
                End Using

                cnInsert.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, as in the other methods.
            Throw
        Catch ex As Exception
            ' The message names InsertAutoKeys, so the wrapped error can be traced to the
            ' row-based path.
            Throw New System.ApplicationException("clsDbProcessor.InsertAutoKeys: Error inserting record to table ""Processor"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the values held in drRow, including the row's own fldProcessorID, and writes nothing
    ''' back to the row.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrProcessor)
        Try
            ' The same IDENTITY_INSERT on/insert/off batch as the explicit-ID Insert is used, so
            ' the row's key is stored instead of a generated one.
            Dim strSQL As String = "SET IDENTITY_INSERT [Processor] ON; INSERT INTO [Processor] " & _
                    "([fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]) " & _
                    "VALUES (@fldProcessorID, @fldProcessorCode, @fldProcessorName, @fldProcessorAddress, @fldProcessorCity, @fldProcessorState, @fldProcessorPostcode, @fldProcessorTel, @fldProcessorFax, @fldProcessorEmail, @fldProcessorWeb, @fldProcessorABN, @fldProcessorContact1, @fldProcessorContact2, @fldProcessorActive); SET IDENTITY_INSERT [Processor] OFF"
            Using cnInsert As New SqlConnection(Connection.PcsConnectionString)
                cnInsert.Open()

                Using cmdInsert As SqlCommand = New SqlCommand(strSQL, cnInsert)
                    cmdInsert.CommandTimeout = 30

                    ' The key is read from the row like every other column, so the row must
                    ' already hold the ID to store. A DBNull there is sent to the server as NULL
                    ' for the key column.
                    cmdInsert.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(clsDbProcessor.FieldNamefldProcessorID)
                    cmdInsert.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorCode)
                    cmdInsert.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorName)
                    cmdInsert.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorAddress)
                    cmdInsert.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorCity)
                    cmdInsert.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorState)
                    cmdInsert.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorPostcode)
                    cmdInsert.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorTel)
                    cmdInsert.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorFax)
                    cmdInsert.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorEmail)
                    cmdInsert.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorWeb)
                    cmdInsert.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorABN)
                    cmdInsert.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorContact1)
                    cmdInsert.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = drRow(clsDbProcessor.FieldNamefldProcessorContact2)
                    cmdInsert.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = drRow(clsDbProcessor.FieldNamefldProcessorActive)
                    ' Because the key came from the row, nothing needs reading back after the
                    ' insert.
                    cmdInsert.ExecuteNonQuery()
                End Using

                cnInsert.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProcessor.Insert: Error inserting record to table ""Processor"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the first Insert but on a connection the caller owns. That connection must
    ''' already be open, and it is neither opened, closed nor disposed here. This lets several
    ''' inserts share one connection and session.
    ''' </summary>
    Friend Shared Overloads Function Insert(ByVal scConnection As SqlConnection, ByVal strfldProcessorCode As String, ByVal strfldProcessorName As String, ByVal strfldProcessorAddress As String, ByVal strfldProcessorCity As String, ByVal strfldProcessorState As String, ByVal strfldProcessorPostcode As String, ByVal strfldProcessorTel As String, ByVal strfldProcessorFax As String, ByVal strfldProcessorEmail As String, ByVal strfldProcessorWeb As String, ByVal strfldProcessorABN As String, ByVal strfldProcessorContact1 As String, ByVal strfldProcessorContact2 As String, ByVal blnfldProcessorActive As Boolean) As Long
        Try
            Dim strSQL As String = "INSERT INTO [Processor] " & _
                    "([fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]) " & _
                    "VALUES (@fldProcessorCode, @fldProcessorName, @fldProcessorAddress, @fldProcessorCity, @fldProcessorState, @fldProcessorPostcode, @fldProcessorTel, @fldProcessorFax, @fldProcessorEmail, @fldProcessorWeb, @fldProcessorABN, @fldProcessorContact1, @fldProcessorContact2, @fldProcessorActive)"
            ' The command is bound to scConnection. If that connection is not open,
            ' ExecuteNonQuery throws and the general catch wraps the error.
            Using cmdInsert As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdInsert.CommandTimeout = 30

                cmdInsert.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = strfldProcessorCode
                cmdInsert.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = strfldProcessorName
                cmdInsert.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = strfldProcessorAddress
                cmdInsert.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = strfldProcessorCity
                cmdInsert.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = strfldProcessorState
                cmdInsert.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = strfldProcessorPostcode
                cmdInsert.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = strfldProcessorTel
                cmdInsert.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = strfldProcessorFax
                cmdInsert.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = strfldProcessorEmail
                cmdInsert.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = strfldProcessorWeb
                cmdInsert.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = strfldProcessorABN
                cmdInsert.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = strfldProcessorContact1
                cmdInsert.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = strfldProcessorContact2
                cmdInsert.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = blnfldProcessorActive
                ' As in the other methods, the affected-row count is discarded.
                cmdInsert.ExecuteNonQuery()
            End Using

            ' The identity query runs on scConnection immediately after the insert, so @@Identity
            ' reads from the same session that generated the key. Commands the caller ran earlier
            ' on this connection do not matter, because this insert produces the latest value.
            Using cmdInsert As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                cmdInsert.CommandTimeout = 30
                ' The same Decimal-to-Long conversion as the first Insert applies, so a DBNull
                ' scalar fails here and is wrapped.
                Insert = CType(cmdInsert.ExecuteScalar(), Long)
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Failures are wrapped, but the caller's connection stays in whatever state the
            ' failure left it. Closing or reusing it is the caller's decision.
            Throw New System.ApplicationException("clsDbProcessor.Insert: Error inserting record to table ""Processor"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts one row with a caller-chosen fldProcessorID on a connection the caller owns, which
    ''' must already be open. It does not close the connection and returns nothing.
    ''' </summary>
    Friend Shared Overloads Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldProcessorID As Long, ByVal strfldProcessorCode As String, ByVal strfldProcessorName As String, ByVal strfldProcessorAddress As String, ByVal strfldProcessorCity As String, ByVal strfldProcessorState As String, ByVal strfldProcessorPostcode As String, ByVal strfldProcessorTel As String, ByVal strfldProcessorFax As String, ByVal strfldProcessorEmail As String, ByVal strfldProcessorWeb As String, ByVal strfldProcessorABN As String, ByVal strfldProcessorContact1 As String, ByVal strfldProcessorContact2 As String, ByVal blnfldProcessorActive As Boolean)
        Try
            ' This statement carries no IDENTITY_INSERT switch. Because that setting belongs to
            ' the session, an explicit value for an identity fldProcessorID is accepted only if
            ' the caller has already enabled it for [Processor] on scConnection.
            Dim strSQL As String = "INSERT INTO [Processor] " & _
                    "([fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]) " & _
                    "VALUES (@fldProcessorID, @fldProcessorCode, @fldProcessorName, @fldProcessorAddress, @fldProcessorCity, @fldProcessorState, @fldProcessorPostcode, @fldProcessorTel, @fldProcessorFax, @fldProcessorEmail, @fldProcessorWeb, @fldProcessorABN, @fldProcessorContact1, @fldProcessorContact2, @fldProcessorActive)"
            Using cmdInsert As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdInsert.CommandTimeout = 30

                ' The key is bound as BigInt from the Long argument, the same as in the other
                ' explicit-ID methods.
                cmdInsert.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                cmdInsert.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = strfldProcessorCode
                cmdInsert.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = strfldProcessorName
                cmdInsert.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = strfldProcessorAddress
                cmdInsert.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = strfldProcessorCity
                cmdInsert.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = strfldProcessorState
                cmdInsert.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = strfldProcessorPostcode
                cmdInsert.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = strfldProcessorTel
                cmdInsert.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = strfldProcessorFax
                cmdInsert.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = strfldProcessorEmail
                cmdInsert.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = strfldProcessorWeb
                cmdInsert.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = strfldProcessorABN
                cmdInsert.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = strfldProcessorContact1
                cmdInsert.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = strfldProcessorContact2
                cmdInsert.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = blnfldProcessorActive
                ' Nothing is read back. The caller keeps the key it passed, and the connection
                ' remains open for further commands.
                cmdInsert.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped with the method and table name, and the original is kept
            ' as InnerException.
            Throw New System.ApplicationException("clsDbProcessor.Insert: Error inserting record to table ""Processor"": " & ex.Message, ex)
        End Try
    End Sub

End Class
