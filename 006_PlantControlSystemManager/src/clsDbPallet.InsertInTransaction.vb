' Inserts one row into the Pallet table inside a transaction that the caller supplies, in four
' variants. Two variants take every column as a separate argument and two take a clsDrPallet row;
' in each pair, one lets the database assign fldPalletID and the other writes a fldPalletID that
' the caller provides. Each variant builds a parameterised INSERT, binds one typed SqlParameter
' per column and runs it on the given connection. The auto-key variants then run SELECT @@Identity
' on the same connection and transaction to read back the new key. The caller opens the connection
' and begins, commits or rolls back the transaction.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbPallet

#Region " Field Names "

    ' All the names of fields in the "Pallet" table.

#End Region

#Region " Insert Methods "

    '**********************************************************************
    ' Name: Insert
    ' 
    ' Inputs: SqlConnection - Connection to the database
    '         SqlTransaction - The transaction the the operation will be performed under
    '         Lots of various types - All the values needed to insert a row into 
    '                 the table.  Supply Null for any field that can accept it if you do
    '                 not want to insert a value.
    ' Returns: the PalletID of the new row in table
    ' 
    '**********************************************************************
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal decfldPalletQuantity As Decimal, ByVal decfldPalletWeight As Decimal, ByVal blnfldPalletState As Boolean, ByVal dtfldPalletDateTime As Date, ByVal shtfldOperatorCode As Short, _
                    ByVal strfldPalletProductCode As String, ByVal strfldPalletBatchNo As String, ByVal dtfldPalletUsedBy As Nullable(Of Date), ByVal strfldPalletBayCode As String, ByVal lngfldPalletLocationID As Nullable(Of Long), ByVal strfldPalletNote As String, _
                    ByVal blnfldPalletCompleted As Nullable(Of Boolean), ByVal strfldPalletProductDescription As String, ByVal intPalletTotalQty As Nullable(Of Integer), ByVal decPalletTotalWgt As Nullable(Of Decimal), ByVal guidBrandID As Nullable(Of Guid), _
            ByVal blnPalletIsStocktake As Nullable(Of Boolean)) _
            As Long


        ' The Try covers both the INSERT and the identity read, so a failure in either step
        ' reaches the same wrapping catch below.
        Try

            Dim strSQL As String
            ' fldPalletID is left out of the column list so the database assigns it. The 17
            ' columns and the 17 placeholders must stay in the same order, and each placeholder is
            ' bound by name, not by position.
            strSQL = "INSERT INTO [Pallet] ([fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake]) VALUES (@fldPalletQuantity, @fldPalletWeight, @fldPalletState, @fldPalletDateTime, @fldOperatorCode, @fldPalletProductCode, @fldPalletBatchNo, @fldPalletUsedBy, @fldPalletBayCode, @fldPalletLocationID, @fldPalletNote, @fldPalletCompleted, @fldPalletProductDescription, @PalletTotalQty, @PalletTotalWgt, @BrandID, @PalletIsStocktake)"

            ' Passing stTransaction enlists the command. SqlClient refuses to run a command on a
            ' connection that has a pending local transaction unless the command's Transaction is
            ' set to that transaction. Using disposes the command before the identity query is
            ' built.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' The timeout is in seconds. A statement that runs longer raises a SqlException,
                ' which the general catch wraps.
                scCommand.CommandTimeout = 30
                ' Each parameter name is "@" plus the field-name constant, so that constant must
                ' equal the placeholder text in strSQL, or the server reports an undeclared
                ' parameter. The money type keeps four decimal places, so finer fractions of the
                ' quantity do not survive.
                scCommand.Parameters.Add("@" & FieldNamefldPalletQuantity, SqlDbType.Money).Value = decfldPalletQuantity
                scCommand.Parameters.Add("@" & FieldNamefldPalletWeight, SqlDbType.Money).Value = decfldPalletWeight
                ' A Boolean bound as bit is stored as 1 for True and 0 for False.
                scCommand.Parameters.Add("@" & FieldNamefldPalletState, SqlDbType.Bit).Value = blnfldPalletState
                ' This Date is not nullable, so it always receives a value. SQL datetime covers a
                ' narrower range than .NET Date, so an uninitialised Date at its minimum value is
                ' rejected by the server.
                scCommand.Parameters.Add("@" & FieldNamefldPalletDateTime, SqlDbType.DateTime).Value = dtfldPalletDateTime
                ' Short has exactly the smallint range, −32768 to 32767, so no operator code can
                ' overflow the column.
                scCommand.Parameters.Add("@" & FieldNamefldOperatorCode, SqlDbType.SmallInt).Value = shtfldOperatorCode
                ' Only a string that is Nothing becomes NULL; any other string, however short, is
                ' stored as given. For example, passing Nothing as the product code sends
                ' DBNull.Value, and the column is left NULL.
                If strfldPalletProductCode Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletProductCode, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletProductCode, SqlDbType.VarChar).Value = strfldPalletProductCode
                End If
                If strfldPalletBatchNo Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletBatchNo, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletBatchNo, SqlDbType.VarChar).Value = strfldPalletBatchNo
                End If
                ' A Nullable argument without a value becomes NULL. For example, passing Nothing
                ' makes HasValue False, and DBNull.Value is bound.
                If Not dtfldPalletUsedBy.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletUsedBy, SqlDbType.DateTime).Value = DBNull.Value
                Else
                    ' When HasValue is True, the Nullable itself is assigned. Boxing a Nullable
                    ' that holds a value boxes the underlying Date, so the parameter receives a
                    ' plain Date.
                    scCommand.Parameters.Add("@" & FieldNamefldPalletUsedBy, SqlDbType.DateTime).Value = dtfldPalletUsedBy
                End If
                If strfldPalletBayCode Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletBayCode, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletBayCode, SqlDbType.VarChar).Value = strfldPalletBayCode
                End If
                ' Long matches the bigint range exactly. For example, a location of 17 has
                ' HasValue True, and 17 is bound as bigint.
                If Not lngfldPalletLocationID.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletLocationID, SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletLocationID, SqlDbType.BigInt).Value = lngfldPalletLocationID
                End If
                If strfldPalletNote Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletNote, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletNote, SqlDbType.VarChar).Value = strfldPalletNote
                End If
                ' The same HasValue test applies to the completed flag; only a missing value
                ' yields NULL, never False.
                If Not blnfldPalletCompleted.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletCompleted, SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletCompleted, SqlDbType.Bit).Value = blnfldPalletCompleted
                End If
                If strfldPalletProductDescription Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletProductDescription, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletProductDescription, SqlDbType.VarChar).Value = strfldPalletProductDescription
                End If
                ' Integer matches the int range, so the total quantity needs no range check here.
                If Not intPalletTotalQty.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNamePalletTotalQty, SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamePalletTotalQty, SqlDbType.Int).Value = intPalletTotalQty
                End If
                If Not decPalletTotalWgt.HasValue Then
                    ' Quantity and weight go as money, but the total weight goes as decimal. Any
                    ' change to the column types must be reflected in the matching SqlDbType.
                    scCommand.Parameters.Add("@" & FieldNamePalletTotalWgt, SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamePalletTotalWgt, SqlDbType.Decimal).Value = decPalletTotalWgt
                End If
                ' A Guid binds directly to uniqueidentifier; a missing brand is stored as NULL
                ' rather than as an empty Guid.
                If Not guidBrandID.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNameBrandID, SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNameBrandID, SqlDbType.UniqueIdentifier).Value = guidBrandID
                End If
                If Not blnPalletIsStocktake.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNamePalletIsStocktake, SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamePalletIsStocktake, SqlDbType.Bit).Value = blnPalletIsStocktake
                End If
                ' The affected-row count is discarded. A constraint or type error surfaces as a
                ' SqlException that the general catch wraps. Until the caller commits, other
                ' connections do not see the row through the normal isolation rules.
                scCommand.ExecuteNonQuery()

            End Using

            ' @@Identity reads the most recent identity value generated in this session. It
            ' therefore has to run after the INSERT, on the same connection and transaction,
            ' before any other insert on that connection.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                ' It uses the same 30-second limit as the insert, so both steps time out alike.
                scCommand.CommandTimeout = 30
                ' ExecuteScalar returns an Object. Under Option Strict Off, VB converts it
                ' implicitly to Long when it is assigned to the function name, and that becomes
                ' the return value. A result that cannot convert, such as DBNull, throws, and the
                ' catch below wraps that error.
                Insert = scCommand.ExecuteScalar

            End Using

        Catch ex As ThreadAbortException
            ' Don't write an error to the log file if under normal circumstances
            ' the thread was aborted.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so SqlException details such as
            ' the error number stay available. Nothing is rolled back here; the caller decides
            ' what happens to the transaction.
            Throw New ApplicationException("clsDbPallet.Insert: Error inserting record to table ""Pallet"": " & ex.Message(), ex)
        End Try

    End Function

    '**********************************************************************
    ' Name: Insert
    ' 
    ' Inputs: SqlConnection - Connection to the database
    '         SqlTransaction - The transaction the the operation will be performed under
    '         Lots of various types - All the values needed to insert a row into 
    '                 the table.  Supply Null for any field that can accept it if you do
    '                 not want to insert a value.
    ' 
    '**********************************************************************
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal lngfldPalletID As Long, ByVal decfldPalletQuantity As Decimal, ByVal decfldPalletWeight As Decimal, ByVal blnfldPalletState As Boolean, ByVal dtfldPalletDateTime As Date, ByVal shtfldOperatorCode As Short, _
                    ByVal strfldPalletProductCode As String, ByVal strfldPalletBatchNo As String, ByVal dtfldPalletUsedBy As Nullable(Of Date), ByVal strfldPalletBayCode As String, ByVal lngfldPalletLocationID As Nullable(Of Long), ByVal strfldPalletNote As String, _
                    ByVal blnfldPalletCompleted As Nullable(Of Boolean), ByVal strfldPalletProductDescription As String, ByVal intPalletTotalQty As Nullable(Of Integer), ByVal decPalletTotalWgt As Nullable(Of Decimal), ByVal guidBrandID As Nullable(Of Guid), _
            ByVal blnPalletIsStocktake As Nullable(Of Boolean))

        ' This overload writes a fldPalletID that the caller chooses. It mirrors the function
        ' above except that it reads no identity back.
        Try

            Dim strSQL As String
            ' This SQL has 18 columns and placeholders, starting with fldPalletID. The remaining
            ' 17 must stay identical in name and order to the auto-key SQL.
            strSQL = "INSERT INTO [Pallet] ([fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake]) VALUES (@fldPalletID, @fldPalletQuantity, @fldPalletWeight, @fldPalletState, @fldPalletDateTime, @fldOperatorCode, @fldPalletProductCode, @fldPalletBatchNo, @fldPalletUsedBy, @fldPalletBayCode, @fldPalletLocationID, @fldPalletNote, @fldPalletCompleted, @fldPalletProductDescription, @PalletTotalQty, @PalletTotalWgt, @BrandID, @PalletIsStocktake)"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' The caller's key goes in as bigint. If the key already exists, the database
                ' raises a SqlException, which is wrapped below.
                scCommand.Parameters.Add("@" & FieldNamefldPalletID, SqlDbType.BigInt).Value = lngfldPalletID
                scCommand.Parameters.Add("@" & FieldNamefldPalletQuantity, SqlDbType.Money).Value = decfldPalletQuantity
                scCommand.Parameters.Add("@" & FieldNamefldPalletWeight, SqlDbType.Money).Value = decfldPalletWeight
                scCommand.Parameters.Add("@" & FieldNamefldPalletState, SqlDbType.Bit).Value = blnfldPalletState
                scCommand.Parameters.Add("@" & FieldNamefldPalletDateTime, SqlDbType.DateTime).Value = dtfldPalletDateTime
                scCommand.Parameters.Add("@" & FieldNamefldOperatorCode, SqlDbType.SmallInt).Value = shtfldOperatorCode
                ' String and Nullable arguments get the same Nothing-to-NULL handling as in the
                ' auto-key function, so the two overloads store identical values for identical
                ' inputs.
                If strfldPalletProductCode Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletProductCode, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletProductCode, SqlDbType.VarChar).Value = strfldPalletProductCode
                End If
                If strfldPalletBatchNo Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletBatchNo, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletBatchNo, SqlDbType.VarChar).Value = strfldPalletBatchNo
                End If
                If Not dtfldPalletUsedBy.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletUsedBy, SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletUsedBy, SqlDbType.DateTime).Value = dtfldPalletUsedBy
                End If
                If strfldPalletBayCode Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletBayCode, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletBayCode, SqlDbType.VarChar).Value = strfldPalletBayCode
                End If
                If Not lngfldPalletLocationID.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletLocationID, SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletLocationID, SqlDbType.BigInt).Value = lngfldPalletLocationID
                End If
                If strfldPalletNote Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletNote, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletNote, SqlDbType.VarChar).Value = strfldPalletNote
                End If
                If Not blnfldPalletCompleted.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletCompleted, SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletCompleted, SqlDbType.Bit).Value = blnfldPalletCompleted
                End If
                If strfldPalletProductDescription Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldPalletProductDescription, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldPalletProductDescription, SqlDbType.VarChar).Value = strfldPalletProductDescription
                End If
                If Not intPalletTotalQty.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNamePalletTotalQty, SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamePalletTotalQty, SqlDbType.Int).Value = intPalletTotalQty
                End If
                If Not decPalletTotalWgt.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNamePalletTotalWgt, SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamePalletTotalWgt, SqlDbType.Decimal).Value = decPalletTotalWgt
                End If
                If Not guidBrandID.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNameBrandID, SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNameBrandID, SqlDbType.UniqueIdentifier).Value = guidBrandID
                End If
                If Not blnPalletIsStocktake.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNamePalletIsStocktake, SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamePalletIsStocktake, SqlDbType.Bit).Value = blnPalletIsStocktake
                End If
                ' No identity query follows, because the caller already knows the key it inserted.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Don't write an error to the log file if under normal circumstances
            ' the thread was aborted.
            Throw
        Catch ex As Exception
            ' The same wrapping applies: the message carries a label and the table name, and the
            ' inner exception is kept. The caller keeps control of the transaction.
            Throw New ApplicationException("clsDbPallet.Insert: Error inserting record to table ""Pallet"": " & ex.Message(), ex)
        End Try

    End Sub

    '**********************************************************************
    ' Name: InsertAutoKeys
    ' 
    ' Inputs: SqlConnection - Connection to the database
    '         SqlTransaction - The transaction the the operation will be performed under
    '         clsDrPallet - The datarow to insert into the table
    ' Outputs: drRow:  The key field of this data row will be updated with the value
    '          assigned by the database after this insert takes place.
    ' 
    '**********************************************************************
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPallet)

        ' Values come from the clsDrPallet row rather than from arguments. The database-assigned
        ' key is written back into that same row.
        Try

            Dim strSQL As String
            ' The text matches the auto-key INSERT in the Insert function. Keep the two in step
            ' when the table changes.
            strSQL = "INSERT INTO [Pallet] ([fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake]) VALUES (@fldPalletQuantity, @fldPalletWeight, @fldPalletState, @fldPalletDateTime, @fldOperatorCode, @fldPalletProductCode, @fldPalletBatchNo, @fldPalletUsedBy, @fldPalletBayCode, @fldPalletLocationID, @fldPalletNote, @fldPalletCompleted, @fldPalletProductDescription, @PalletTotalQty, @PalletTotalWgt, @BrandID, @PalletIsStocktake)"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' Each value is read from the row by the same field-name constant that names its
                ' parameter, so one constant ties the row column, the parameter and the
                ' placeholder together.
                scCommand.Parameters.Add("@" & FieldNamefldPalletQuantity, SqlDbType.Money).Value = drRow(FieldNamefldPalletQuantity)
                scCommand.Parameters.Add("@" & FieldNamefldPalletWeight, SqlDbType.Money).Value = drRow(FieldNamefldPalletWeight)
                scCommand.Parameters.Add("@" & FieldNamefldPalletState, SqlDbType.Bit).Value = drRow(FieldNamefldPalletState)
                scCommand.Parameters.Add("@" & FieldNamefldPalletDateTime, SqlDbType.DateTime).Value = drRow(FieldNamefldPalletDateTime)
                scCommand.Parameters.Add("@" & FieldNamefldOperatorCode, SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                ' Unlike the argument-based overloads, no Nothing or HasValue test is made here.
                ' Whatever the row holds for each column, including a null marker, is passed
                ' straight to the parameter.
                scCommand.Parameters.Add("@" & FieldNamefldPalletProductCode, SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductCode)
                scCommand.Parameters.Add("@" & FieldNamefldPalletBatchNo, SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBatchNo)
                scCommand.Parameters.Add("@" & FieldNamefldPalletUsedBy, SqlDbType.DateTime).Value = drRow(FieldNamefldPalletUsedBy)
                scCommand.Parameters.Add("@" & FieldNamefldPalletBayCode, SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBayCode)
                scCommand.Parameters.Add("@" & FieldNamefldPalletLocationID, SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
                scCommand.Parameters.Add("@" & FieldNamefldPalletNote, SqlDbType.VarChar).Value = drRow(FieldNamefldPalletNote)
                scCommand.Parameters.Add("@" & FieldNamefldPalletCompleted, SqlDbType.Bit).Value = drRow(FieldNamefldPalletCompleted)
                scCommand.Parameters.Add("@" & FieldNamefldPalletProductDescription, SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductDescription)
                scCommand.Parameters.Add("@" & FieldNamePalletTotalQty, SqlDbType.Int).Value = drRow(FieldNamePalletTotalQty)
                scCommand.Parameters.Add("@" & FieldNamePalletTotalWgt, SqlDbType.Decimal).Value = drRow(FieldNamePalletTotalWgt)
                scCommand.Parameters.Add("@" & FieldNameBrandID, SqlDbType.UniqueIdentifier).Value = drRow(FieldNameBrandID)
                scCommand.Parameters.Add("@" & FieldNamePalletIsStocktake, SqlDbType.Bit).Value = drRow(FieldNamePalletIsStocktake)
                ' The row is sent inside the caller's transaction; a failure leaves drRow's key
                ' untouched, because the identity read below is never reached.
                scCommand.ExecuteNonQuery()

            End Using
            ' The identity read follows at once on the same connection and transaction, for the
            ' same session-scope reason as in the Insert function.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' The caller holds the same clsDrPallet instance, so after the method returns,
                ' drRow carries the database-assigned fldPalletID.
                drRow(FieldNamefldPalletID) = scCommand.ExecuteScalar

            End Using

        Catch ex As ThreadAbortException
            ' Don't write an error to the log file if under normal circumstances
            ' the thread was aborted.
            Throw
        Catch ex As Exception
            ' This label names InsertAutoKeys, which lets a log distinguish this path from the
            ' argument-based overloads.
            Throw New ApplicationException("clsDbPallet.InsertAutoKeys: Error inserting record to table ""Pallet"": " & ex.Message(), ex)
        End Try

    End Sub

    '**********************************************************************
    ' Name: InsertManualKeys
    ' 
    ' Inputs: SqlConnection - Connection to the database
    '         SqlTransaction - The transaction the the operation will be performed under
    '         clsDrPallet - The datarow to insert into the table
    ' 
    '**********************************************************************
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPallet)

        ' The row's own fldPalletID is written, and no identity query runs, so the row object
        ' comes back unchanged.
        Try

            Dim strSQL As String
            ' It is the same 18-column text as the manual-key Insert overload; column order and
            ' placeholder names must match that overload and the auto-key SQL.
            strSQL = "INSERT INTO [Pallet] ([fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake]) VALUES (@fldPalletID, @fldPalletQuantity, @fldPalletWeight, @fldPalletState, @fldPalletDateTime, @fldOperatorCode, @fldPalletProductCode, @fldPalletBatchNo, @fldPalletUsedBy, @fldPalletBayCode, @fldPalletLocationID, @fldPalletNote, @fldPalletCompleted, @fldPalletProductDescription, @PalletTotalQty, @PalletTotalWgt, @BrandID, @PalletIsStocktake)"

            ' The command is enlisted in stTransaction for the same reason as in the other
            ' variants.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' The key is taken from the row as it stands. A duplicate value is rejected by the
                ' database and arrives here as a wrapped SqlException.
                scCommand.Parameters.Add("@" & FieldNamefldPalletID, SqlDbType.BigInt).Value = drRow(FieldNamefldPalletID)
                scCommand.Parameters.Add("@" & FieldNamefldPalletQuantity, SqlDbType.Money).Value = drRow(FieldNamefldPalletQuantity)
                scCommand.Parameters.Add("@" & FieldNamefldPalletWeight, SqlDbType.Money).Value = drRow(FieldNamefldPalletWeight)
                scCommand.Parameters.Add("@" & FieldNamefldPalletState, SqlDbType.Bit).Value = drRow(FieldNamefldPalletState)
                scCommand.Parameters.Add("@" & FieldNamefldPalletDateTime, SqlDbType.DateTime).Value = drRow(FieldNamefldPalletDateTime)
                scCommand.Parameters.Add("@" & FieldNamefldOperatorCode, SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                ' As in InsertAutoKeys, row values pass through without a Nothing test, so the row
                ' is responsible for holding a null marker where a column should be NULL.
                scCommand.Parameters.Add("@" & FieldNamefldPalletProductCode, SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductCode)
                scCommand.Parameters.Add("@" & FieldNamefldPalletBatchNo, SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBatchNo)
                scCommand.Parameters.Add("@" & FieldNamefldPalletUsedBy, SqlDbType.DateTime).Value = drRow(FieldNamefldPalletUsedBy)
                scCommand.Parameters.Add("@" & FieldNamefldPalletBayCode, SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBayCode)
                scCommand.Parameters.Add("@" & FieldNamefldPalletLocationID, SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
                scCommand.Parameters.Add("@" & FieldNamefldPalletNote, SqlDbType.VarChar).Value = drRow(FieldNamefldPalletNote)
                scCommand.Parameters.Add("@" & FieldNamefldPalletCompleted, SqlDbType.Bit).Value = drRow(FieldNamefldPalletCompleted)
                scCommand.Parameters.Add("@" & FieldNamefldPalletProductDescription, SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductDescription)
                scCommand.Parameters.Add("@" & FieldNamePalletTotalQty, SqlDbType.Int).Value = drRow(FieldNamePalletTotalQty)
                scCommand.Parameters.Add("@" & FieldNamePalletTotalWgt, SqlDbType.Decimal).Value = drRow(FieldNamePalletTotalWgt)
                scCommand.Parameters.Add("@" & FieldNameBrandID, SqlDbType.UniqueIdentifier).Value = drRow(FieldNameBrandID)
                scCommand.Parameters.Add("@" & FieldNamePalletIsStocktake, SqlDbType.Bit).Value = drRow(FieldNamePalletIsStocktake)
                ' ExecuteNonQuery completes the insert; the row stays pending inside stTransaction
                ' until the caller commits it.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As ThreadAbortException
            ' Don't write an error to the log file if under normal circumstances
            ' the thread was aborted.
            Throw
        Catch ex As Exception
            ' The inner exception is preserved for diagnosis, and the transaction is left to the
            ' caller as in every other variant.
            Throw New ApplicationException("clsDbPallet.Insert: Error inserting record to table ""Pallet"": " & ex.Message(), ex)
        End Try

    End Sub


#End Region


End Class
