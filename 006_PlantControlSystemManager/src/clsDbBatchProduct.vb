' Writes rows into the BatchProduct table through parameterised INSERT statements. The overloads
' differ in three ways: whether the key is left to the database or supplied, whether values come
' as separate arguments or from a clsDrBatchProduct row indexed by the field-name constants, and
' whether the method opens its own connection or uses the caller's, optionally inside the caller's
' transaction. Variants that let the database pick the key read @@Identity on the same connection
' right after the insert, then return it or store it in the row's key column. Any failure other
' than a thread abort is rethrown as an ApplicationException that carries the original as its
' inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchProduct

    ''' <summary>
    ''' Each name constant is both the row column name that the row-based overloads index with and,
    ''' with an @ prefix, the matching command parameter name; each type constant mirrors the
    ''' SqlDbType passed to Parameters.Add for that column.
    ''' </summary>
    Public Const FieldNamefldBatchProductID As String = "fldBatchProductID"
    Public Const FieldTypefldBatchProductID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldBatchID As String = "fldBatchID"
    Public Const FieldTypefldBatchID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldProductCode As String = "fldProductCode"
    Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldBatchProductQuantity As String = "fldBatchProductQuantity"
    Public Const FieldTypefldBatchProductQuantity As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldBatchProductWeight As String = "fldBatchProductWeight"
    Public Const FieldTypefldBatchProductWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldBatchProductBatchNo As String = "fldBatchProductBatchNo"
    Public Const FieldTypefldBatchProductBatchNo As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldBatchProductUsedBy As String = "fldBatchProductUsedBy"
    Public Const FieldTypefldBatchProductUsedBy As SqlDbType = SqlDbType.DateTime


    ''' <summary>
    ''' Opens a fresh connection from Connection.PcsConnectionString, inserts one row with the key
    ''' left to the database, and returns that generated key as a Long. The Using block closes the
    ''' connection even when the insert or the identity read throws.
    ''' </summary>
    Friend Shared Overloads Function Insert(ByVal lngfldBatchID As Long, ByVal strfldProductCode As String, ByVal decfldBatchProductQuantity As Decimal, ByVal decfldBatchProductWeight As Decimal, ByVal strfldBatchProductBatchNo As String, ByVal dtfldBatchProductUsedBy As DateTime) As Long

        Try

            ' fldBatchProductID is left out of the column list so the database assigns it; the
            ' identity query further down depends on that.
            Dim strSQL As String = "INSERT INTO [BatchProduct] " & _
                        "([fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]) " & _
                        "VALUES (@fldBatchID, @fldProductCode, @fldBatchProductQuantity, @fldBatchProductWeight, @fldBatchProductBatchNo, @fldBatchProductUsedBy)"
            Using cnSQL As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSQL.Open()
                'Insert
                Using cmdSQL As New SqlCommand(strSQL, cnSQL)
                    ' Thirty seconds per command; a timeout surfaces as a SqlException and is
                    ' wrapped by the catch below like any other failure.
                    cmdSQL.CommandTimeout = 30
                    cmdSQL.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                    ' No size is given for VarChar parameters, so SqlClient sizes each one from
                    ' the string it is given; a Nothing string is not converted to DBNull here.
                    cmdSQL.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    ' SQL money keeps four decimal places and has a fixed range, so quantity and
                    ' weight values outside that range fail at execution and end up in the
                    ' ApplicationException.
                    cmdSQL.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = decfldBatchProductQuantity
                    cmdSQL.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = decfldBatchProductWeight
                    cmdSQL.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = strfldBatchProductBatchNo
                    ' The SQL datetime type cannot hold very early values such as
                    ' DateTime.MinValue, so passing one makes the insert fail rather than store a
                    ' default.
                    cmdSQL.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = dtfldBatchProductUsedBy
                    cmdSQL.ExecuteNonQuery()
                End Using
                'Return Identity
                Using cmdSQL As New SqlCommand("SELECT @@Identity", cnSQL)
                    cmdSQL.CommandTimeout = 30
                    ' @@Identity is per session, so it only sees the new key because it runs on
                    ' the same open connection right after the insert. It covers all scopes, so an
                    ' identity generated by a trigger during the insert would be the value read.
                    ' It arrives as a numeric value that CLng narrows to Long; if nothing was
                    ' generated it is DBNull and CLng throws, which the catch wraps.
                    Insert = CLng(cmdSQL.ExecuteScalar)
                End Using
                cnSQL.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are rather than wrapped, so callers and the
            ' runtime still see the abort itself.
            Throw
        Catch ex As Exception
            ' The original exception stays as InnerException, and its message is appended after
            ' the method and table name, for example a constraint error becomes the text after the
            ' colon.
            Throw New ApplicationException("clsDbBatchProduct.Insert: Error inserting record to table ""BatchProduct"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Opens its own connection and stores a row under the key the caller supplies instead of a
    ''' generated one; nothing is returned because the key is already known.
    ''' </summary>
    Friend Shared Overloads Sub Insert(ByVal lngfldBatchProductID As Long, ByVal lngfldBatchID As Long, ByVal strfldProductCode As String, ByVal decfldBatchProductQuantity As Decimal, ByVal decfldBatchProductWeight As Decimal, ByVal strfldBatchProductBatchNo As String, ByVal dtfldBatchProductUsedBy As DateTime)

        Try

            ' IDENTITY_INSERT is switched on, used and switched off within one batch on this
            ' private connection, so the setting never outlives this call's work. Only one table
            ' per session may have it on, so this relies on the fresh connection not holding it
            ' for another table.
            Dim strSQL As String = "SET IDENTITY_INSERT [BatchProduct] ON; INSERT INTO [BatchProduct] " & _
                        "([fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]) " & _
                        "VALUES (@fldBatchProductID, @fldBatchID, @fldProductCode, @fldBatchProductQuantity, @fldBatchProductWeight, @fldBatchProductBatchNo, @fldBatchProductUsedBy); SET IDENTITY_INSERT [BatchProduct] OFF"
            Using cnSQL As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSQL.Open()
                'Insert
                Using cmdSQL As New SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    ' The key goes in as supplied, so a value already present in the table makes
                    ' the insert fail, and the failure is wrapped below.
                    cmdSQL.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = lngfldBatchProductID
                    cmdSQL.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                    cmdSQL.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    cmdSQL.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = decfldBatchProductQuantity
                    cmdSQL.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = decfldBatchProductWeight
                    cmdSQL.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = strfldBatchProductBatchNo
                    cmdSQL.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = dtfldBatchProductUsedBy
                    cmdSQL.ExecuteNonQuery()
                End Using
                cnSQL.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Insert: Error inserting record to table ""BatchProduct"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same insert as the generated-key Insert, but the six values are read from the row's columns
    ''' by field-name constant, and the new key is written back into the row's fldBatchProductID
    ''' column instead of being returned. The caller therefore sees the key only through the row it
    ''' passed in.
    ''' </summary>
    Friend Shared Overloads Sub InsertAutoKeys(ByVal drRow As clsDbBatchProduct.clsDrBatchProduct)

        Try

            Dim strSQL As String = "INSERT INTO [BatchProduct] " & _
                        "([fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]) " & _
                        "VALUES (@fldBatchID, @fldProductCode, @fldBatchProductQuantity, @fldBatchProductWeight, @fldBatchProductBatchNo, @fldBatchProductUsedBy)"
            Using cnSQL As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSQL.Open()
                'Insert
                Using cmdSQL As New SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    ' The row indexer yields Object values, so whatever each column holds,
                    ' including DBNull.Value, is handed straight to the parameter and converted
                    ' according to the declared SqlDbType at execution.
                    cmdSQL.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                    cmdSQL.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    cmdSQL.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductQuantity)
                    cmdSQL.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductWeight)
                    cmdSQL.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductBatchNo)
                    cmdSQL.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchProductUsedBy)
                    cmdSQL.ExecuteNonQuery()
                End Using
                'Return Identity
                Using cmdSQL As New SqlCommand("SELECT @@Identity", cnSQL)
                    cmdSQL.CommandTimeout = 30
                    ' The raw scalar is stored without CLng, so any conversion to the key column's
                    ' type is left to the row; a DBNull result is stored as is rather than
                    ' throwing here.
                    drRow(FieldNamefldBatchProductID) = cmdSQL.ExecuteScalar
                End Using
                cnSQL.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.InsertAutoKeys: Error inserting record to table ""BatchProduct"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the explicit-key Insert on its own connection: the key is taken
    ''' from the row's fldBatchProductID column and sent as it is, and nothing is read back.
    ''' </summary>
    Friend Shared Overloads Sub InsertManualKeys(ByVal drRow As clsDbBatchProduct.clsDrBatchProduct)

        Try

            ' Same ON/insert/OFF batch as the explicit-key Insert, and it relies on the same
            ' fresh-connection condition.
            Dim strSQL As String = "SET IDENTITY_INSERT [BatchProduct] ON; INSERT INTO [BatchProduct] " & _
                        "([fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]) " & _
                        "VALUES (@fldBatchProductID, @fldBatchID, @fldProductCode, @fldBatchProductQuantity, @fldBatchProductWeight, @fldBatchProductBatchNo, @fldBatchProductUsedBy); SET IDENTITY_INSERT [BatchProduct] OFF"
            Using cnSQL As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSQL.Open()
                'Insert
                Using cmdSQL As New SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    ' Whatever the row's key column holds is sent, so an unset or DBNull key
                    ' reaches the database and the insert fails there instead of being checked
                    ' here.
                    cmdSQL.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductID)
                    cmdSQL.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                    cmdSQL.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    cmdSQL.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductQuantity)
                    cmdSQL.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductWeight)
                    cmdSQL.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductBatchNo)
                    cmdSQL.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchProductUsedBy)
                    cmdSQL.ExecuteNonQuery()
                End Using
                cnSQL.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Insert: Error inserting record to table ""BatchProduct"": " & ex.Message, ex)
        End Try

    End Sub

