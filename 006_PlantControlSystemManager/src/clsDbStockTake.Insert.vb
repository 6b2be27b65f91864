' Writes single records into the StockTake table of SQL Server using parameterized INSERT
' commands, taking values either from a clsDrStockTake row or from separate arguments. Two
' routines supply fldStockTakeID themselves, one of them with IDENTITY_INSERT switched on around
' the insert. The other two leave the key to the database and read it back with SELECT @@Identity
' on the same connection. Apart from InsertManualKeys, which opens its own connection from the
' global connection string, every routine runs on a connection the caller owns and must already
' have opened. Every failure except ThreadAbortException is rethrown as an ApplicationException
' that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbStockTake 

    ''' <summary>
    ''' Generated. Inserts record to table "StockTake" using values (with validation) from Data Row.
    ''' </summary>
    ''' <param name="drRow">Row to be inserted with values (with validation).</param>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbStockTake.clsDrStockTake)
        ' Inserts a row carrying its own key value. The batch switches IDENTITY_INSERT on for
        ' StockTake, inserts all nineteen columns including fldStockTakeID, and switches it off
        ' again, all on a connection opened here and disposed at the end. Values are copied from
        ' the row as they are, so a DBNull in the row becomes NULL in the table, with no further
        ' checks in this method.
        Try
            ' The three statements go to the server as one batch in one command, so the ON and OFF
            ' settings apply to the same session as the insert. IDENTITY_INSERT can be on for only
            ' one table per session at a time, and switching it off at the end of the batch leaves
            ' the session free for another table.
            Dim sqlInsertSql As String = "SET IDENTITY_INSERT [StockTake] ON; INSERT INTO [StockTake] ([fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode]) VALUES (@fldStockTakeID, @fldStockTakeProductDescription, @fldStockTakeProductPackage, @fldStockTakeProductWeight, @fldStockTakeProductQty, @fldStockTakeProductCode, @fldStockTakeProductBarCode, @fldStockTakeGrade, @fldStockTakeBBD, @fldStockTakeEAN, @fldStockTakeProductPrice, @fldStockTakeProductType, @fldStockTakeProductQtyCurrent, @fldStockTakeProductWeightCurrent, @fldStockTakeProductSpecie, @fldStockTakeDate, @fldStockTakeSerial, @fldStockTakeLocationID, @StockTakeScannedCode); SET IDENTITY_INSERT [StockTake] OFF"
            ' The connection string comes from the shared global settings. The Using block
            ' disposes the connection even when the insert throws, so no connection opened here
            ' outlives the call.
            Using sqlConn As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened before the command is built, since ExecuteNonQuery needs an open
                ' connection; this connection belongs to this method alone.
                sqlConn.Open()
                Using sqlInsert As New SqlCommand(sqlInsertSql, sqlConn)
                    ' Thirty seconds for the whole batch; when the server takes longer, the
                    ' resulting SqlException is caught below and wrapped.
                    sqlInsert.CommandTimeout = 30
                    ' Each parameter is typed explicitly and filled from the row through the
                    ' field-name constant of the same column. SqlClient binds parameters by name,
                    ' so the order in which they are added need not follow the column order in the
                    ' SQL text.
                    sqlInsert.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeID)
                    ' VarChar parameters are added without a size, so SqlClient takes each length
                    ' from the value itself.
                    sqlInsert.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductDescription)
                    sqlInsert.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductPackage)
                    ' Weight, price and current weight are sent as SQL money, which keeps four
                    ' decimal places.
                    sqlInsert.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeight)
                    sqlInsert.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQty)
                    sqlInsert.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductCode)
                    sqlInsert.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductBarCode)
                    sqlInsert.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeGrade)
                    ' SQL datetime cannot hold dates as early as the default Date value, so a BBD
                    ' left at its default makes the insert fail.
                    sqlInsert.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeBBD)
                    sqlInsert.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeEAN)
                    sqlInsert.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductPrice)
                    sqlInsert.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductType)
                    sqlInsert.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQtyCurrent)
                    sqlInsert.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeightCurrent)
                    sqlInsert.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductSpecie)
                    sqlInsert.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeDate)
                    sqlInsert.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeSerial)
                    sqlInsert.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeLocationID)
                    ' This column alone is sent as NVarChar, so Unicode characters in the scanned
                    ' code are passed as Unicode, unlike the VarChar columns.
                    sqlInsert.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = drRow(FieldNameStockTakeScannedCode)
                    ' ExecuteNonQuery runs the whole batch; the row count it returns is not used.
                    sqlInsert.ExecuteNonQuery()
                End Using
                sqlConn.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            'do not show this error because it happens when Report is closing
            Throw
        Catch exError As Exception
            ' Every other failure, such as a timeout or a connection error, becomes an
            ' ApplicationException. Its message names the table and repeats the original message,
            ' and its inner exception keeps the original error with its stack trace.
            Throw New System.ApplicationException("clsDbStockTake.Insert: Error inserting record to table """ & "StockTake" & """: " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Generated. Inserts record to table "StockTake" using values (with validation) from parameters.
    ''' </summary>
    ''' <param name="lngfldStockTakeID">Value for column fldStockTakeID. This value is with mandatory value.</param>
    ''' <param name="strfldStockTakeProductDescription">Value for column fldStockTakeProductDescription. This value is with mandatory value.</param>
    ''' <param name="strfldStockTakeProductPackage">Value for column fldStockTakeProductPackage. This value is with mandatory value.</param>
    ''' <param name="decfldStockTakeProductWeight">Value for column fldStockTakeProductWeight. This value is with mandatory value.</param>
    ''' <param name="intfldStockTakeProductQty">Value for column fldStockTakeProductQty. This value is with mandatory value.</param>
    ''' <param name="strfldStockTakeProductCode">Value for column fldStockTakeProductCode. This value is with mandatory value.</param>
    ''' <param name="strfldStockTakeProductBarCode">Value for column fldStockTakeProductBarCode. This value is with mandatory value.</param>
    ''' <param name="strfldStockTakeGrade">Value for column fldStockTakeGrade. This value is with mandatory value.</param>
    ''' <param name="dtfldStockTakeBBD">Value for column fldStockTakeBBD. This value is with mandatory value.</param>
    ''' <param name="lngfldStockTakeEAN">Value for column fldStockTakeEAN. This value is with mandatory value.</param>
    ''' <param name="decfldStockTakeProductPrice">Value for column fldStockTakeProductPrice. This value is with optional value.</param>
    ''' <param name="strfldStockTakeProductType">Value for column fldStockTakeProductType. This value is with optional value.</param>
    ''' <param name="intfldStockTakeProductQtyCurrent">Value for column fldStockTakeProductQtyCurrent. This value is with optional value.</param>
    ''' <param name="decfldStockTakeProductWeightCurrent">Value for column fldStockTakeProductWeightCurrent. This value is with optional value.</param>
    ''' <param name="strfldStockTakeProductSpecie">Value for column fldStockTakeProductSpecie. This value is with optional value.</param>
    ''' <param name="dtfldStockTakeDate">Value for column fldStockTakeDate. This value is with optional value.</param>
    ''' <param name="lngfldStockTakeSerial">Value for column fldStockTakeSerial. This value is with optional value.</param>
    ''' <param name="lngfldStockTakeLocationID">Value for column fldStockTakeLocationID. This value is with optional value.</param>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldStockTakeID As Long, ByVal strfldStockTakeProductDescription As String, ByVal strfldStockTakeProductPackage As String, ByVal decfldStockTakeProductWeight As Decimal, ByVal intfldStockTakeProductQty As Integer, ByVal strfldStockTakeProductCode As String, ByVal strfldStockTakeProductBarCode As String, ByVal strfldStockTakeGrade As String, ByVal dtfldStockTakeBBD As Date, ByVal lngfldStockTakeEAN As Long, ByVal decfldStockTakeProductPrice As Decimal?, ByVal strfldStockTakeProductType As String, ByVal intfldStockTakeProductQtyCurrent As Integer?, ByVal decfldStockTakeProductWeightCurrent As Decimal?, ByVal strfldStockTakeProductSpecie As String, ByVal dtfldStockTakeDate As Date?, ByVal lngfldStockTakeSerial As Long?, ByVal lngfldStockTakeLocationID As Long?, ByVal strStockTakeScannedCode As String)
        ' Inserts a row with a key given by the caller, on the caller's connection, which must
        ' already be open; this routine issues no SET IDENTITY_INSERT itself. The first ten values
        ' are written as they are. The remaining nine are optional, and a missing value (Nothing
        ' for a string, or an empty Nullable) is turned into DBNull.Value so the column is stored
        ' as NULL.
        Try
            ' Same column list as in InsertManualKeys, but without the IDENTITY_INSERT statements
            ' around it.
            Dim sqlInsertSql As String = "INSERT INTO [StockTake] ([fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode]) VALUES (@fldStockTakeID, @fldStockTakeProductDescription, @fldStockTakeProductPackage, @fldStockTakeProductWeight, @fldStockTakeProductQty, @fldStockTakeProductCode, @fldStockTakeProductBarCode, @fldStockTakeGrade, @fldStockTakeBBD, @fldStockTakeEAN, @fldStockTakeProductPrice, @fldStockTakeProductType, @fldStockTakeProductQtyCurrent, @fldStockTakeProductWeightCurrent, @fldStockTakeProductSpecie, @fldStockTakeDate, @fldStockTakeSerial, @fldStockTakeLocationID, @StockTakeScannedCode)"
            ' The command is disposed here, but the connection is not; opening and closing it stay
            ' with the caller.
            Using sqlInsert As New SqlCommand(sqlInsertSql, scConnection)
                sqlInsert.CommandTimeout = 30
                ' The key is sent as BigInt from a Long, and the server then applies whatever
                ' constraints the column has.
                sqlInsert.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = lngfldStockTakeID
                ' Mandatory strings are assigned without a Nothing check. A parameter whose Value
                ' is Nothing counts as not supplied and the server rejects the command, so callers
                ' must pass a string, possibly empty, for each of these.
                sqlInsert.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = strfldStockTakeProductDescription
                sqlInsert.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = strfldStockTakeProductPackage
                sqlInsert.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = decfldStockTakeProductWeight
                sqlInsert.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = intfldStockTakeProductQty
                sqlInsert.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = strfldStockTakeProductCode
                sqlInsert.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = strfldStockTakeProductBarCode
                sqlInsert.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = strfldStockTakeGrade
                ' dtfldStockTakeBBD is a plain Date, so it always has a value; a default Date lies
                ' outside the SQL datetime range, and the insert then fails.
                sqlInsert.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = dtfldStockTakeBBD
                sqlInsert.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = lngfldStockTakeEAN
                ' For example, a price of Nothing sends DBNull.Value and leaves
                ' fldStockTakeProductPrice NULL, while 12.5 is boxed as its Decimal and stored as
                ' money 12.5000.
                If decfldStockTakeProductPrice.HasValue = False Then
                    sqlInsert.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = decfldStockTakeProductPrice
                End If
                ' For the strings, only Nothing counts as missing; an empty string is sent as it
                ' is and stored as an empty value, not NULL.
                If strfldStockTakeProductType Is Nothing Then
                    sqlInsert.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = strfldStockTakeProductType
                End If
                If intfldStockTakeProductQtyCurrent.HasValue = False Then
                    sqlInsert.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = intfldStockTakeProductQtyCurrent
                End If
                If decfldStockTakeProductWeightCurrent.HasValue = False Then
                    sqlInsert.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = decfldStockTakeProductWeightCurrent
                End If
                If strfldStockTakeProductSpecie Is Nothing Then
                    sqlInsert.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = strfldStockTakeProductSpecie
                End If
                ' fldStockTakeDate is optional even though the BBD date is mandatory. An empty
                ' Nullable stores NULL, while a given date is boxed as a Date and must still fit
                ' the SQL datetime range.
                If dtfldStockTakeDate.HasValue = False Then
                    sqlInsert.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = dtfldStockTakeDate
                End If
                ' Serial and location ID are nullable Longs sent as BigInt; for example, a
                ' location of 7 is stored as 7 and an empty one as NULL.
                If lngfldStockTakeSerial.HasValue = False Then
                    sqlInsert.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = lngfldStockTakeSerial
                End If
                If lngfldStockTakeLocationID.HasValue = False Then
                    sqlInsert.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = lngfldStockTakeLocationID
                End If
                ' The scanned code follows the same Nothing-to-NULL rule as the other optional
                ' strings.
                If strStockTakeScannedCode Is Nothing Then
                    sqlInsert.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = strStockTakeScannedCode
                End If
                ' No key is read back here, because the caller chose it.
                sqlInsert.ExecuteNonQuery()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            'do not show this error because it happens when Report is closing
            Throw
        Catch exError As Exception
            ' Failures, including the InvalidOperationException raised when the caller's
            ' connection is not open, are wrapped as in InsertManualKeys.
            Throw New System.ApplicationException("clsDbStockTake.Insert: Error inserting record to table """ & "StockTake" & """: " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Generated. Inserts record to table "StockTake" using values (with validation) from parameters.
    ''' </summary>
    ''' <param name="decfldStockTakeProductPrice">Value for column fldStockTakeProductPrice. This value is with optional value.</param>
    ''' <param name="strfldStockTakeProductType">Value for column fldStockTakeProductType. This value is with optional value.</param>
    ''' <param name="intfldStockTakeProductQtyCurrent">Value for column fldStockTakeProductQtyCurrent. This value is with optional value.</param>
    ''' <param name="decfldStockTakeProductWeightCurrent">Value for column fldStockTakeProductWeightCurrent. This value is with optional value.</param>
    ''' <param name="strfldStockTakeProductSpecie">Value for column fldStockTakeProductSpecie. This value is with optional value.</param>
    ''' <param name="dtfldStockTakeDate">Value for column fldStockTakeDate. This value is with optional value.</param>
    ''' <param name="lngfldStockTakeSerial">Value for column fldStockTakeSerial. This value is with optional value.</param>
    ''' <param name="lngfldStockTakeLocationID">Value for column fldStockTakeLocationID. This value is with optional value.</param>
    ''' <param name="strStockTakeScannedCode">Value for column StockTakeScannedCode. This value is with optional value.</param>
    ''' <returns>Value for column fldStockTakeID.</returns>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strfldStockTakeProductDescription As String, ByVal strfldStockTakeProductPackage As String, ByVal decfldStockTakeProductWeight As Decimal, ByVal intfldStockTakeProductQty As Integer, ByVal strfldStockTakeProductCode As String, ByVal strfldStockTakeProductBarCode As String, ByVal strfldStockTakeGrade As String, ByVal dtfldStockTakeBBD As Date, ByVal lngfldStockTakeEAN As Long, ByVal decfldStockTakeProductPrice As Decimal?, ByVal strfldStockTakeProductType As String, ByVal intfldStockTakeProductQtyCurrent As Integer?, ByVal decfldStockTakeProductWeightCurrent As Decimal?, ByVal strfldStockTakeProductSpecie As String, ByVal dtfldStockTakeDate As Date?, ByVal lngfldStockTakeSerial As Long?, ByVal lngfldStockTakeLocationID As Long?, ByVal strStockTakeScannedCode As String) As Long
        ' Inserts a row and returns the key the database generated for it. The insert leaves out
        ' fldStockTakeID and takes the same mandatory and optional values as the Sub overload,
        ' minus the key. A second command on the same open caller connection then reads the new
        ' identity value.
        Try
            ' fldStockTakeID is left out of the column list so the server assigns it.
            Dim sqlInsertSql As String = "INSERT INTO [StockTake] ([fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode]) VALUES (@fldStockTakeProductDescription, @fldStockTakeProductPackage, @fldStockTakeProductWeight, @fldStockTakeProductQty, @fldStockTakeProductCode, @fldStockTakeProductBarCode, @fldStockTakeGrade, @fldStockTakeBBD, @fldStockTakeEAN, @fldStockTakeProductPrice, @fldStockTakeProductType, @fldStockTakeProductQtyCurrent, @fldStockTakeProductWeightCurrent, @fldStockTakeProductSpecie, @fldStockTakeDate, @fldStockTakeSerial, @fldStockTakeLocationID, @StockTakeScannedCode)"
            ' The caller's connection must stay open between this command and the identity query
            ' below, because @@Identity is kept per session.
            Using sqlInsert As New SqlCommand(sqlInsertSql, scConnection)
                sqlInsert.CommandTimeout = 30
                ' Mandatory strings must not be Nothing, as in the overload that takes the key.
                sqlInsert.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = strfldStockTakeProductDescription
                sqlInsert.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = strfldStockTakeProductPackage
                sqlInsert.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = decfldStockTakeProductWeight
                sqlInsert.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = intfldStockTakeProductQty
                sqlInsert.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = strfldStockTakeProductCode
                sqlInsert.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = strfldStockTakeProductBarCode
                sqlInsert.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = strfldStockTakeGrade
                sqlInsert.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = dtfldStockTakeBBD
                sqlInsert.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = lngfldStockTakeEAN
                ' Optional values go through the same HasValue or Is Nothing checks, sending
                ' DBNull.Value when no value was given.
                If decfldStockTakeProductPrice.HasValue = False Then
                    sqlInsert.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = decfldStockTakeProductPrice
                End If
                If strfldStockTakeProductType Is Nothing Then
                    sqlInsert.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = strfldStockTakeProductType
                End If
                If intfldStockTakeProductQtyCurrent.HasValue = False Then
                    sqlInsert.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = intfldStockTakeProductQtyCurrent
                End If
                If decfldStockTakeProductWeightCurrent.HasValue = False Then
                    sqlInsert.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = decfldStockTakeProductWeightCurrent
                End If
                If strfldStockTakeProductSpecie Is Nothing Then
                    sqlInsert.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = strfldStockTakeProductSpecie
                End If
                If dtfldStockTakeDate.HasValue = False Then
                    sqlInsert.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = dtfldStockTakeDate
                End If
                If lngfldStockTakeSerial.HasValue = False Then
                    sqlInsert.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = lngfldStockTakeSerial
                End If
                If lngfldStockTakeLocationID.HasValue = False Then
                    sqlInsert.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = lngfldStockTakeLocationID
                End If
                If strStockTakeScannedCode Is Nothing Then
                    sqlInsert.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    sqlInsert.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = strStockTakeScannedCode
                End If
                ' The insert must complete before the identity query runs; if it throws, control
                ' goes straight to the Catch and nothing is returned.
                sqlInsert.ExecuteNonQuery()
            End Using
            ' @@Identity returns the last identity value produced on this session in any table, so
            ' an identity generated by a trigger during the insert would be the one that comes
            ' back.
            Using sqlSelect As New SqlCommand("SELECT @@Identity", scConnection)
                sqlSelect.CommandTimeout = 30
                ' ExecuteScalar returns the value as a Decimal, which CLng narrows to Long; for
                ' example, a new row numbered 4057 is returned as 4057L. If no identity was
                ' produced on the session, the result is DBNull and CLng throws, which the Catch
                ' wraps.
                Return CLng(sqlSelect.ExecuteScalar)
            End Using
        Catch exError As System.Threading.ThreadAbortException
            'do not show this error because it happens when Report is closing
            Throw
        Catch exError As Exception
            ' As in the other routines, the message and the inner exception carry the original
            ' error from either of the two commands.
            Throw New System.ApplicationException("clsDbStockTake.Insert: Error inserting record to table """ & "StockTake" & """: " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Generated. Inserts record to table "StockTake" using values (with validation) from Data Row.
    ''' </summary>
    ''' <param name="drRow">Row to be inserted with values (with validation).</param>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbStockTake.clsDrStockTake)
        ' Inserts the values of a row without its key and writes the key generated by the database
        ' back into that row, so afterwards the row holds the fldStockTakeID the table assigned.
        ' Like the Function overload, it needs an open caller connection shared by both commands.
        Try
            ' Same column list as the Function overload, with fldStockTakeID left out.
            Dim sqlInsertSql As String = "INSERT INTO [StockTake] ([fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode]) VALUES (@fldStockTakeProductDescription, @fldStockTakeProductPackage, @fldStockTakeProductWeight, @fldStockTakeProductQty, @fldStockTakeProductCode, @fldStockTakeProductBarCode, @fldStockTakeGrade, @fldStockTakeBBD, @fldStockTakeEAN, @fldStockTakeProductPrice, @fldStockTakeProductType, @fldStockTakeProductQtyCurrent, @fldStockTakeProductWeightCurrent, @fldStockTakeProductSpecie, @fldStockTakeDate, @fldStockTakeSerial, @fldStockTakeLocationID, @StockTakeScannedCode)"
            Using sqlInsert As New SqlCommand(sqlInsertSql, scConnection)
                sqlInsert.CommandTimeout = 30
                ' Values come from the row as they are, and whatever the row holds for
                ' fldStockTakeID before the call is ignored by the insert.
                sqlInsert.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductDescription)
                sqlInsert.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductPackage)
                sqlInsert.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeight)
                sqlInsert.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQty)
                sqlInsert.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductCode)
                sqlInsert.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductBarCode)
                sqlInsert.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeGrade)
                sqlInsert.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeBBD)
                sqlInsert.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeEAN)
                ' Optional columns are copied without the HasValue checks of the parameter
                ' overloads. The row itself must therefore hold DBNull.Value where NULL is wanted,
                ' since a Nothing value would count as not supplied.
                sqlInsert.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductPrice)
                sqlInsert.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductType)
                sqlInsert.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQtyCurrent)
                sqlInsert.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeightCurrent)
                sqlInsert.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductSpecie)
                sqlInsert.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeDate)
                ' BigInt columns receive the row's values unchanged; a value that does not convert
                ' to a 64-bit integer fails when the command executes.
                sqlInsert.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeSerial)
                sqlInsert.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeLocationID)
                sqlInsert.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = drRow(FieldNameStockTakeScannedCode)
                ' The insert has to run before the identity query, on the same connection.
                sqlInsert.ExecuteNonQuery()
            End Using
            ' Because @@Identity is per session, reading it on scConnection right after the insert
            ' returns this row's key, unless a trigger produced a later identity value.
            Using sqlSelect As New SqlCommand("SELECT @@Identity", scConnection)
                sqlSelect.CommandTimeout = 30
                ' The result of ExecuteScalar, a Decimal for @@Identity, is stored through the
                ' row's indexer as it is, without the CLng used by the Function overload.
                drRow(FieldNamefldStockTakeID) = sqlSelect.ExecuteScalar
            End Using
        Catch exError As System.Threading.ThreadAbortException
            'do not show this error because it happens when Report is closing
            Throw
        Catch exError As Exception
            ' The message names InsertAutoKeys, and the inner exception keeps the original error
            ' from either command.
            Throw New System.ApplicationException("clsDbStockTake.InsertAutoKeys: Error inserting record to table """ & "StockTake" & """: " & exError.Message, exError)
        End Try
    End Sub
End Class
