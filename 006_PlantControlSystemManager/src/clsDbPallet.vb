' Writes new rows to the Pallet table of the database named by
' modGlobals.Connection.PcsConnectionString. Values come either as separate arguments or from a
' clsDrPallet row, and fldPalletID is either assigned by the database or supplied by the caller.
' Every method opens its own connection, binds one typed parameter per column, runs a single
' INSERT batch and closes the connection. The auto-key methods then read @@IDENTITY on that same
' open connection to learn the new key. Any error other than a thread abort reaches the caller as
' an ApplicationException with the original exception inside it.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbPallet

#Region "Constants"
    ''' <summary>
    ''' Each column has a name constant and a type constant. InsertAutoKeys and InsertManualKeys use
    ''' the name constants to read values from a clsDrPallet row, so renaming a column means
    ''' changing the constant and the SQL text together. The insert methods here never read the
    ''' SqlDbType constants: they repeat each type as a literal, so changing a type constant alone
    ''' does not change what is sent.
    ''' </summary>
    Public Const FieldNamefldPalletID As String = "fldPalletID"
    ''' <summary>
    ''' BigInt matches the Long that the auto-key Insert returns and the Long that the explicit-key
    ''' Insert takes, so any identity value the column can hold fits either way.
    ''' </summary>
    Public Const FieldTypefldPalletID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldPalletQuantity As String = "fldPalletQuantity"
    ''' <summary>
    ''' The SQL Money type stores four decimal places, so a quantity with more decimal digits is not
    ''' kept exactly.
    ''' </summary>
    Public Const FieldTypefldPalletQuantity As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldPalletWeight As String = "fldPalletWeight"
    ''' <summary>
    ''' The weight uses the same Money type as the quantity, with the same four-decimal storage.
    ''' </summary>
    Public Const FieldTypefldPalletWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldPalletState As String = "fldPalletState"
    ''' <summary>
    ''' Bit columns are bound from Boolean values: True is stored as 1 and False as 0.
    ''' </summary>
    Public Const FieldTypefldPalletState As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldPalletDateTime As String = "fldPalletDateTime"
    ''' <summary>
    ''' Bound from a .NET Date. The SQL DateTime type covers a narrower range than Date, so a value
    ''' outside that range fails when the command runs.
    ''' </summary>
    Public Const FieldTypefldPalletDateTime As SqlDbType = SqlDbType.DateTime

    Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
    Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt

    Public Const FieldNamefldPalletProductCode As String = "fldPalletProductCode"
    ''' <summary>
    ''' VarChar parameters are added without a size, so SqlClient sizes each one from the string
    ''' actually passed.
    ''' </summary>
    Public Const FieldTypefldPalletProductCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldPalletBatchNo As String = "fldPalletBatchNo"
    Public Const FieldTypefldPalletBatchNo As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldPalletUsedBy As String = "fldPalletUsedBy"
    ''' <summary>
    ''' Unlike fldPalletDateTime, this DateTime column is optional in every insert path: it comes in
    ''' as Date? and can be sent as NULL.
    ''' </summary>
    Public Const FieldTypefldPalletUsedBy As SqlDbType = SqlDbType.DateTime

    Public Const FieldNamefldPalletBayCode As String = "fldPalletBayCode"
    Public Const FieldTypefldPalletBayCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldPalletLocationID As String = "fldPalletLocationID"
    ''' <summary>
    ''' The location key is BigInt like fldPalletID, and it is optional: a Long? without a value is
    ''' sent as NULL.
    ''' </summary>
    Public Const FieldTypefldPalletLocationID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldPalletNote As String = "fldPalletNote"
    Public Const FieldTypefldPalletNote As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldPalletCompleted As String = "fldPalletCompleted"
    Public Const FieldTypefldPalletCompleted As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldPalletProductDescription As String = "fldPalletProductDescription"
    Public Const FieldTypefldPalletProductDescription As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' PalletTotalQty is Int and PalletTotalWgt is Decimal, while the per-pallet quantity and
    ''' weight are Money, so totals and per-pallet figures reach the server with different SQL
    ''' types.
    ''' </summary>
    Public Const FieldNamePalletTotalQty As String = "PalletTotalQty"
    Public Const FieldTypePalletTotalQty As SqlDbType = SqlDbType.Int

    Public Const FieldNamePalletTotalWgt As String = "PalletTotalWgt"
    Public Const FieldTypePalletTotalWgt As SqlDbType = SqlDbType.Decimal

    Public Const FieldNameBrandID As String = "BrandID"
    ''' <summary>
    ''' BrandID is bound from a Guid? and is sent as NULL when no Guid is given.
    ''' </summary>
    Public Const FieldTypeBrandID As SqlDbType = SqlDbType.UniqueIdentifier

    Public Const FieldNamePalletIsStocktake As String = "PalletIsStocktake"
    Public Const FieldTypePalletIsStocktake As SqlDbType = SqlDbType.Bit
#End Region

#Region "Insert Methods"
    ''' <summary>
    '''   Inserts record to database table
    ''' </summary>
    ''' <param name="decfldPalletQuantity">Mandatory</param>
    ''' <param name="decfldPalletWeight">Mandatory</param>
    ''' <param name="blnfldPalletState">Mandatory</param>
    ''' <param name="dtfldPalletDateTime">Mandatory</param>
    ''' <param name="shtfldOperatorCode">Mandatory</param>
    ''' <param name="strfldPalletProductCode"></param>
    ''' <param name="strfldPalletBatchNo"></param>
    ''' <param name="dtfldPalletUsedBy"></param>
    ''' <param name="strfldPalletBayCode"></param>
    ''' <param name="lngfldPalletLocationID"></param>
    ''' <param name="strfldPalletNote"></param>
    ''' <param name="blnfldPalletCompleted"></param>
    ''' <param name="strfldPalletProductDescription"></param>
    ''' <param name="intPalletTotalQty"></param>
    ''' <param name="decPalletTotalWgt"></param>
    ''' <param name="guidBrandID"></param>
    ''' <param name="blnPalletIsStocktake"></param>
    Friend Shared Function Insert(decfldPalletQuantity As Decimal, decfldPalletWeight As Decimal, blnfldPalletState As Boolean, _
                                  dtfldPalletDateTime As Date, shtfldOperatorCode As Short, strfldPalletProductCode As String, _
                                  strfldPalletBatchNo As String, dtfldPalletUsedBy As Date?, strfldPalletBayCode As String, _
                                  lngfldPalletLocationID As Long?, strfldPalletNote As String, blnfldPalletCompleted As Boolean?, _
                                  strfldPalletProductDescription As String, intPalletTotalQty As Integer?, decPalletTotalWgt As Decimal?, _
                                  guidBrandID As Guid?, blnPalletIsStocktake As Boolean?) As Long

        ' Auto-key insert from 17 separate values. Five of them are plain value types and are
        ' always sent, and the other twelve may be empty. The function returns the identity the
        ' database assigned; for example, if the table's next identity is 1041, the call returns
        ' 1041.
        Try
            ' The column list leaves out fldPalletID, so the identity column fills it. The column
            ' list and the VALUES list must stay in the same order.
            Const cstrInsert As String = "INSERT INTO [Pallet] ([fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake]) VALUES (@fldPalletQuantity, @fldPalletWeight, @fldPalletState, @fldPalletDateTime, @fldOperatorCode, @fldPalletProductCode, @fldPalletBatchNo, @fldPalletUsedBy, @fldPalletBayCode, @fldPalletLocationID, @fldPalletNote, @fldPalletCompleted, @fldPalletProductDescription, @PalletTotalQty, @PalletTotalWgt, @BrandID, @PalletIsStocktake)"

            ' A new connection is opened for each call. The INSERT and the identity query below
            ' must share it, because @@IDENTITY is tracked per session.
            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(cstrInsert, cnn)
                    ' Thirty seconds per command. A timeout raises a SqlException, which the
                    ' general handler below wraps.
                    cmd.CommandTimeout = 30
                    ' The first five values are never empty, so they are bound directly with no
                    ' NULL handling.
                    cmd.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = decfldPalletQuantity
                    cmd.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = decfldPalletWeight
                    cmd.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = blnfldPalletState
                    cmd.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = dtfldPalletDateTime
                    cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    ' A parameter whose Value is Nothing is treated by SqlClient as not supplied,
                    ' and the INSERT would then fail, so each empty optional argument becomes
                    ' DBNull.Value instead. An empty string is not Nothing, so it is stored as an
                    ' empty string rather than NULL.
                    If strfldPalletProductCode Is Nothing Then
                        cmd.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = strfldPalletProductCode
                    End If
                    If strfldPalletBatchNo Is Nothing Then
                        cmd.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = strfldPalletBatchNo
                    End If
                    ' For a Nullable argument, Is Nothing is true when it has no value. A Date?
                    ' holding a date sends that date, and New Date?() sends NULL.
                    If dtfldPalletUsedBy Is Nothing Then
                        cmd.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = dtfldPalletUsedBy
                    End If
                    If strfldPalletBayCode Is Nothing Then
                        cmd.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = strfldPalletBayCode
                    End If
                    ' The same pattern holds for every optional argument: a value is sent as the
                    ' column's SQL type and an empty Nullable is sent as NULL.
                    If lngfldPalletLocationID Is Nothing Then
                        cmd.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
                    End If
                    If strfldPalletNote Is Nothing Then
                        cmd.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = strfldPalletNote
                    End If
                    If blnfldPalletCompleted Is Nothing Then
                        cmd.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = blnfldPalletCompleted
                    End If
                    If strfldPalletProductDescription Is Nothing Then
                        cmd.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = strfldPalletProductDescription
                    End If
                    ' Example: intPalletTotalQty = 12 sends 12, and an Integer? with no value
                    ' sends NULL.
                    If intPalletTotalQty Is Nothing Then
                        cmd.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = intPalletTotalQty
                    End If
                    If decPalletTotalWgt Is Nothing Then
                        cmd.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        ' No precision or scale is set on this Decimal parameter, so SqlClient
                        ' takes both from the value passed.
                        cmd.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = decPalletTotalWgt
                    End If
                    If guidBrandID Is Nothing Then
                        cmd.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = guidBrandID
                    End If
                    If blnPalletIsStocktake Is Nothing Then
                        cmd.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = blnPalletIsStocktake
                    End If

                    ' The affected-row count is not used. A constraint or type error raises a
                    ' SqlException, which the general handler turns into an ApplicationException.
                    cmd.ExecuteNonQuery()
                End Using
                ' @@IDENTITY reports the last identity value created in this session. It must
                ' therefore run on the same open connection, after the INSERT and before the
                ' connection closes.
                Using objCmdID As New SqlCommand("SELECT @@Identity", cnn)
                    objCmdID.CommandTimeout = 30
                    ' SQL Server returns @@IDENTITY as a numeric value, so ExecuteScalar yields a
                    ' Decimal that CType converts to Long. Assigning to the function name sets the
                    ' return value without leaving the method.
                    Insert = CType(objCmdID.ExecuteScalar, Long)
                End Using
                ' End Using also disposes the connection, so it is released even when an exception
                ' skips this line.
                cnn.Close()
            End Using

        Catch ex As ThreadAbortException
            ' A thread abort is rethrown unchanged, so the general handler below does not wrap it
            ' as an ApplicationException.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException, and the message gains the method
            ' and table name. A caller that wants the SqlException must look inside the wrapper.
            Throw New ApplicationException("clsDbPallet.Insert: Error inserting record to table ""Pallet"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    '''   Inserts record to database table
    ''' </summary>
    ''' <param name="lngfldPalletID">Mandatory</param>
    ''' <param name="decfldPalletQuantity">Mandatory</param>
    ''' <param name="decfldPalletWeight">Mandatory</param>
    ''' <param name="blnfldPalletState">Mandatory</param>
    ''' <param name="dtfldPalletDateTime">Mandatory</param>
    ''' <param name="shtfldOperatorCode">Mandatory</param>
    ''' <param name="strfldPalletProductCode"></param>
    ''' <param name="strfldPalletBatchNo"></param>
    ''' <param name="dtfldPalletUsedBy"></param>
    ''' <param name="strfldPalletBayCode"></param>
    ''' <param name="lngfldPalletLocationID"></param>
    ''' <param name="strfldPalletNote"></param>
    ''' <param name="blnfldPalletCompleted"></param>
    ''' <param name="strfldPalletProductDescription"></param>
    ''' <param name="intPalletTotalQty"></param>
    ''' <param name="decPalletTotalWgt"></param>
    ''' <param name="guidBrandID"></param>
    ''' <param name="blnPalletIsStocktake"></param>
    Friend Shared Sub Insert(lngfldPalletID As Long, decfldPalletQuantity As Decimal, decfldPalletWeight As Decimal, _
                             blnfldPalletState As Boolean, dtfldPalletDateTime As Date, shtfldOperatorCode As Short, _
                             strfldPalletProductCode As String, strfldPalletBatchNo As String, dtfldPalletUsedBy As Date?, _
                             strfldPalletBayCode As String, lngfldPalletLocationID As Long?, strfldPalletNote As String, _
                             blnfldPalletCompleted As Boolean?, strfldPalletProductDescription As String, intPalletTotalQty As Integer?, _
                             decPalletTotalWgt As Decimal?, guidBrandID As System.Guid?, blnPalletIsStocktake As Boolean?)

        ' Explicit-key overload: fldPalletID comes first, followed by the same 17 values. A call
        ' with 18 arguments selects this Sub and a call with 17 selects the Function above.
        ' Nothing is returned, because the caller already holds the key.
        Try
            ' An identity column normally refuses explicit values. This batch turns
            ' IDENTITY_INSERT on, inserts, and turns it off again in one command, so all three
            ' statements run in the same session. SQL Server allows IDENTITY_INSERT to be on for
            ' only one table per session at a time.
            Const cstrInsert As String = "SET IDENTITY_INSERT [Pallet] ON; INSERT INTO [Pallet] ([fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake]) VALUES (@fldPalletID, @fldPalletQuantity, @fldPalletWeight, @fldPalletState, @fldPalletDateTime, @fldOperatorCode, @fldPalletProductCode, @fldPalletBatchNo, @fldPalletUsedBy, @fldPalletBayCode, @fldPalletLocationID, @fldPalletNote, @fldPalletCompleted, @fldPalletProductDescription, @PalletTotalQty, @PalletTotalWgt, @BrandID, @PalletIsStocktake); SET IDENTITY_INSERT [Pallet] OFF"

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(cstrInsert, cnn)
                    cmd.CommandTimeout = 30
                    ' The key is sent exactly as given. For example, lngfldPalletID = 500 creates
                    ' the row with fldPalletID 500.
                    cmd.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                    cmd.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = decfldPalletQuantity
                    cmd.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = decfldPalletWeight
                    cmd.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = blnfldPalletState
                    cmd.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = dtfldPalletDateTime
                    cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    ' Optional values map to NULL exactly as in the auto-key overload, so the two
                    ' overloads store identical rows apart from how the key is chosen.
                    If strfldPalletProductCode Is Nothing Then
                        cmd.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = strfldPalletProductCode
                    End If
                    If strfldPalletBatchNo Is Nothing Then
                        cmd.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = strfldPalletBatchNo
                    End If
                    If dtfldPalletUsedBy Is Nothing Then
                        cmd.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = dtfldPalletUsedBy
                    End If
                    If strfldPalletBayCode Is Nothing Then
                        cmd.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = strfldPalletBayCode
                    End If
                    If lngfldPalletLocationID Is Nothing Then
                        cmd.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
                    End If
                    If strfldPalletNote Is Nothing Then
                        cmd.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = strfldPalletNote
                    End If
                    If blnfldPalletCompleted Is Nothing Then
                        cmd.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = blnfldPalletCompleted
                    End If
                    If strfldPalletProductDescription Is Nothing Then
                        cmd.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = strfldPalletProductDescription
                    End If
                    If intPalletTotalQty Is Nothing Then
                        cmd.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = intPalletTotalQty
                    End If
                    If decPalletTotalWgt Is Nothing Then
                        cmd.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = decPalletTotalWgt
                    End If
                    If guidBrandID Is Nothing Then
                        cmd.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = guidBrandID
                    End If
                    If blnPalletIsStocktake Is Nothing Then
                        cmd.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = blnPalletIsStocktake
                    End If
                    ' No @@IDENTITY query follows, because this path does not generate an
                    ' identity.
                    cmd.ExecuteNonQuery()
                End Using
                cnn.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.Insert: Error inserting record to table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    '''   Inser record to database table. The value of primary keys are automatically generated by the database 
    '''   engine and will be fed back to the DataRow
    ''' </summary>
    ''' <param name="drRow">DataRow to be inserted</param>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbPallet.clsDrPallet)

        ' Reads the 17 non-key columns from the row by their name constants and inserts them. It
        ' then writes the new identity back into the row's fldPalletID column, so after the call
        ' the caller's row object carries the database key.
        Try
            ' This SQL text matches the auto-key Insert function, so the two auto-key paths
            ' produce the same row for the same values.
            Const cstrInsert As String = "INSERT INTO [Pallet] ([fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake]) VALUES (@fldPalletQuantity, @fldPalletWeight, @fldPalletState, @fldPalletDateTime, @fldOperatorCode, @fldPalletProductCode, @fldPalletBatchNo, @fldPalletUsedBy, @fldPalletBayCode, @fldPalletLocationID, @fldPalletNote, @fldPalletCompleted, @fldPalletProductDescription, @PalletTotalQty, @PalletTotalWgt, @BrandID, @PalletIsStocktake)"

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(cstrInsert, cnn)
                    cmd.CommandTimeout = 30
                    ' Row values are passed as they are, with no Nothing checks. A row column
                    ' holding DBNull.Value is sent as NULL, which matches what the argument
                    ' overloads produce by hand. Each value is still sent as the parameter's SQL
                    ' type, so quantity and weight keep four decimal places here too.
                    cmd.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = drRow(FieldNamefldPalletQuantity)
                    cmd.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = drRow(FieldNamefldPalletWeight)
                    cmd.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = drRow(FieldNamefldPalletState)
                    cmd.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletDateTime)
                    cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    cmd.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductCode)
                    cmd.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBatchNo)
                    cmd.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletUsedBy)
                    cmd.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBayCode)
                    cmd.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
                    cmd.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletNote)
                    cmd.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = drRow(FieldNamefldPalletCompleted)
                    cmd.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductDescription)
                    cmd.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = drRow(FieldNamePalletTotalQty)
                    cmd.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = drRow(FieldNamePalletTotalWgt)
                    cmd.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameBrandID)
                    ' All 17 parameters must be added before the command runs. Leaving one out
                    ' makes the INSERT fail for an undeclared variable.
                    cmd.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = drRow(FieldNamePalletIsStocktake)

                    cmd.ExecuteNonQuery()
                End Using
                ' This runs on the same connection for the same session reason as in the Insert
                ' function.
                Using objCmdID As New SqlCommand("SELECT @@Identity", cnn)
                    objCmdID.CommandTimeout = 30
                    ' The raw scalar goes through the row's indexer with no CType here, so any
                    ' conversion to the column's type is left to the row.
                    drRow(FieldNamefldPalletID) = objCmdID.ExecuteScalar
                End Using
                cnn.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPallet.InsertAutoKeys: Error inserting record to table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    '''   Inser record to database table. The values of primary keys are manually generated by the programs using 
    '''   this PCS data access library and will be fed to the SQL insert command. DO NOT USE this method if 
    '''   primary key(s) is(are) set in NameMaster.xml as auto generated by database engine.
    ''' </summary>
    ''' <param name="drRow">DataRow to be inserted with</param>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbPallet.clsDrPallet)

        ' The row's fldPalletID must already hold the key before this call. The SQL text is the
        ' same as the explicit-key Insert overload, and the row is not changed.
        Try
            ' fldPalletID is sent explicitly, with IDENTITY_INSERT switched on for the table
            ' around the insert. A key that already exists fails as a duplicate and is wrapped
            ' like any other error.
            Const cstrInsert As String = "SET IDENTITY_INSERT [Pallet] ON; INSERT INTO [Pallet] ([fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake]) VALUES (@fldPalletID, @fldPalletQuantity, @fldPalletWeight, @fldPalletState, @fldPalletDateTime, @fldOperatorCode, @fldPalletProductCode, @fldPalletBatchNo, @fldPalletUsedBy, @fldPalletBayCode, @fldPalletLocationID, @fldPalletNote, @fldPalletCompleted, @fldPalletProductDescription, @PalletTotalQty, @PalletTotalWgt, @BrandID, @PalletIsStocktake); SET IDENTITY_INSERT [Pallet] OFF"

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(cstrInsert, cnn)
                    cmd.CommandTimeout = 30
                    ' The key is read from the row. If the row holds DBNull.Value there, the
                    ' insert fails, because an identity column cannot store NULL.
                    cmd.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletID)
                    cmd.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = drRow(FieldNamefldPalletQuantity)
                    cmd.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = drRow(FieldNamefldPalletWeight)
                    cmd.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = drRow(FieldNamefldPalletState)
                    cmd.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletDateTime)
                    cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    cmd.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductCode)
                    cmd.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBatchNo)
                    cmd.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletUsedBy)
                    cmd.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBayCode)
                    cmd.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
                    cmd.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletNote)
                    cmd.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = drRow(FieldNamefldPalletCompleted)
                    cmd.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductDescription)
                    cmd.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = drRow(FieldNamePalletTotalQty)
                    cmd.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = drRow(FieldNamePalletTotalWgt)
                    cmd.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameBrandID)
                    cmd.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = drRow(FieldNamePalletIsStocktake)
                    ' No identity is read back, so the row passed in leaves this method unchanged.
                    cmd.ExecuteNonQuery()
                End Using
                cnn.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw

        Catch ex As Exception
            ' The wrapping matches the other methods. The message starts with clsDbPallet.Insert,
            ' so a logged error with that prefix may also come from this method.
            Throw New ApplicationException("clsDbPallet.Insert: Error inserting record to table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

End Class