#Region "OverLoad"

    ''' <summary>
    ''' Uses the caller's connection, which must already be open, and neither opens nor closes it,
    ''' so several inserts can share one connection. No transaction is attached to the commands, so
    ''' SqlClient rejects them if the connection has a pending local transaction; the transaction
    ''' overload covers that case.
    ''' </summary>
    Friend Shared Overloads Function Insert(ByVal scConnection As SqlConnection, ByVal lngfldBatchID As Long, ByVal strfldProductCode As String, ByVal decfldBatchProductQuantity As Decimal, ByVal decfldBatchProductWeight As Decimal, ByVal strfldBatchProductBatchNo As String, ByVal dtfldBatchProductUsedBy As DateTime) As Long

        Try

            Dim strSQL As String = "INSERT INTO [BatchProduct] " & _
                        "([fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]) " & _
                        "VALUES (@fldBatchID, @fldProductCode, @fldBatchProductQuantity, @fldBatchProductWeight, @fldBatchProductBatchNo, @fldBatchProductUsedBy)"
            'Insert
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                ' The same thirty-second limit applies, but here a timeout leaves the caller's
                ' connection open and in the caller's hands.
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                cmdSQL.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdSQL.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = decfldBatchProductQuantity
                cmdSQL.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = decfldBatchProductWeight
                cmdSQL.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = strfldBatchProductBatchNo
                cmdSQL.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = dtfldBatchProductUsedBy
                cmdSQL.ExecuteNonQuery()
            End Using
            'Return Identity
            Using cmdSQL As New SqlCommand("SELECT @@Identity", scConnection)
                cmdSQL.CommandTimeout = 30
                ' The identity is read on the caller's connection, so any identity generated on
                ' that session between the insert and this query, for example by a trigger, is
                ' what comes back. The DBNull case throws through CLng as in the own-connection
                ' version.
                Insert = CLng(cmdSQL.ExecuteScalar)
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Insert: Error inserting record to table ""BatchProduct"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Sends the supplied key on the caller's open connection without touching IDENTITY_INSERT, so
    ''' the insert succeeds only if the caller has already switched it on for BatchProduct on that
    ''' session. The caller also switches it off again afterwards.
    ''' </summary>
    Friend Shared Overloads Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldBatchProductID As Long, ByVal lngfldBatchID As Long, ByVal strfldProductCode As String, ByVal decfldBatchProductQuantity As Decimal, ByVal decfldBatchProductWeight As Decimal, ByVal strfldBatchProductBatchNo As String, ByVal dtfldBatchProductUsedBy As DateTime)

        Try

            ' Unlike the own-connection explicit-key Insert, this statement carries no SET
            ' IDENTITY_INSERT prefix or suffix.
            Dim strSQL As String = "INSERT INTO [BatchProduct] " & _
                        "([fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]) " & _
                        "VALUES (@fldBatchProductID, @fldBatchID, @fldProductCode, @fldBatchProductQuantity, @fldBatchProductWeight, @fldBatchProductBatchNo, @fldBatchProductUsedBy)"
            'Insert
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = lngfldBatchProductID
                cmdSQL.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                cmdSQL.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdSQL.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = decfldBatchProductQuantity
                cmdSQL.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = decfldBatchProductWeight
                cmdSQL.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = strfldBatchProductBatchNo
                cmdSQL.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = dtfldBatchProductUsedBy
                ' On failure the caller's connection is left open; only the command is disposed.
                cmdSQL.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Insert: Error inserting record to table ""BatchProduct"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based generated-key insert on the caller's open connection; the new key is written into
    ''' the row's fldBatchProductID column as in the own-connection version.
    ''' </summary>
    Friend Shared Overloads Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbBatchProduct.clsDrBatchProduct)

        Try

            Dim strSQL As String = "INSERT INTO [BatchProduct] " & _
                        "([fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]) " & _
                        "VALUES (@fldBatchID, @fldProductCode, @fldBatchProductQuantity, @fldBatchProductWeight, @fldBatchProductBatchNo, @fldBatchProductUsedBy)"
            'Insert
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                ' Values come from the row by field-name constant, so renaming a column constant
                ' changes both the row lookup and which parameter the value feeds.
                cmdSQL.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                cmdSQL.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmdSQL.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductQuantity)
                cmdSQL.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductWeight)
                cmdSQL.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductBatchNo)
                cmdSQL.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchProductUsedBy)
                cmdSQL.ExecuteNonQuery()
            End Using
            'Return Identity
            Using cmdSQL As New SqlCommand("SELECT @@Identity", scConnection)
                cmdSQL.CommandTimeout = 30
                ' Stored without conversion; @@Identity reflects the last identity on the caller's
                ' session, so it has to run before anything else uses that connection.
                drRow(FieldNamefldBatchProductID) = cmdSQL.ExecuteScalar
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.InsertAutoKeys: Error inserting record to table ""BatchProduct"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert on the caller's open connection, with no IDENTITY_INSERT
    ''' handling, so the caller must have switched it on for BatchProduct first.
    ''' </summary>
    Friend Shared Overloads Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbBatchProduct.clsDrBatchProduct)

        Try

            Dim strSQL As String = "INSERT INTO [BatchProduct] " & _
                        "([fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]) " & _
                        "VALUES (@fldBatchProductID, @fldBatchID, @fldProductCode, @fldBatchProductQuantity, @fldBatchProductWeight, @fldBatchProductBatchNo, @fldBatchProductUsedBy)"
            'Insert
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                ' The row's key column is sent unchecked; a DBNull or duplicate key fails at the
                ' database and is wrapped below.
                cmdSQL.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductID)
                cmdSQL.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                cmdSQL.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmdSQL.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductQuantity)
                cmdSQL.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductWeight)
                cmdSQL.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductBatchNo)
                cmdSQL.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchProductUsedBy)
                cmdSQL.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Insert: Error inserting record to table ""BatchProduct"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Both the insert and the identity read are attached to stTransaction, which must belong to
    ''' scConnection and still be active. The returned key is read inside the transaction, so if the
    ''' caller later rolls back, the key refers to no stored row.
    ''' </summary>
    Friend Shared Overloads Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchID As Long, ByVal strfldProductCode As String, ByVal decfldBatchProductQuantity As Decimal, ByVal decfldBatchProductWeight As Decimal, ByVal strfldBatchProductBatchNo As String, ByVal dtfldBatchProductUsedBy As DateTime) As Long

        Try

            Dim strSQL As String = "INSERT INTO [BatchProduct] " & _
                        "([fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]) " & _
                        "VALUES (@fldBatchID, @fldProductCode, @fldBatchProductQuantity, @fldBatchProductWeight, @fldBatchProductBatchNo, @fldBatchProductUsedBy)"
            'Insert
            Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                ' A timeout or error here does not roll back stTransaction; commit or rollback
                ' stays entirely with the caller.
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                cmdSQL.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdSQL.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = decfldBatchProductQuantity
                cmdSQL.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = decfldBatchProductWeight
                cmdSQL.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = strfldBatchProductBatchNo
                cmdSQL.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = dtfldBatchProductUsedBy
                ' With no IDENTITY_INSERT in this statement, the database assigns the key as it
                ' does in the other generated-key overloads.
                cmdSQL.ExecuteNonQuery()
            End Using
            'Return Identity
            Using cmdSQL As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdSQL.CommandTimeout = 30
                ' Because this query runs inside the same transaction, it sees the identity
                ' generated by the insert just above; the DBNull-to-CLng failure is wrapped as in
                ' the other overloads.
                Insert = CLng(cmdSQL.ExecuteScalar)
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.Insert: Error inserting record to table ""BatchProduct"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs inside the caller's transaction on the caller's open connection. The explicit key is
    ''' sent as given, under the same IDENTITY_INSERT condition as the other caller-connection
    ''' explicit-key overloads.
    ''' </summary>
    Friend Shared Overloads Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchProductID As Long, ByVal lngfldBatchID As Long, ByVal strfldProductCode As String, ByVal decfldBatchProductQuantity As Decimal, ByVal decfldBatchProductWeight As Decimal, ByVal strfldBatchProductBatchNo As String, ByVal dtfldBatchProductUsedBy As DateTime)

        ' Wrapping here does not end or roll back the caller's transaction, so after an exception
        ' the caller must decide whether to roll back.
        Try

            Dim strSQL As String = "INSERT INTO [BatchProduct] " & _
                        "([fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]) " & _
                        "VALUES (@fldBatchProductID, @fldBatchID, @fldProductCode, @fldBatchProductQuantity, @fldBatchProductWeight, @fldBatchProductBatchNo, @fldBatchProductUsedBy)"
            'Insert
            Using cmdSQL As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSQL.CommandTimeout = 30
                ' The key is taken as the caller gives it, so keys chosen across several calls in
                ' one transaction must not collide with each other or with existing rows.
                cmdSQL.Parameters.Add("@fldBatchProductID", SqlDbType.BigInt).Value = lngfldBatchProductID
                cmdSQL.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                cmdSQL.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdSQL.Parameters.Add("@fldBatchProductQuantity", SqlDbType.Money).Value = decfldBatchProductQuantity
                cmdSQL.Parameters.Add("@fldBatchProductWeight", SqlDbType.Money).Value = decfldBatchProductWeight
                cmdSQL.Parameters.Add("@fldBatchProductBatchNo", SqlDbType.VarChar).Value = strfldBatchProductBatchNo
                cmdSQL.Parameters.Add("@fldBatchProductUsedBy", SqlDbType.DateTime).Value = dtfldBatchProductUsedBy
                ' Nothing is read back after the insert because the caller already knows the key
                ' it supplied.
                cmdSQL.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' The abort is passed through unwrapped, the same as in every other overload here.
            Throw
        Catch ex As Exception
            ' The wrapped message names Insert and the table; the caller's transaction is left as
            ' it was, neither committed nor rolled back.
            Throw New ApplicationException("clsDbBatchProduct.Insert: Error inserting record to table ""BatchProduct"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

End Class
