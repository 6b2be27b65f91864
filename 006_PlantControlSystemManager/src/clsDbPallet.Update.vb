' Overwrites one row of the Pallet table, found by fldPalletID, through six overloads of a shared
' Update method. Three of them open and close their own connection from
' Connection.PcsConnectionString. The other three run on a connection the caller supplies; the
' caller must open that connection, and the method leaves it open so several commands can share
' it. Within each group, one overload takes every column as a typed argument, one reads the
' columns from a row object by the class's field-name constants, and one builds the SET list from
' whatever SqlParameters the caller passes. Every failure except a thread abort is rethrown as an
' ApplicationException that carries the original as its inner exception.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbPallet


    ''' <summary>
    ''' Writes every non-key column of the pallet with the given ID, so an argument left as Nothing
    ''' sets its column to NULL instead of keeping the stored value. Optional values are turned into
    ''' DBNull.Value below because SqlClient leaves out a parameter whose Value is Nothing, and the
    ''' server then reports that parameter as not supplied.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldPalletID As Int64, ByVal decfldPalletQuantity As Decimal, ByVal decfldPalletWeight As Decimal, ByVal blnfldPalletState As Boolean, ByVal dtfldPalletDateTime As DateTime, ByVal shtfldOperatorCode As Int16, ByVal strfldPalletProductCode As String, ByVal strfldPalletBatchNo As String, ByVal dtfldPalletUsedBy As Date?, ByVal strfldPalletBayCode As String, ByVal lngfldPalletLocationID As Int64?, ByVal strfldPalletNote As String, ByVal blnfldPalletCompleted As Boolean?, ByVal strfldPalletProductDescription As String, _
            ByVal intPalletTotalQty As Integer?, ByVal decPalletTotalWgt As Decimal?, ByVal guidBrandID As Guid?, ByVal blnPalletIsStocktake As Boolean?)
        ' The statement sets all seventeen non-key columns at once. If no row has the ID, zero
        ' rows change, and because the row count from ExecuteNonQuery is ignored, the method
        ' returns without error.
        Try

            ' Define the UPDATE SQL statement.
            Dim strSQL As String = "UPDATE [Pallet]" & " SET" & " [fldPalletQuantity] = @fldPalletQuantity" & ", [fldPalletWeight] = @fldPalletWeight" & ", [fldPalletState] = @fldPalletState" & ", [fldPalletDateTime] = @fldPalletDateTime" & ", [fldOperatorCode] = @fldOperatorCode" & ", [fldPalletProductCode] = @fldPalletProductCode" & ", [fldPalletBatchNo] = @fldPalletBatchNo" & ", [fldPalletUsedBy] = @fldPalletUsedBy" & ", [fldPalletBayCode] = @fldPalletBayCode" & ", [fldPalletLocationID] = @fldPalletLocationID" & ", [fldPalletNote] = @fldPalletNote" & ", [fldPalletCompleted] = @fldPalletCompleted" & ", [fldPalletProductDescription] = @fldPalletProductDescription" & ", [PalletTotalQty] = @PalletTotalQty" & ", [PalletTotalWgt] = @PalletTotalWgt" & ", [BrandID] = @BrandID" & ", [PalletIsStocktake] = @PalletIsStocktake" & " WHERE [fldPalletID] = @fldPalletID"

            ' Create the database connection.
            Using scDatabase As New SqlConnection(Connection.PcsConnectionString)

                ' Open the database connection.
                scDatabase.Open()

                ' Create the database command.
                Using cmdDatabaseCommand As New SqlCommand(strSQL, scDatabase)

                    ' Define the command timeout.
                    cmdDatabaseCommand.CommandTimeout = 30

                    ' Add the command parameters.
                    cmdDatabaseCommand.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                    ' Quantity and weight are sent as SQL money, so a decimal outside the money
                    ' range fails only when the command runs, and it reaches the caller through
                    ' the wrapping handler below.
                    cmdDatabaseCommand.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = decfldPalletQuantity
                    cmdDatabaseCommand.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = decfldPalletWeight
                    ' These and the two money parameters come from non-nullable arguments, so they
                    ' always carry a value and never need the DBNull step.
                    cmdDatabaseCommand.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = blnfldPalletState
                    cmdDatabaseCommand.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = dtfldPalletDateTime
                    cmdDatabaseCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    ' Strings are tested only for Nothing, so an empty string is stored as an
                    ' empty varchar, not as NULL.
                    If strfldPalletProductCode Is Nothing Then
                        cmdDatabaseCommand.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdDatabaseCommand.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = strfldPalletProductCode
                    End If
                    If strfldPalletBatchNo Is Nothing Then
                        cmdDatabaseCommand.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdDatabaseCommand.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = strfldPalletBatchNo
                    End If
                    ' For a nullable argument, Is Nothing and HasValue = False are the same test,
                    ' and either one stores NULL. When a value is present, the boxed nullable
                    ' reaches SqlClient as its underlying DateTime.
                    If dtfldPalletUsedBy Is Nothing OrElse dtfldPalletUsedBy.HasValue = False Then
                        cmdDatabaseCommand.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdDatabaseCommand.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = dtfldPalletUsedBy
                    End If
                    If strfldPalletBayCode Is Nothing Then
                        cmdDatabaseCommand.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdDatabaseCommand.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = strfldPalletBayCode
                    End If
                    ' A missing location ID writes NULL to fldPalletLocationID, so the stored
                    ' location is cleared, not kept.
                    If lngfldPalletLocationID Is Nothing OrElse lngfldPalletLocationID.HasValue = False Then
                        cmdDatabaseCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmdDatabaseCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
                    End If
                    If strfldPalletNote Is Nothing Then
                        cmdDatabaseCommand.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdDatabaseCommand.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = strfldPalletNote
                    End If
                    ' Completed is nullable here, unlike State above, so this column can be
                    ' written as NULL while fldPalletState cannot.
                    If blnfldPalletCompleted Is Nothing OrElse blnfldPalletCompleted.HasValue = False Then
                        cmdDatabaseCommand.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdDatabaseCommand.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = blnfldPalletCompleted
                    End If
                    If strfldPalletProductDescription Is Nothing Then
                        cmdDatabaseCommand.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdDatabaseCommand.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = strfldPalletProductDescription
                    End If
                    If intPalletTotalQty Is Nothing OrElse intPalletTotalQty.HasValue = False Then
                        cmdDatabaseCommand.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdDatabaseCommand.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = intPalletTotalQty
                    End If
                    If decPalletTotalWgt Is Nothing OrElse decPalletTotalWgt.HasValue = False Then
                        cmdDatabaseCommand.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdDatabaseCommand.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = decPalletTotalWgt
                    End If
                    ' The nullable Guid follows the same rule: no value means a NULL BrandID.
                    If guidBrandID Is Nothing OrElse guidBrandID.HasValue = False Then
                        cmdDatabaseCommand.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        cmdDatabaseCommand.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = guidBrandID
                    End If
                    If blnPalletIsStocktake Is Nothing OrElse blnPalletIsStocktake.HasValue = False Then
                        cmdDatabaseCommand.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdDatabaseCommand.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = blnPalletIsStocktake
                    End If

                    ' Execute the database query.
                    cmdDatabaseCommand.ExecuteNonQuery()

                End Using

                ' Close the database connection.
                scDatabase.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged so the caller still sees the abort and not an
            ' ApplicationException. This catch must stay above the general one, or the general
            ' handler would catch the abort first.
            Throw

        Catch ex As Exception

            ' All other errors are wrapped with the method and table name: connection, timeout,
            ' conversion and SQL errors alike. The original is kept as InnerException, but callers
            ' that catch by exception type see only ApplicationException.
            Throw New ApplicationException(String.Concat("clsDbPallet.Update: Error updating record in table ""Pallet"": ", ex.Message), ex)

        End Try

    End Sub

    ''' <summary>
    ''' Performs the same full-row update, but reads each value from the row by the class's
    ''' field-name constants. Values pass through with no Nothing-to-DBNull step, so whatever the
    ''' row returns for an empty column is what gets sent.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDbPallet.clsDrPallet)
        ' This SQL text is the same as the typed overload's. A column added to one full-row
        ' statement has to be added to all four full-row overloads and to their parameter lists.
        Try

            ' Define the UPDATE SQL statement.
            Dim strSQL As String = "UPDATE [Pallet]" & " SET" & " [fldPalletQuantity] = @fldPalletQuantity" & ", [fldPalletWeight] = @fldPalletWeight" & ", [fldPalletState] = @fldPalletState" & ", [fldPalletDateTime] = @fldPalletDateTime" & ", [fldOperatorCode] = @fldOperatorCode" & ", [fldPalletProductCode] = @fldPalletProductCode" & ", [fldPalletBatchNo] = @fldPalletBatchNo" & ", [fldPalletUsedBy] = @fldPalletUsedBy" & ", [fldPalletBayCode] = @fldPalletBayCode" & ", [fldPalletLocationID] = @fldPalletLocationID" & ", [fldPalletNote] = @fldPalletNote" & ", [fldPalletCompleted] = @fldPalletCompleted" & ", [fldPalletProductDescription] = @fldPalletProductDescription" & ", [PalletTotalQty] = @PalletTotalQty" & ", [PalletTotalWgt] = @PalletTotalWgt" & ", [BrandID] = @BrandID" & ", [PalletIsStocktake] = @PalletIsStocktake" & " WHERE [fldPalletID] = @fldPalletID"

            ' Create the database connection.
            Using scDatabase As New SqlConnection(Connection.PcsConnectionString)

                ' Open the database connection.
                scDatabase.Open()

                ' Create the database command.
                Using cmdDatabaseCommand As New SqlCommand(strSQL, scDatabase)

                    ' Define the command timeout.
                    cmdDatabaseCommand.CommandTimeout = 30

                    ' Add the command parameters.
                    cmdDatabaseCommand.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = drRow(clsDbPallet.FieldNamefldPalletID)
                    ' Values are not converted here, so a value that cannot become the declared
                    ' SqlDbType fails only at ExecuteNonQuery, and the handler below wraps that
                    ' failure.
                    cmdDatabaseCommand.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = drRow(clsDbPallet.FieldNamefldPalletQuantity)
                    cmdDatabaseCommand.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = drRow(clsDbPallet.FieldNamefldPalletWeight)
                    cmdDatabaseCommand.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = drRow(clsDbPallet.FieldNamefldPalletState)
                    cmdDatabaseCommand.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = drRow(clsDbPallet.FieldNamefldPalletDateTime)
                    cmdDatabaseCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(clsDbPallet.FieldNamefldOperatorCode)
                    cmdDatabaseCommand.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = drRow(clsDbPallet.FieldNamefldPalletProductCode)
                    cmdDatabaseCommand.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = drRow(clsDbPallet.FieldNamefldPalletBatchNo)
                    cmdDatabaseCommand.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = drRow(clsDbPallet.FieldNamefldPalletUsedBy)
                    cmdDatabaseCommand.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = drRow(clsDbPallet.FieldNamefldPalletBayCode)
                    cmdDatabaseCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(clsDbPallet.FieldNamefldPalletLocationID)
                    cmdDatabaseCommand.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = drRow(clsDbPallet.FieldNamefldPalletNote)
                    cmdDatabaseCommand.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = drRow(clsDbPallet.FieldNamefldPalletCompleted)
                    cmdDatabaseCommand.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = drRow(clsDbPallet.FieldNamefldPalletProductDescription)
                    cmdDatabaseCommand.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = drRow(clsDbPallet.FieldNamePalletTotalQty)
                    cmdDatabaseCommand.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = drRow(clsDbPallet.FieldNamePalletTotalWgt)
                    cmdDatabaseCommand.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = drRow(clsDbPallet.FieldNameBrandID)
                    cmdDatabaseCommand.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = drRow(clsDbPallet.FieldNamePalletIsStocktake)

                    ' Execute the database query.
                    cmdDatabaseCommand.ExecuteNonQuery()

                End Using

                ' Close the database connection.
                scDatabase.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' The abort passes through unchanged, as in the typed overload.
            Throw

        Catch ex As Exception

            ' The same message text is used by every overload, so it does not say which one
            ' failed; the inner exception holds the detail.
            Throw New ApplicationException(String.Concat("clsDbPallet.Update: Error updating record in table ""Pallet"": ", ex.Message), ex)

        End Try

    End Sub

    Friend Shared Sub Update(ByVal lngfldPalletID As Int64, ByVal ParamArray aspParams() As SqlParameter)

        ' Holds the complete UPDATE text once it is built, not just the field list.
        Dim strFieldValues As String
        ' Collects one "[column] = @name" fragment per parameter, in the order the parameters were
        ' passed.
        Dim astrFieldValuePairs As New List(Of String)

        ' Name checking happens inside the Try, so its own ApplicationException is caught by the
        ' general handler and wrapped a second time.
        Try

            ' At least one parameter is needed. With none, the join gives an empty SET list, the
            ' server rejects the statement, and the error arrives as the ApplicationException
            ' below.
            For Each par As SqlParameter In aspParams

                ' The leading @ is required because the same name serves as the SQL placeholder
                ' and, with the @ removed, as the column. The check runs before any connection is
                ' opened.
                If Not par.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)

                ' TrimStart removes every leading @, so "@@Note" would name column Note while the
                ' placeholder stays "@@Note". The column name goes into the SQL text as written,
                ' so it must match a real Pallet column; only the value travels as a parameter.
                astrFieldValuePairs.Add("[" & par.ParameterName.TrimStart("@".ToCharArray) & "] = " & par.ParameterName)

            Next

            ' Define the UPDATE SQL statement.
            strFieldValues = "UPDATE [Pallet] SET " & String.Join(", ", astrFieldValuePairs.ToArray) & " WHERE [fldPalletID] = @fldPalletID"

            ' Create the database connection.
            Using scDatabase As New SqlConnection(Connection.PcsConnectionString)

                ' Open the database connection.
                scDatabase.Open()

                ' Create the database command.
                Using cmdDatabaseCommand As New SqlCommand(strFieldValues, scDatabase)

                    ' Define the command timeout.
                    cmdDatabaseCommand.CommandTimeout = 30

                    ' Add the command parameters.
                    cmdDatabaseCommand.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                    ' The key parameter goes in before the caller's parameters, but SqlClient
                    ' binds by name, so their order does not matter. A SqlParameter can belong to
                    ' only one parameter collection at a time, so callers should create new
                    ' parameter objects for each call.
                    cmdDatabaseCommand.Parameters.AddRange(aspParams)

                    ' Execute the database query.
                    cmdDatabaseCommand.ExecuteNonQuery()

                End Using

                ' Close the database connection.
                scDatabase.Close()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' The abort is rethrown unchanged, as in the other overloads.
            Throw

        Catch ex As Exception

            ' Failures from building the statement, from the database, and from the name check
            ' above all end up as this one wrapped exception.
            Throw New ApplicationException(String.Concat("clsDbPallet.Update: Error updating record in table ""Pallet"": ", ex.Message), ex)

        End Try

    End Sub

    ''' <summary>
    ''' Performs the typed full-row update on a connection owned by the caller. The connection must
    ''' already be open, and it is left open afterwards so later commands can reuse it. NULL
    ''' handling matches the first overload.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldPalletID As Int64, ByVal decfldPalletQuantity As Decimal, ByVal decfldPalletWeight As Decimal, ByVal blnfldPalletState As Boolean, ByVal dtfldPalletDateTime As DateTime, ByVal shtfldOperatorCode As Int16, ByVal strfldPalletProductCode As String, ByVal strfldPalletBatchNo As String, ByVal dtfldPalletUsedBy As Date?, ByVal strfldPalletBayCode As String, ByVal lngfldPalletLocationID As Int64?, ByVal strfldPalletNote As String, ByVal blnfldPalletCompleted As Boolean?, ByVal strfldPalletProductDescription As String, _
            ByVal intPalletTotalQty As Integer?, ByVal decPalletTotalWgt As Decimal?, ByVal guidBrandID As Guid?, ByVal blnPalletIsStocktake As Boolean?)
        ' The connection is not in a Using here, so neither success nor failure closes or disposes
        ' it; cleanup is left to the caller.
        Try

            ' Define the UPDATE SQL statement.
            Dim strSQL As String = "UPDATE [Pallet]" & " SET" & " [fldPalletQuantity] = @fldPalletQuantity" & ", [fldPalletWeight] = @fldPalletWeight" & ", [fldPalletState] = @fldPalletState" & ", [fldPalletDateTime] = @fldPalletDateTime" & ", [fldOperatorCode] = @fldOperatorCode" & ", [fldPalletProductCode] = @fldPalletProductCode" & ", [fldPalletBatchNo] = @fldPalletBatchNo" & ", [fldPalletUsedBy] = @fldPalletUsedBy" & ", [fldPalletBayCode] = @fldPalletBayCode" & ", [fldPalletLocationID] = @fldPalletLocationID" & ", [fldPalletNote] = @fldPalletNote" & ", [fldPalletCompleted] = @fldPalletCompleted" & ", [fldPalletProductDescription] = @fldPalletProductDescription" & ", [PalletTotalQty] = @PalletTotalQty" & ", [PalletTotalWgt] = @PalletTotalWgt" & ", [BrandID] = @BrandID" & ", [PalletIsStocktake] = @PalletIsStocktake" & " WHERE [fldPalletID] = @fldPalletID"

            ' Create the database command.
            Using cmdDatabaseCommand As New SqlCommand(strSQL, scConnection)

                ' Define the command timeout.
                cmdDatabaseCommand.CommandTimeout = 30

                ' Add the command parameters.
                cmdDatabaseCommand.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                ' The money columns are set from the decimals without rounding here; any limit of
                ' the money type is applied when the command runs.
                cmdDatabaseCommand.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = decfldPalletQuantity
                cmdDatabaseCommand.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = decfldPalletWeight
                cmdDatabaseCommand.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = blnfldPalletState
                cmdDatabaseCommand.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = dtfldPalletDateTime
                cmdDatabaseCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                ' Only Nothing becomes NULL here, as in the self-connecting version; an empty
                ' string is stored as given.
                If strfldPalletProductCode Is Nothing Then
                    cmdDatabaseCommand.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabaseCommand.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = strfldPalletProductCode
                End If
                If strfldPalletBatchNo Is Nothing Then
                    cmdDatabaseCommand.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabaseCommand.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = strfldPalletBatchNo
                End If
                ' Nullable arguments without a value clear their columns to NULL.
                If dtfldPalletUsedBy Is Nothing OrElse dtfldPalletUsedBy.HasValue = False Then
                    cmdDatabaseCommand.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdDatabaseCommand.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = dtfldPalletUsedBy
                End If
                If strfldPalletBayCode Is Nothing Then
                    cmdDatabaseCommand.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabaseCommand.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = strfldPalletBayCode
                End If
                ' Location, completion, totals, brand and stocktake below follow the same
                ' nullable-to-NULL rule.
                If lngfldPalletLocationID Is Nothing OrElse lngfldPalletLocationID.HasValue = False Then
                    cmdDatabaseCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdDatabaseCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
                End If
                If strfldPalletNote Is Nothing Then
                    cmdDatabaseCommand.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabaseCommand.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = strfldPalletNote
                End If
                If blnfldPalletCompleted Is Nothing OrElse blnfldPalletCompleted.HasValue = False Then
                    cmdDatabaseCommand.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdDatabaseCommand.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = blnfldPalletCompleted
                End If
                If strfldPalletProductDescription Is Nothing Then
                    cmdDatabaseCommand.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabaseCommand.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = strfldPalletProductDescription
                End If
                If intPalletTotalQty Is Nothing OrElse intPalletTotalQty.HasValue = False Then
                    cmdDatabaseCommand.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdDatabaseCommand.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = intPalletTotalQty
                End If
                If decPalletTotalWgt Is Nothing OrElse decPalletTotalWgt.HasValue = False Then
                    cmdDatabaseCommand.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdDatabaseCommand.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = decPalletTotalWgt
                End If
                If guidBrandID Is Nothing OrElse guidBrandID.HasValue = False Then
                    cmdDatabaseCommand.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdDatabaseCommand.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = guidBrandID
                End If
                If blnPalletIsStocktake Is Nothing OrElse blnPalletIsStocktake.HasValue = False Then
                    cmdDatabaseCommand.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdDatabaseCommand.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = blnPalletIsStocktake
                End If

                ' Execute the database query.
                cmdDatabaseCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' The abort passes through so it is not disguised as a database error.
            Throw

        Catch ex As Exception

            ' The caller's connection stays open after a failure, so the caller must decide
            ' whether to keep using it.
            Throw New ApplicationException(String.Concat("clsDbPallet.Update: Error updating record in table ""Pallet"": ", ex.Message), ex)

        End Try

    End Sub

    ''' <summary>
    ''' Performs the row-based full update on the caller's open connection. Values pass from the row
    ''' unchanged, as in the self-connecting row overload.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbPallet.clsDrPallet)
        ' The statement text matches the other three full-row overloads and must be kept in step
        ' with them.
        Try

            ' Define the UPDATE SQL statement.
            Dim strSQL As String = "UPDATE [Pallet]" & " SET" & " [fldPalletQuantity] = @fldPalletQuantity" & ", [fldPalletWeight] = @fldPalletWeight" & ", [fldPalletState] = @fldPalletState" & ", [fldPalletDateTime] = @fldPalletDateTime" & ", [fldOperatorCode] = @fldOperatorCode" & ", [fldPalletProductCode] = @fldPalletProductCode" & ", [fldPalletBatchNo] = @fldPalletBatchNo" & ", [fldPalletUsedBy] = @fldPalletUsedBy" & ", [fldPalletBayCode] = @fldPalletBayCode" & ", [fldPalletLocationID] = @fldPalletLocationID" & ", [fldPalletNote] = @fldPalletNote" & ", [fldPalletCompleted] = @fldPalletCompleted" & ", [fldPalletProductDescription] = @fldPalletProductDescription" & ", [PalletTotalQty] = @PalletTotalQty" & ", [PalletTotalWgt] = @PalletTotalWgt" & ", [BrandID] = @BrandID" & ", [PalletIsStocktake] = @PalletIsStocktake" & " WHERE [fldPalletID] = @fldPalletID"

            ' Create the database command.
            Using cmdDatabaseCommand As New SqlCommand(strSQL, scConnection)

                ' Define the command timeout.
                cmdDatabaseCommand.CommandTimeout = 30

                ' Add the command parameters.
                cmdDatabaseCommand.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = drRow(clsDbPallet.FieldNamefldPalletID)
                ' Each value is sent exactly as the row returns it, so empty columns have to come
                ' back as DBNull.Value for NULL to be stored.
                cmdDatabaseCommand.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = drRow(clsDbPallet.FieldNamefldPalletQuantity)
                cmdDatabaseCommand.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = drRow(clsDbPallet.FieldNamefldPalletWeight)
                cmdDatabaseCommand.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = drRow(clsDbPallet.FieldNamefldPalletState)
                cmdDatabaseCommand.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = drRow(clsDbPallet.FieldNamefldPalletDateTime)
                cmdDatabaseCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(clsDbPallet.FieldNamefldOperatorCode)
                cmdDatabaseCommand.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = drRow(clsDbPallet.FieldNamefldPalletProductCode)
                cmdDatabaseCommand.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = drRow(clsDbPallet.FieldNamefldPalletBatchNo)
                cmdDatabaseCommand.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = drRow(clsDbPallet.FieldNamefldPalletUsedBy)
                cmdDatabaseCommand.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = drRow(clsDbPallet.FieldNamefldPalletBayCode)
                cmdDatabaseCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(clsDbPallet.FieldNamefldPalletLocationID)
                cmdDatabaseCommand.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = drRow(clsDbPallet.FieldNamefldPalletNote)
                cmdDatabaseCommand.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = drRow(clsDbPallet.FieldNamefldPalletCompleted)
                cmdDatabaseCommand.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = drRow(clsDbPallet.FieldNamefldPalletProductDescription)
                cmdDatabaseCommand.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = drRow(clsDbPallet.FieldNamePalletTotalQty)
                cmdDatabaseCommand.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = drRow(clsDbPallet.FieldNamePalletTotalWgt)
                cmdDatabaseCommand.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = drRow(clsDbPallet.FieldNameBrandID)
                cmdDatabaseCommand.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = drRow(clsDbPallet.FieldNamePalletIsStocktake)

                ' Execute the database query.
                cmdDatabaseCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' The abort is rethrown as is.
            Throw

        Catch ex As Exception

            ' Errors are wrapped with the shared message, and the caller's connection remains
            ' open.
            Throw New ApplicationException(String.Concat("clsDbPallet.Update: Error updating record in table ""Pallet"": ", ex.Message), ex)

        End Try

    End Sub

    ''' <summary>
    ''' Performs the partial update on the caller's open connection, building the SET list from the
    ''' parameter names the same way as the self-connecting version.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldPalletID As Int64, ByVal ParamArray aspParams() As SqlParameter)

        ' Holds the complete UPDATE text built from the collected fragments.
        Dim strSQL As String
        ' Holds one "[column] = @name" fragment per supplied parameter.
        Dim astrFieldValuePairs As New List(Of String)

        ' A bad parameter name throws inside this Try, so it is wrapped like any database error.
        Try

            ' With no parameters the SET list is empty and the server rejects the statement;
            ' callers must pass at least one.
            For Each par As SqlParameter In aspParams

                ' Every name must start with @, because the same string becomes both the
                ' placeholder and, without the @, the column.
                If Not par.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)

                ' For "@PalletTotalQty" this adds "[PalletTotalQty] = @PalletTotalQty". Only the
                ' value is parameterised; the column name is written into the SQL text.
                astrFieldValuePairs.Add("[" & par.ParameterName.TrimStart("@".ToCharArray) & "] = " & par.ParameterName)

            Next

            ' Define the UPDATE SQL statement.
            strSQL = "UPDATE [Pallet] SET " & String.Join(", ", astrFieldValuePairs.ToArray) & " WHERE [fldPalletID] = @fldPalletID"

            ' Create the database command.
            Using cmdDatabaseCommand As New SqlCommand(strSQL, scConnection)

                ' Define the command timeout.
                cmdDatabaseCommand.CommandTimeout = 30

                ' Add the command parameters.
                cmdDatabaseCommand.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                ' The caller's parameters are added after the key parameter and matched by name.
                ' Each SqlParameter object can sit in only one collection, so it should not be
                ' reused across calls.
                cmdDatabaseCommand.Parameters.AddRange(aspParams)

                ' Execute the database query.
                cmdDatabaseCommand.ExecuteNonQuery()

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException

            ' The abort is rethrown without wrapping.
            Throw

        Catch ex As Exception

            ' All other failures are wrapped here, and the caller-owned connection is left open
            ' for the caller to handle.
            Throw New ApplicationException(String.Concat("clsDbPallet.Update: Error updating record in table ""Pallet"": ", ex.Message), ex)

        End Try

    End Sub

End Class
