' Writes single rows into the StockTake table through three insert routines that share one
' statement shape: a parameterized INSERT over the same eighteen data columns, run on a fresh
' connection opened from the global connection string. The first Insert takes every value as an
' argument, lets the server assign the key and returns it by reading @@Identity on the same
' connection. The second Insert takes the key from the caller and switches identity insert on
' around the statement. InsertAutoKeys reads the values from a row object through the column-name
' constants and writes the assigned key back into that row. Each routine opens and disposes its
' own connection, and every failure other than a thread abort leaves as an ApplicationException
' that keeps the original as its inner exception.
Option Explicit On

Imports System.Threading
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbStockTake

    ''' <summary>
    ''' Column names and SQL types, in pairs. InsertAutoKeys uses the name constants as keys into
    ''' the row it is given, and uses fldStockTakeID to write the new key back. The type constants
    ''' mirror the SqlDbType each routine binds for that column in its literal Parameters.Add calls,
    ''' so a column type change has to be made in both places.
    ''' </summary>
    Public Const FieldNamefldStockTakeID As String = "fldStockTakeID"
    ''' <summary>
    ''' fldStockTakeID is the identity column: the server fills it, except in the overload that
    ''' inserts the caller's key with identity insert switched on.
    ''' </summary>
    Public Const FieldTypefldStockTakeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldStockTakeProductDescription As String = "fldStockTakeProductDescription"
    Public Const FieldTypefldStockTakeProductDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldStockTakeProductPackage As String = "fldStockTakeProductPackage"
    Public Const FieldTypefldStockTakeProductPackage As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldStockTakeProductWeight As String = "fldStockTakeProductWeight"
    ''' <summary>
    ''' Weight, price and current weight are stored as money, which keeps four decimal places, so
    ''' any finer fraction in the Decimal passed in is not kept.
    ''' </summary>
    Public Const FieldTypefldStockTakeProductWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldStockTakeProductQty As String = "fldStockTakeProductQty"
    Public Const FieldTypefldStockTakeProductQty As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldStockTakeProductCode As String = "fldStockTakeProductCode"
    Public Const FieldTypefldStockTakeProductCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldStockTakeProductBarCode As String = "fldStockTakeProductBarCode"
    Public Const FieldTypefldStockTakeProductBarCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldStockTakeGrade As String = "fldStockTakeGrade"
    Public Const FieldTypefldStockTakeGrade As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldStockTakeBBD As String = "fldStockTakeBBD"
    Public Const FieldTypefldStockTakeBBD As SqlDbType = SqlDbType.DateTime
    Public Const FieldNamefldStockTakeEAN As String = "fldStockTakeEAN"
    Public Const FieldTypefldStockTakeEAN As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldStockTakeProductPrice As String = "fldStockTakeProductPrice"
    Public Const FieldTypefldStockTakeProductPrice As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldStockTakeProductType As String = "fldStockTakeProductType"
    Public Const FieldTypefldStockTakeProductType As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldStockTakeProductQtyCurrent As String = "fldStockTakeProductQtyCurrent"
    Public Const FieldTypefldStockTakeProductQtyCurrent As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldStockTakeProductWeightCurrent As String = "fldStockTakeProductWeightCurrent"
    Public Const FieldTypefldStockTakeProductWeightCurrent As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldStockTakeProductSpecie As String = "fldStockTakeProductSpecie"
    Public Const FieldTypefldStockTakeProductSpecie As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldStockTakeDate As String = "fldStockTakeDate"
    Public Const FieldTypefldStockTakeDate As SqlDbType = SqlDbType.DateTime
    Public Const FieldNamefldStockTakeSerial As String = "fldStockTakeSerial"
    Public Const FieldTypefldStockTakeSerial As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldStockTakeLocationID As String = "fldStockTakeLocationID"
    Public Const FieldTypefldStockTakeLocationID As SqlDbType = SqlDbType.BigInt
    ''' <summary>
    ''' The only column without the fld prefix and the only text column typed NVarChar, so the
    ''' scanned code is sent as Unicode while every other text column goes as VarChar.
    ''' </summary>
    Public Const FieldNameStockTakeScannedCode As String = "StockTakeScannedCode"
    Public Const FieldTypeStockTakeScannedCode As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' Inserts one row, lets the server assign its key and returns that key. The first nine value
    ''' arguments, from description through EAN, are required. The last nine, from price through
    ''' scanned code, are optional: an empty Nullable or a Nothing string stores NULL in that
    ''' column.
    ''' </summary>
    Friend Shared Function Insert(
            ByVal strfldStockTakeProductDescription As String,
            ByVal strfldStockTakeProductPackage As String,
            ByVal decfldStockTakeProductWeight As Decimal,
            ByVal intfldStockTakeProductQty As Int32,
            ByVal strfldStockTakeProductCode As String,
            ByVal strfldStockTakeProductBarCode As String,
            ByVal strfldStockTakeGrade As String,
            ByVal dtfldStockTakeBBD As Date,
            ByVal lngfldStockTakeEAN As Int64,
            ByVal decfldStockTakeProductPrice As System.Nullable(Of Decimal),
            ByVal strfldStockTakeProductType As String,
            ByVal intfldStockTakeProductQtyCurrent As System.Nullable(Of Int32),
            ByVal decfldStockTakeProductWeightCurrent As System.Nullable(Of Decimal),
            ByVal strfldStockTakeProductSpecie As String,
            ByVal dtfldStockTakeDate As System.Nullable(Of Date),
            ByVal lngfldStockTakeSerial As System.Nullable(Of Int64),
            ByVal lngfldStockTakeLocationID As System.Nullable(Of Int64),
            ByVal strStockTakeScannedCode As String
    ) As Int64

        Dim strSQL As String

        Try

            ' The column list and the VALUES list must stay in the same pairwise order. Parameters
            ' are bound by name below, so the order of the Parameters.Add calls does not matter,
            ' but every @name used here needs a matching Add or the server rejects the statement
            ' as using an undeclared variable.
            strSQL = _
                    "INSERT INTO [StockTake] " & _
                            "(" & _
                            "[fldStockTakeProductDescription], " & _
                            "[fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], " & _
                            "[fldStockTakeProductQty], " & _
                            "[fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], " & _
                            "[fldStockTakeGrade], " & _
                            "[fldStockTakeBBD], " & _
                            "[fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], " & _
                            "[fldStockTakeProductType], " & _
                            "[fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], " & _
                            "[fldStockTakeProductSpecie], " & _
                            "[fldStockTakeDate], " & _
                            "[fldStockTakeSerial], " & _
                            "[fldStockTakeLocationID], " & _
                            "[StockTakeScannedCode]" & _
                            ") " & _
                    "VALUES " & _
                            "(" & _
                            "@fldStockTakeProductDescription, " & _
                            "@fldStockTakeProductPackage, " & _
                            "@fldStockTakeProductWeight, " & _
                            "@fldStockTakeProductQty, " & _
                            "@fldStockTakeProductCode, " & _
                            "@fldStockTakeProductBarCode, " & _
                            "@fldStockTakeGrade, " & _
                            "@fldStockTakeBBD, " & _
                            "@fldStockTakeEAN, " & _
                            "@fldStockTakeProductPrice, " & _
                            "@fldStockTakeProductType, " & _
                            "@fldStockTakeProductQtyCurrent, " & _
                            "@fldStockTakeProductWeightCurrent, " & _
                            "@fldStockTakeProductSpecie, " & _
                            "@fldStockTakeDate, " & _
                            "@fldStockTakeSerial, " & _
                            "@fldStockTakeLocationID, " & _
                            "@StockTakeScannedCode" & _
                            ")"


            ' A new connection per call. The key read after the insert depends on this same
            ' connection, because @@Identity reports the last identity value generated in the
            ' current session.
            Using cnnToUse As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnToUse.Open()

                Using cmdToExecute As New SqlCommand(strSQL, cnnToUse)
                    ' Thirty seconds per command; a statement that runs longer fails with a
                    ' SqlException, which is wrapped by the catch below.
                    cmdToExecute.CommandTimeout = 30

                    ' These first nine values are bound as given, with no Nothing-to-DBNull step.
                    ' A String argument left as Nothing gives its parameter no value, which the
                    ' server rejects as a parameter that was not supplied instead of storing NULL.
                    cmdToExecute.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = strfldStockTakeProductDescription
                    cmdToExecute.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = strfldStockTakeProductPackage
                    cmdToExecute.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = decfldStockTakeProductWeight
                    cmdToExecute.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = intfldStockTakeProductQty
                    cmdToExecute.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = strfldStockTakeProductCode
                    cmdToExecute.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = strfldStockTakeProductBarCode
                    cmdToExecute.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = strfldStockTakeGrade
                    ' SQL datetime covers a narrower range than the .NET Date type, so a
                    ' best-before Date left at its default value cannot be converted and the
                    ' insert fails.
                    cmdToExecute.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = dtfldStockTakeBBD
                    cmdToExecute.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = lngfldStockTakeEAN
                    ' Each optional argument is tested on its own. Only an empty Nullable, or a
                    ' string that is Nothing, is sent as DBNull.Value so the column stores NULL; a
                    ' zero-length string is passed through as text.
                    If decfldStockTakeProductPrice.HasValue = False Then
                        cmdToExecute.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' Assigning the Nullable itself boxes its underlying Decimal, so the
                        ' parameter receives the plain number; the same holds for the other
                        ' Nullable branches below.
                        cmdToExecute.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = decfldStockTakeProductPrice
                    End If
                    If strfldStockTakeProductType Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = strfldStockTakeProductType
                    End If
                    If intfldStockTakeProductQtyCurrent.HasValue = False Then
                        cmdToExecute.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = intfldStockTakeProductQtyCurrent
                    End If
                    If decfldStockTakeProductWeightCurrent.HasValue = False Then
                        cmdToExecute.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = decfldStockTakeProductWeightCurrent
                    End If
                    If strfldStockTakeProductSpecie Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = strfldStockTakeProductSpecie
                    End If
                    If dtfldStockTakeDate.HasValue = False Then
                        cmdToExecute.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = dtfldStockTakeDate
                    End If
                    If lngfldStockTakeSerial.HasValue = False Then
                        cmdToExecute.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = lngfldStockTakeSerial
                    End If
                    If lngfldStockTakeLocationID.HasValue = False Then
                        cmdToExecute.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = lngfldStockTakeLocationID
                    End If
                    ' The scanned code follows the same Nothing-to-NULL rule as the other optional
                    ' text values, but is bound as NVarChar.
                    If strStockTakeScannedCode Is Nothing Then
                        cmdToExecute.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = strStockTakeScannedCode
                    End If

                    ' The affected-row count is ignored. A failed insert raises an exception
                    ' instead, which skips the key read that follows.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Get the primary key value that was assigned to the record just inserted.
                Using cmdToExecute As New SqlCommand("SELECT @@Identity", cnnToUse)
                    cmdToExecute.CommandTimeout = 30
                    ' @@Identity comes back as a numeric object, and CLng turns it into the Int64
                    ' result. For example, a new row given key 1042 is returned by ExecuteScalar
                    ' as the Decimal 1042 and leaves this function as the Long 1042. If this
                    ' conversion fails, the row is already stored but the caller receives an
                    ' exception instead of the key.
                    Insert = CLng(cmdToExecute.ExecuteScalar)
                End Using


                ' Reached only on success; on an exception the enclosing Using still disposes the
                ' connection.
                cnnToUse.Close()
            End Using

        Catch exThred As ThreadAbortException
            ' Rethrown unchanged so an aborting thread is not reported as an insert error. This
            ' clause has to stay ahead of the general Exception clause, which would otherwise
            ' catch the abort first.
            Throw
        Catch ex As Exception
            ' Every other failure, whether opening the connection, running the insert or reading
            ' the key, is wrapped with the method and table name prefixed to the original message,
            ' and the original is kept as InnerException.
            Throw New ApplicationException("clsDbStockTake.Insert: Error inserting record to table ""StockTake"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Inserts one row under a key chosen by the caller and returns nothing, because the key is
    ''' already known. The other arguments follow the same required and optional rules as the
    ''' overload above.
    ''' </summary>
    Friend Shared Sub Insert(
            ByVal lngfldStockTakeID As Int64,
            ByVal strfldStockTakeProductDescription As String,
            ByVal strfldStockTakeProductPackage As String,
            ByVal decfldStockTakeProductWeight As Decimal,
            ByVal intfldStockTakeProductQty As Int32,
            ByVal strfldStockTakeProductCode As String,
            ByVal strfldStockTakeProductBarCode As String,
            ByVal strfldStockTakeGrade As String,
            ByVal dtfldStockTakeBBD As Date,
            ByVal lngfldStockTakeEAN As Int64,
            ByVal decfldStockTakeProductPrice As System.Nullable(Of Decimal),
            ByVal strfldStockTakeProductType As String,
            ByVal intfldStockTakeProductQtyCurrent As System.Nullable(Of Int32),
            ByVal decfldStockTakeProductWeightCurrent As System.Nullable(Of Decimal),
            ByVal strfldStockTakeProductSpecie As String,
            ByVal dtfldStockTakeDate As System.Nullable(Of Date),
            ByVal lngfldStockTakeSerial As System.Nullable(Of Int64),
            ByVal lngfldStockTakeLocationID As System.Nullable(Of Int64),
            ByVal strStockTakeScannedCode As String
    )
        Dim strSQL As String

        Try

            ' This is the same statement as the other overload, with fldStockTakeID added first to
            ' both lists, and with identity insert switched on around it so the given key is
            ' accepted. Both lists must keep their pairwise order.
            strSQL = _
                    "SET IDENTITY_INSERT [StockTake] ON; " & _
                    "INSERT INTO [StockTake] " & _
                            "(" & _
                            "[fldStockTakeID], " & _
                            "[fldStockTakeProductDescription], " & _
                            "[fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], " & _
                            "[fldStockTakeProductQty], " & _
                            "[fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], " & _
                            "[fldStockTakeGrade], " & _
                            "[fldStockTakeBBD], " & _
                            "[fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], " & _
                            "[fldStockTakeProductType], " & _
                            "[fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], " & _
                            "[fldStockTakeProductSpecie], " & _
                            "[fldStockTakeDate], " & _
                            "[fldStockTakeSerial], " & _
                            "[fldStockTakeLocationID], " & _
                            "[StockTakeScannedCode]" & _
                            ") " & _
                    "VALUES " & _
                            "(" & _
                            "@fldStockTakeID, " & _
                            "@fldStockTakeProductDescription, " & _
                            "@fldStockTakeProductPackage, " & _
                            "@fldStockTakeProductWeight, " & _
                            "@fldStockTakeProductQty, " & _
                            "@fldStockTakeProductCode, " & _
                            "@fldStockTakeProductBarCode, " & _
                            "@fldStockTakeGrade, " & _
                            "@fldStockTakeBBD, " & _
                            "@fldStockTakeEAN, " & _
                            "@fldStockTakeProductPrice, " & _
                            "@fldStockTakeProductType, " & _
                            "@fldStockTakeProductQtyCurrent, " & _
                            "@fldStockTakeProductWeightCurrent, " & _
                            "@fldStockTakeProductSpecie, " & _
                            "@fldStockTakeDate, " & _
                            "@fldStockTakeSerial, " & _
                            "@fldStockTakeLocationID, " & _
                            "@StockTakeScannedCode" & _
                            ")" & _
                    "; SET IDENTITY_INSERT [StockTake] OFF"


            ' Identity insert is a session setting, so the ON, the INSERT and the OFF are sent as
            ' one batch on this connection. SQL Server also requires the login to own the table or
            ' hold ALTER permission on it before it accepts SET IDENTITY_INSERT.
            Using cnnToUse As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnToUse.Open()

                Using cmdToExecute As New SqlCommand(strSQL, cnnToUse)
                    cmdToExecute.CommandTimeout = 30

                    ' The caller's key goes straight into the identity column. If it is larger
                    ' than the table's current identity value, SQL Server raises the current
                    ' identity to it, so keys the server assigns later continue above it.
                    cmdToExecute.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = lngfldStockTakeID
                    cmdToExecute.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = strfldStockTakeProductDescription
                    cmdToExecute.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = strfldStockTakeProductPackage
                    cmdToExecute.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = decfldStockTakeProductWeight
                    cmdToExecute.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = intfldStockTakeProductQty
                    cmdToExecute.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = strfldStockTakeProductCode
                    cmdToExecute.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = strfldStockTakeProductBarCode
                    cmdToExecute.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = strfldStockTakeGrade
                    cmdToExecute.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = dtfldStockTakeBBD
                    cmdToExecute.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = lngfldStockTakeEAN
                    ' Same optional-value handling as the first overload: an empty Nullable or a
                    ' Nothing string becomes DBNull.Value and stores NULL.
                    If decfldStockTakeProductPrice.HasValue = False Then
                        cmdToExecute.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = decfldStockTakeProductPrice
                    End If
                    If strfldStockTakeProductType Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = strfldStockTakeProductType
                    End If
                    If intfldStockTakeProductQtyCurrent.HasValue = False Then
                        cmdToExecute.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = intfldStockTakeProductQtyCurrent
                    End If
                    If decfldStockTakeProductWeightCurrent.HasValue = False Then
                        cmdToExecute.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = decfldStockTakeProductWeightCurrent
                    End If
                    If strfldStockTakeProductSpecie Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = strfldStockTakeProductSpecie
                    End If
                    If dtfldStockTakeDate.HasValue = False Then
                        cmdToExecute.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = dtfldStockTakeDate
                    End If
                    If lngfldStockTakeSerial.HasValue = False Then
                        cmdToExecute.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = lngfldStockTakeSerial
                    End If
                    If lngfldStockTakeLocationID.HasValue = False Then
                        cmdToExecute.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = lngfldStockTakeLocationID
                    End If
                    If strStockTakeScannedCode Is Nothing Then
                        cmdToExecute.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = strStockTakeScannedCode
                    End If

                    ' No key is read back here, since the row was stored under the key the caller
                    ' passed in.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                cnnToUse.Close()
            End Using

        Catch exThred As ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message uses the same Insert prefix as the other overload, so the text alone
            ' does not tell the two apart; the stack trace does.
            Throw New ApplicationException("clsDbStockTake.Insert: Error inserting record to table ""StockTake"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the values held in drRow and stores the server-assigned key back into it, so the
    ''' caller's row carries its new ID afterwards. Every value is read through the row's indexer by
    ''' column name, using the name constants at the top of the class.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrStockTake)
        Dim strSQL As String

        Try

            ' The same column and VALUES lists as the first Insert, in the same order; a column
            ' change here has to be repeated in both Insert overloads.
            strSQL = _
                    "INSERT INTO [StockTake] " & _
                            "(" & _
                            "[fldStockTakeProductDescription], " & _
                            "[fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], " & _
                            "[fldStockTakeProductQty], " & _
                            "[fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], " & _
                            "[fldStockTakeGrade], " & _
                            "[fldStockTakeBBD], " & _
                            "[fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], " & _
                            "[fldStockTakeProductType], " & _
                            "[fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], " & _
                            "[fldStockTakeProductSpecie], " & _
                            "[fldStockTakeDate], " & _
                            "[fldStockTakeSerial], " & _
                            "[fldStockTakeLocationID], " & _
                            "[StockTakeScannedCode]" & _
                            ") " & _
                    "VALUES " & _
                            "(" & _
                            "@fldStockTakeProductDescription, " & _
                            "@fldStockTakeProductPackage, " & _
                            "@fldStockTakeProductWeight, " & _
                            "@fldStockTakeProductQty, " & _
                            "@fldStockTakeProductCode, " & _
                            "@fldStockTakeProductBarCode, " & _
                            "@fldStockTakeGrade, " & _
                            "@fldStockTakeBBD, " & _
                            "@fldStockTakeEAN, " & _
                            "@fldStockTakeProductPrice, " & _
                            "@fldStockTakeProductType, " & _
                            "@fldStockTakeProductQtyCurrent, " & _
                            "@fldStockTakeProductWeightCurrent, " & _
                            "@fldStockTakeProductSpecie, " & _
                            "@fldStockTakeDate, " & _
                            "@fldStockTakeSerial, " & _
                            "@fldStockTakeLocationID, " & _
                            "@StockTakeScannedCode" & _
                            ")"

            ' Same connection pattern as the first Insert: the key read below has to run in this
            ' same session.
            Using cnnToUse As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnToUse.Open()

                Using cmdToExecute As New SqlCommand(strSQL, cnnToUse)
                    cmdToExecute.CommandTimeout = 30

                    ' Values go straight from the row into the parameters with no
                    ' Nothing-to-DBNull step, so a NULL has to be held in the row as DBNull.Value.
                    ' Each name constant must also be a field name the row's indexer accepts.
                    cmdToExecute.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductDescription)
                    cmdToExecute.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductPackage)
                    cmdToExecute.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeight)
                    cmdToExecute.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQty)
                    cmdToExecute.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductCode)
                    cmdToExecute.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductBarCode)
                    cmdToExecute.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeGrade)
                    cmdToExecute.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeBBD)
                    cmdToExecute.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeEAN)
                    cmdToExecute.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductPrice)
                    cmdToExecute.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductType)
                    cmdToExecute.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQtyCurrent)
                    cmdToExecute.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeightCurrent)
                    cmdToExecute.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductSpecie)
                    cmdToExecute.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeDate)
                    cmdToExecute.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeSerial)
                    cmdToExecute.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeLocationID)
                    ' The scanned code is the one value bound as NVarChar, matching its type
                    ' constant.
                    cmdToExecute.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = drRow(FieldNameStockTakeScannedCode)

                    ' The affected-row count is ignored; a failed insert raises an exception and
                    ' the row's key is left untouched.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' Get the primary key value that was assigned to the record just inserted.
                Using cmdToExecute As New SqlCommand("SELECT @@Identity", cnnToUse)
                    cmdToExecute.CommandTimeout = 30
                    ' The raw scalar is stored without conversion, so turning the numeric identity
                    ' into the field's type is left to the row's indexer. The insert has already
                    ' run as its own statement, so if this read or store fails, the row is in the
                    ' table while drRow still lacks its key.
                    drRow(FieldNamefldStockTakeID) = cmdToExecute.ExecuteScalar
                End Using


                cnnToUse.Close()
            End Using

        Catch exThred As ThreadAbortException
            ' Thread aborts pass through unwrapped, as in the other two routines.
            Throw
        Catch ex As Exception
            ' Wrapped like the other routines, but with this method's own name in the prefix, so a
            ' failure here can be told apart from the two Insert overloads.
            Throw New ApplicationException("clsDbStockTake.InsertAutoKeys: Error inserting record to table ""StockTake"": " & ex.Message, ex)
        End Try

    End Sub

End Class
