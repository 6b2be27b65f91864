' Reads payment records from the PosPaymentsTransaction table. Most methods return a SUM of
' TransactionAmount or TransactionAmount2, taken either for one sale or for one shift, and some
' narrow the sum to a single payment id. The shift queries join Sales and count only sales with
' fldSaleComplete = 1, while the per-sale queries ignore completion. Every method except one opens
' its own connection from modGlobals.Connection.PcsConnectionString; one GetShiftTotal2ByType
' overload instead runs on a connection and transaction the caller supplies. GetShiftPayments
' returns whole rows in the nested typed table clsDtPosPaymentsTransaction, whose column fields
' are set by InitClass and InitVars from its constructors and Clone.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbPosPaymentsTransaction

#Region " Methods "

    ''' <summary>
    ''' Sums TransactionAmount for one sale, counting only rows with the given payment id. For
    ''' example, rows of 10.00 and 5.50 with payment 2 plus 3.00 with payment 1 give 15.50 when
    ''' lngPaymentID is 2. The sale's completion flag is not checked, so an open sale is totalled as
    ''' well.
    ''' </summary>
    Friend Shared Function GetSaleTotalByType(ByVal lngSaleID As Long, ByVal lngPaymentID As Long) As Decimal
        Const strSQL As String = "SELECT SUM([PosPaymentsTransaction].[TransactionAmount])" & _
                                        " FROM [PosPaymentsTransaction]" & _
                                        " WHERE [PosPaymentsTransaction].[TransactionSaleID] = @fldSaleID" & _
                                        " AND [PosPaymentsTransaction].[TransactionPaymentID] = @TransactionPaymentID"
        ' A Decimal set to Nothing is 0D, so the method returns 0 when no value is read back.
        Dim decResult As Decimal = Nothing
        ' Each call opens and disposes its own pooled connection, so the sum sees only committed
        ' data and takes part in no caller transaction.
        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@fldSaleID", lngSaleID)
                scCommand.Parameters.AddWithValue("@TransactionPaymentID", lngPaymentID)
                Dim ovResult As Object = scCommand.ExecuteScalar
                ' SUM over zero matching rows yields SQL NULL, which arrives as DBNull. This test
                ' skips CDec in that case, so the result stays 0 instead of raising a cast error.
                If ovResult IsNot Nothing AndAlso Not TypeOf ovResult Is DBNull Then decResult = CDec(ovResult)
            End Using
            scConnection.Close()
        End Using
        Return decResult
    End Function

    ''' <summary>
    ''' Sums TransactionAmount over every completed sale in the shift for one payment id. Payments
    ''' on sales without fldSaleComplete = 1 are dropped by the join filter, so this can be lower
    ''' than the sum of GetSaleTotalByType over the same sales.
    ''' </summary>
    Friend Shared Function GetShiftTotalByType(ByVal lngShiftID As Long, ByVal lngPaymentID As Long) As Decimal
        Const strSQL As String = "SELECT SUM([PosPaymentsTransaction].[TransactionAmount])" & _
                                        " FROM [PosPaymentsTransaction]" & _
                                        " INNER JOIN [Sales]" & _
                                        " ON [PosPaymentsTransaction].[TransactionSaleID] = [Sales].[fldSaleID]" & _
                                        " WHERE [Sales].[fldSaleComplete] = 1" & _
                                        " AND [Sales].[fldSalesShiftID] = @fldSalesShiftID" & _
                                        " AND [PosPaymentsTransaction].[TransactionPaymentID] = @TransactionPaymentID"
        ' The result stays 0 when the shift has no completed sales or none of them used this
        ' payment id.
        Dim decResult As Decimal = Nothing
        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngShiftID)
                scCommand.Parameters.AddWithValue("@TransactionPaymentID", lngPaymentID)
                Dim ovResult As Object = scCommand.ExecuteScalar
                If ovResult IsNot Nothing AndAlso Not TypeOf ovResult Is DBNull Then decResult = CDec(ovResult)
            End Using
            scConnection.Close()
        End Using
        Return decResult
    End Function

    ''' <summary>
    ''' Sums TransactionAmount2 over all payment types for one sale, with no completion filter. The
    ''' query matches GetTotal2's.
    ''' </summary>
    Friend Shared Function GetSaleTotal2(ByVal lngSaleID As Long) As Decimal
        Const strSQL As String = "SELECT SUM([PosPaymentsTransaction].[TransactionAmount2])" & _
                                        " FROM [PosPaymentsTransaction]" & _
                                        " WHERE [PosPaymentsTransaction].[TransactionSaleID] = @fldSaleID"
        Dim decResult As Decimal = Nothing
        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@fldSaleID", lngSaleID)
                Dim ovResult As Object = scCommand.ExecuteScalar
                ' Same DBNull guard as above: a sale with no payment rows returns 0.
                If ovResult IsNot Nothing AndAlso Not TypeOf ovResult Is DBNull Then decResult = CDec(ovResult)
            End Using
            scConnection.Close()
        End Using
        Return decResult
    End Function

    ''' <summary>
    ''' Per-sale, per-payment-id sum of TransactionAmount2. It is the counterpart of
    ''' GetSaleTotalByType for the second amount column.
    ''' </summary>
    Friend Shared Function GetSaleTotal2ByType(ByVal lngSaleID As Long, ByVal lngPaymentID As Long) As Decimal
        Const strSQL As String = "SELECT SUM([PosPaymentsTransaction].[TransactionAmount2])" & _
                                        " FROM [PosPaymentsTransaction]" & _
                                        " WHERE [PosPaymentsTransaction].[TransactionSaleID] = @fldSaleID" & _
                                        " AND [PosPaymentsTransaction].[TransactionPaymentID] = @TransactionPaymentID"
        Dim decResult As Decimal = Nothing
        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@fldSaleID", lngSaleID)
                scCommand.Parameters.AddWithValue("@TransactionPaymentID", lngPaymentID)
                Dim ovResult As Object = scCommand.ExecuteScalar
                If ovResult IsNot Nothing AndAlso Not TypeOf ovResult Is DBNull Then decResult = CDec(ovResult)
            End Using
            scConnection.Close()
        End Using
        Return decResult
    End Function

    ''' <summary>
    ''' Shift total of TransactionAmount2 for one payment id, counting completed sales only. It
    ''' opens its own connection, so rows written in an uncommitted transaction elsewhere are not
    ''' counted.
    ''' </summary>
    Friend Shared Function GetShiftTotal2ByType(ByVal lngShiftID As Long, ByVal lngPaymentID As Long) As Decimal
        Const strSQL As String = "SELECT SUM([PosPaymentsTransaction].[TransactionAmount2])" & _
                                        " FROM [PosPaymentsTransaction]" & _
                                        " INNER JOIN [Sales]" & _
                                        " ON [PosPaymentsTransaction].[TransactionSaleID] = [Sales].[fldSaleID]" & _
                                        " WHERE [Sales].[fldSaleComplete] = 1" & _
                                        " AND [Sales].[fldSalesShiftID] = @fldSalesShiftID" & _
                                        " AND [PosPaymentsTransaction].[TransactionPaymentID] = @TransactionPaymentID"
        Dim decResult As Decimal = Nothing
        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngShiftID)
                scCommand.Parameters.AddWithValue("@TransactionPaymentID", lngPaymentID)
                Dim ovResult As Object = scCommand.ExecuteScalar
                If ovResult IsNot Nothing AndAlso Not TypeOf ovResult Is DBNull Then decResult = CDec(ovResult)
            End Using
            scConnection.Close()
        End Using
        Return decResult
    End Function

    ''' <summary>
    ''' Runs the same shift query on a connection and transaction the caller owns, so the sum
    ''' includes rows that the caller has written but not yet committed. The caller must pass an
    ''' open connection and must close it; this overload neither opens nor disposes it.
    ''' </summary>
    Friend Shared Function GetShiftTotal2ByType(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngShiftID As Long, ByVal lngPaymentID As Long) As Decimal
        Const strSQL As String = "SELECT SUM([PosPaymentsTransaction].[TransactionAmount2])" & _
                                        " FROM [PosPaymentsTransaction]" & _
                                        " INNER JOIN [Sales]" & _
                                        " ON [PosPaymentsTransaction].[TransactionSaleID] = [Sales].[fldSaleID]" & _
                                        " WHERE [Sales].[fldSaleComplete] = 1" & _
                                        " AND [Sales].[fldSalesShiftID] = @fldSalesShiftID" & _
                                        " AND [PosPaymentsTransaction].[TransactionPaymentID] = @TransactionPaymentID"
        Dim decResult As Decimal = Nothing
        ' The command must carry stTransaction. ADO.NET refuses to execute a command on a
        ' connection with a pending local transaction unless the command is enlisted in it.
        Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngShiftID)
            scCommand.Parameters.AddWithValue("@TransactionPaymentID", lngPaymentID)
            Dim ovResult As Object = scCommand.ExecuteScalar
            ' A shift with no matching completed-sale rows still gives 0 here, as in the other
            ' overload.
            If ovResult IsNot Nothing AndAlso Not TypeOf ovResult Is DBNull Then decResult = CDec(ovResult)
        End Using
        Return decResult
    End Function

    ''' <summary>
    ''' Sums TransactionAmount for a shift over all payment types, counting completed sales only. It
    ''' should equal the sum of GetShiftTotalByType over every payment id in use.
    ''' </summary>
    Friend Shared Function GetShiftTotal(ByVal lngShiftID As Long) As Decimal
        Const strSQL As String = "SELECT SUM([PosPaymentsTransaction].[TransactionAmount])" & _
                                        " FROM [PosPaymentsTransaction]" & _
                                        " INNER JOIN [Sales]" & _
                                        " ON [PosPaymentsTransaction].[TransactionSaleID] = [Sales].[fldSaleID]" & _
                                        " WHERE [Sales].[fldSaleComplete] = 1" & _
                                        " AND [Sales].[fldSalesShiftID] = @fldSalesShiftID"
        Dim decResult As Decimal = Nothing
        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngShiftID)
                Dim ovResult As Object = scCommand.ExecuteScalar
                If ovResult IsNot Nothing AndAlso Not TypeOf ovResult Is DBNull Then decResult = CDec(ovResult)
            End Using
            scConnection.Close()
        End Using
        Return decResult
    End Function

    ''' <summary>
    ''' Same as GetShiftTotal, but sums TransactionAmount2.
    ''' </summary>
    Friend Shared Function GetShiftTotal2(ByVal lngShiftID As Long) As Decimal
        Const strSQL As String = "SELECT SUM([PosPaymentsTransaction].[TransactionAmount2])" & _
                                        " FROM [PosPaymentsTransaction]" & _
                                        " INNER JOIN [Sales]" & _
                                        " ON [PosPaymentsTransaction].[TransactionSaleID] = [Sales].[fldSaleID]" & _
                                        " WHERE [Sales].[fldSaleComplete] = 1" & _
                                        " AND [Sales].[fldSalesShiftID] = @fldSalesShiftID"
        Dim decResult As Decimal = Nothing
        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngShiftID)
                Dim ovResult As Object = scCommand.ExecuteScalar
                ' An empty shift leaves decResult at 0 because SUM returns NULL there.
                If ovResult IsNot Nothing AndAlso Not TypeOf ovResult Is DBNull Then decResult = CDec(ovResult)
            End Using
            scConnection.Close()
        End Using
        Return decResult
    End Function

    ''' <summary>
    ''' Sums TransactionAmount for one sale across all payment types. The columns are unqualified
    ''' because only one table is queried, and sale completion is not checked.
    ''' </summary>
    Friend Shared Function GetTotal(ByVal lngTransactionSaleID As Long) As Decimal
        Const strSQL As String = "SELECT SUM([TransactionAmount])" & _
                                        " FROM [PosPaymentsTransaction]" & _
                                        " WHERE [TransactionSaleID] = @TransactionSaleID"
        Dim decResult As Decimal = Nothing
        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@TransactionSaleID", lngTransactionSaleID)

                Dim ovResult As Object = scCommand.ExecuteScalar
                ' Without this guard, a sale with no payment rows would pass DBNull to CDec and
                ' throw.
                If ovResult IsNot Nothing AndAlso Not TypeOf ovResult Is DBNull Then decResult = CDec(ovResult)

            End Using
            scConnection.Close()
        End Using

        Return decResult
    End Function

    ''' <summary>
    ''' The TransactionAmount2 counterpart of GetTotal; it returns the same value as GetSaleTotal2
    ''' for the same sale id.
    ''' </summary>
    Friend Shared Function GetTotal2(ByVal lngTransactionSaleID As Long) As Decimal
        Const strSQL As String = "SELECT SUM([TransactionAmount2])" & _
                                        " FROM [PosPaymentsTransaction]" & _
                                        " WHERE [TransactionSaleID] = @TransactionSaleID"
        Dim decResult As Decimal = Nothing
        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@TransactionSaleID", lngTransactionSaleID)
                Dim ovResult As Object = scCommand.ExecuteScalar
                If ovResult IsNot Nothing AndAlso Not TypeOf ovResult Is DBNull Then decResult = CDec(ovResult)
            End Using
            scConnection.Close()
        End Using

        Return decResult
    End Function

    ''' <summary>
    ''' Returns every payment row, including any marked as reversed or reversal, belonging to
    ''' completed sales of the shift. Fill matches result columns to table columns by name, so each
    ''' alias in the SELECT list, including the TransactonReceipt spelling, must equal a column name
    ''' of clsDtPosPaymentsTransaction. TransactionAmountRounded is not selected, so Fill assigns it
    ''' nothing.
    ''' </summary>
    Friend Shared Function GetShiftPayments(ByVal lngShiftID As Long) As clsDtPosPaymentsTransaction
        Const strSQL As String = "SELECT ppt.[TransactionGuid]," & _
                                " ppt.[TransactionSaleID]," & _
                                " ppt.[TransactionPaymentID]," & _
                                " ppt.[TransactionAmount]," & _
                                " ppt.[TransactionAmount2]," & _
                                " ppt.[TransactonReceipt]," & _
                                " ppt.[TransactionRef]," & _
                                " ppt.[TransactionAuthNo]," & _
                                " ppt.[TransactionTimestamp]," & _
                                " ppt.[TransactionReversed]," & _
                                " ppt.[TransactionReversal]," & _
                                " ppt.[TransactionReversalOf]" & _
                                " FROM [PosPaymentsTransaction] ppt" & _
                                " INNER JOIN [Sales] s" & _
                                " ON ppt.[TransactionSaleID] = s.[fldSaleID]" & _
                                " WHERE s.[fldSaleComplete] = 1" & _
                                " AND s.[fldSalesShiftID] = @fldSalesShiftID"
        ' The parameterless constructor builds the typed columns before Fill runs, so the fetched
        ' values land in typed columns rather than in columns that Fill adds.
        Dim dtPosPaymentsTransaction As New clsDtPosPaymentsTransaction
        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngShiftID)
                ' The connection is already open, so Fill uses it as is. An empty shift yields an
                ' empty table, not Nothing.
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dtPosPaymentsTransaction)
                End Using
            End Using
            scConnection.Close()
        End Using
        Return dtPosPaymentsTransaction
    End Function

#End Region

    Partial Friend Class clsDtPosPaymentsTransaction
        Inherits TypedTableBase(Of clsDrPosPaymentsTransaction)

        ''' <summary>
        ''' Column references for the typed table. They are read by the Column properties and must
        ''' point at this table's own DataColumn instances, which is why they are reassigned after
        ''' cloning and deserialization.
        ''' </summary>
        Private m_dcTransactionGuid As DataColumn
        Private m_dcTransactionSaleID As DataColumn
        Private m_dcTransactionPaymentID As DataColumn
        Private m_dcTransactionAmount As DataColumn
        Private m_dcTransactionAmount2 As DataColumn
        Private m_dcTransactonReceipt As DataColumn
        Private m_dcTransactionRef As DataColumn
        Private m_dcTransactionAuthNo As DataColumn
        Private m_dcTransactionTimestamp As DataColumn
        Private m_dcTransactionReversed As DataColumn
        Private m_dcTransactionReversal As DataColumn
        Private m_dcTransactionReversalOf As DataColumn
        ''' <summary>
        ''' The only column here that no query in this file reads from the database. It is still
        ''' part of the value array in AddPosPaymentsTransactionRow.
        ''' </summary>
        Private m_dcTransactionAmountRounded As DataColumn

        ''' <summary>
        ''' Typed row-change events using PosPaymentsTransactionRowChangeEventHandler; one exists
        ''' for each of changing, changed, deleting and deleted.
        ''' </summary>
        Public Event PosPaymentsTransactionRowChanging As PosPaymentsTransactionRowChangeEventHandler
        Public Event PosPaymentsTransactionRowChanged As PosPaymentsTransactionRowChangeEventHandler
        Public Event PosPaymentsTransactionRowDeleting As PosPaymentsTransactionRowChangeEventHandler
        Public Event PosPaymentsTransactionRowDeleted As PosPaymentsTransactionRowChangeEventHandler

        ''' <summary>
        ''' Sets the table name and then builds the columns inside BeginInit/EndInit, so column
        ''' setup runs in initialization mode and EndInit completes any deferred initialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "PosPaymentsTransaction"
            ' BeginInit must come before InitClass and EndInit after it; the order brackets the
            ' schema build.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing DataTable. table.DataSet is dereferenced,
        ''' so the source table must belong to a DataSet. CaseSensitive, Locale and Namespace are
        ''' copied only when they differ from the DataSet's, leaving the inherited defaults
        ''' otherwise.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared through their ToString names, so two CultureInfo objects with
            ' the same name count as equal.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Deserialization constructor. The base class restores columns and rows from the stream,
        ''' and InitVars then points the m_dc fields at the restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Exposes the column object, for example for DataView filters or for indexing a row by
        ''' column. It is Nothing until InitClass or InitVars has run.
        ''' </summary>
        Public ReadOnly Property TransactionGuidColumn() As DataColumn
            Get
                Return m_dcTransactionGuid
            End Get
        End Property

        Public ReadOnly Property TransactionSaleIDColumn() As DataColumn
            Get
                Return m_dcTransactionSaleID
            End Get
        End Property

        Public ReadOnly Property TransactionPaymentIDColumn() As DataColumn
            Get
                Return m_dcTransactionPaymentID
            End Get
        End Property

        Public ReadOnly Property TransactionAmountColumn() As DataColumn
            Get
                Return m_dcTransactionAmount
            End Get
        End Property

        Public ReadOnly Property TransactionAmount2Column() As DataColumn
            Get
                Return m_dcTransactionAmount2
            End Get
        End Property

        ''' <summary>
        ''' The name keeps the TransactonReceipt spelling used by the SQL column, which Fill relies
        ''' on.
        ''' </summary>
        Public ReadOnly Property TransactonReceiptColumn() As DataColumn
            Get
                Return m_dcTransactonReceipt
            End Get
        End Property

        Public ReadOnly Property TransactionRefColumn() As DataColumn
            Get
                Return m_dcTransactionRef
            End Get
        End Property

        Public ReadOnly Property TransactionAuthNoColumn() As DataColumn
            Get
                Return m_dcTransactionAuthNo
            End Get
        End Property

        Public ReadOnly Property TransactionTimestampColumn() As DataColumn
            Get
                Return m_dcTransactionTimestamp
            End Get
        End Property

        Public ReadOnly Property TransactionReversedColumn() As DataColumn
            Get
                Return m_dcTransactionReversed
            End Get
        End Property

        Public ReadOnly Property TransactionReversalColumn() As DataColumn
            Get
                Return m_dcTransactionReversal
            End Get
        End Property

        Public ReadOnly Property TransactionReversalOfColumn() As DataColumn
            Get
                Return m_dcTransactionReversalOf
            End Get
        End Property

        ''' <summary>
        ''' Column for the rounded amount; its value comes from row creation, not from the shift
        ''' query.
        ''' </summary>
        Public ReadOnly Property TransactionAmountRoundedColumn() As DataColumn
            Get
                Return m_dcTransactionAmountRounded
            End Get
        End Property

        ''' <summary>
        ''' Row count of the table, read straight from Rows.Count.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Typed indexer. CType throws InvalidCastException if a row is not a
        ''' clsDrPosPaymentsTransaction, and an out-of-range index throws from Rows.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPosPaymentsTransaction
            Get
                Return CType(Me.Rows(index), clsDrPosPaymentsTransaction)
            End Get
        End Property

        ''' <summary>
        ''' Adds a row that was created with this table's NewRow. A row created by another table, or
        ''' one already added, is rejected by Rows.Add.
        ''' </summary>
        Public Overloads Sub AddPosPaymentsTransactionRow(ByVal row As clsDrPosPaymentsTransaction)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates and adds a row in one call, taking all thirteen column values as arguments.
        ''' </summary>
        Public Overloads Function AddPosPaymentsTransactionRow(ByVal TransactionGuid As Guid, ByVal TransactionSaleID As Long, ByVal TransactionPaymentID As Long, ByVal TransactionAmount As Decimal, ByVal TransactionAmount2 As Decimal, ByVal TransactonReceipt As String, ByVal TransactionRef As String, ByVal TransactionAuthNo As String, ByVal TransactionTimestamp As DateTime, ByVal TransactionReversed As Boolean, ByVal TransactionReversal As Boolean, ByVal TransactionReversalOf As Guid, ByVal TransactionAmountRounded As Decimal) As clsDrPosPaymentsTransaction
            Dim drPosPaymentsTransaction As clsDrPosPaymentsTransaction = CType(Me.NewRow, clsDrPosPaymentsTransaction)
            ' ItemArray assigns by position, so this array's order must match the order in which
            ' InitClass adds the columns. A reordered column would receive the wrong value, or the
            ' assignment would fail a type conversion.
            Dim columnValuesArray() As Object = New Object() {TransactionGuid, TransactionSaleID, TransactionPaymentID, TransactionAmount, TransactionAmount2, TransactonReceipt, TransactionRef, TransactionAuthNo, TransactionTimestamp, TransactionReversed, TransactionReversal, TransactionReversalOf, TransactionAmountRounded}
            drPosPaymentsTransaction.ItemArray = columnValuesArray
            ' The row is attached only after its values are set, so the add is a single change to
            ' the table.
            Me.Rows.Add(drPosPaymentsTransaction)
            Return drPosPaymentsTransaction
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new instance made by CreateInstance. InitVars
        ''' then rebinds the m_dc fields to the clone's own columns; without it, the clone's Column
        ''' properties would not point at its own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim dtClone As clsDtPosPaymentsTransaction = CType(MyBase.Clone, clsDtPosPaymentsTransaction)
            dtClone.InitVars()
            Return dtClone
        End Function

        ''' <summary>
        ''' DataTable.Clone calls this method to create the copy. Returning the typed class here is
        ''' what lets the CType in Clone succeed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosPaymentsTransaction()
        End Function

    End Class

End Class
