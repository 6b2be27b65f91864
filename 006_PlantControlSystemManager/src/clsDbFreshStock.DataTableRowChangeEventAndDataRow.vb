' Defines a strongly typed fresh-stock table, its typed row and the event arguments its row events
' carry. The table builds eight columns, none of which accept nulls, in InitClass and keeps each
' column in a field; InitVars fetches those fields again by column name. NewRow reaches
' NewRowFromBuilder, so every row is a clsDrFreshStock that holds its owning table and reads and
' writes its values through the table's column accessors. The base DataTable change and delete
' notifications are passed on as typed events that wrap the row and its DataRowAction.
Imports PlantControlSystemManager.clsDbFreshStock
Partial Friend NotInheritable Class clsDbFreshStock

#Region "clsDtFreshStock"

    Partial Friend Class clsDtFreshStock
        Inherits TypedTableBase(Of clsDrFreshStock)

        ''' <summary>
        ''' Raised from OnRowDeleted after the base DataTable has run its own RowDeleted handling.
        ''' </summary>
        Public Event FreshStockRowDeleted As FreshStockRowChangeEventHandler

        Public Overloads Sub AddFreshStockRow(ByVal row As clsDrFreshStock)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are assigned by position through ItemArray, so the argument order must match the
        ''' column order built in InitClass: the ID goes in slot 0 and the product code in slot 7.
        ''' </summary>
        Public Overloads Function AddFreshStockRow( _
                    ByVal fldFreshStockID As Long, _
                    ByVal fldFreshStockQuantity As Decimal, _
                    ByVal fldFreshStockDateTime As Date, _
                    ByVal fldOperatorCode As Short, _
                    ByVal fldFreshStockState As Boolean, _
                    ByVal fldFreshStockBarcode As String, _
                    ByVal fldFreshStockTypeID As Long, _
                    ByVal fldProductCode As String) As clsDrFreshStock
            ' The cast holds because NewRow builds rows through NewRowFromBuilder, which always
            ' returns a clsDrFreshStock.
            Dim oclsDrFreshStock As clsDrFreshStock = CType(NewRow, clsDrFreshStock)
            Dim columnValuesArray() As Object = New Object() {fldFreshStockID, fldFreshStockQuantity, fldFreshStockDateTime, fldOperatorCode, fldFreshStockState, fldFreshStockBarcode, fldFreshStockTypeID, fldProductCode}
            oclsDrFreshStock.ItemArray = columnValuesArray
            ' Adding the row checks the non-null column constraints and raises the changing and
            ' changed events before the row is returned.
            Rows.Add(oclsDrFreshStock)
            Return oclsDrFreshStock
        End Function
        ''' <summary>
        ''' The base clone copies the schema into a new table from CreateInstance, but the column
        ''' fields start out unset there, so InitVars binds them to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim oclsDtFreshStock As clsDtFreshStock = CType(MyBase.Clone, clsDtFreshStock)
            oclsDtFreshStock.InitVars()
            Return oclsDtFreshStock
        End Function

        ''' <summary>
        ''' The base class calls this when it needs a new empty table of the same kind, so clones
        ''' stay typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return (New clsDtFreshStock)
        End Function

        ''' <summary>
        ''' Each lookup is by column name; a missing column leaves its field Nothing, and the typed
        ''' row accessors then fail when they use it.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldFreshStockID = MyBase.Columns(FieldNamefldFreshStockID)
            m_dcfldFreshStockQuantity = MyBase.Columns(FieldNamefldFreshStockQuantity)
            m_dcfldFreshStockDateTime = MyBase.Columns(FieldNamefldFreshStockDateTime)
            m_dcfldOperatorCode = MyBase.Columns(FieldNamefldOperatorCode)
            m_dcfldFreshStockState = MyBase.Columns(FieldNamefldFreshStockState)
            m_dcfldFreshStockBarcode = MyBase.Columns(FieldNamefldFreshStockBarcode)
            m_dcfldFreshStockTypeID = MyBase.Columns(FieldNamefldFreshStockTypeID)
            m_dcfldProductCode = MyBase.Columns(FieldNamefldProductCode)
        End Sub

        ''' <summary>
        ''' The order of these Add calls sets the ItemArray positions that AddFreshStockRow relies
        ''' on. Every column has AllowDBNull set to False, so adding a row with any value left unset
        ''' fails.
        ''' </summary>
        Private Sub InitClass()
            m_dcfldFreshStockID = New DataColumn(FieldNamefldFreshStockID, GetType(Long), Nothing, System.Data.MappingType.Element)
            m_dcfldFreshStockID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldFreshStockID)
            m_dcfldFreshStockQuantity = New DataColumn(FieldNamefldFreshStockQuantity, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldFreshStockQuantity.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldFreshStockQuantity)
            m_dcfldFreshStockDateTime = New DataColumn(FieldNamefldFreshStockDateTime, GetType(Date), Nothing, System.Data.MappingType.Element)
            m_dcfldFreshStockDateTime.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldFreshStockDateTime)
            m_dcfldOperatorCode = New DataColumn(FieldNamefldOperatorCode, GetType(Short), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorCode.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldOperatorCode)
            m_dcfldFreshStockState = New DataColumn(FieldNamefldFreshStockState, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldFreshStockState.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldFreshStockState)
            m_dcfldFreshStockBarcode = New DataColumn(FieldNamefldFreshStockBarcode, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldFreshStockBarcode.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldFreshStockBarcode)
            m_dcfldFreshStockTypeID = New DataColumn(FieldNamefldFreshStockTypeID, GetType(Long), Nothing, System.Data.MappingType.Element)
            m_dcfldFreshStockTypeID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldFreshStockTypeID)
            m_dcfldProductCode = New DataColumn(FieldNamefldProductCode, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductCode.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductCode)
        End Sub

        ''' <summary>
        ''' The row is created with this table's schema but stays detached until it is passed to
        ''' AddFreshStockRow or added to Rows.
        ''' </summary>
        Public Function NewFreshStockRow() As clsDrFreshStock
            Return CType(NewRow, clsDrFreshStock)
        End Function

        ''' <summary>
        ''' Called by the base DataTable for every new row, including rows loaded or cloned, which
        ''' is why every row here is typed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrFreshStock(builder)
        End Function

        ''' <summary>
        ''' Tells the base class which row type to use when it creates row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrFreshStock)
        End Function

        ''' <summary>
        ''' Base handlers run first, then the typed event gets the same row, cast to
        ''' clsDrFreshStock, and the same action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent FreshStockRowChanged(Me, New clsDtFreshStockRowChangeEventArgs(CType(e.Row, clsDrFreshStock), e.Action))
        End Sub

        ''' <summary>
        ''' Fires before a change is committed, with the typed row and the pending action.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent FreshStockRowChanging(Me, New clsDtFreshStockRowChangeEventArgs(CType(e.Row, clsDrFreshStock), e.Action))
        End Sub

        ''' <summary>
        ''' Fires after deletion. The row still passes as clsDrFreshStock, but its values may no
        ''' longer be readable through the current version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent FreshStockRowDeleted(Me, New clsDtFreshStockRowChangeEventArgs(CType(e.Row, clsDrFreshStock), e.Action))
        End Sub

        ''' <summary>
        ''' Fires before the row is marked deleted, while its values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent FreshStockRowDeleting(Me, New clsDtFreshStockRowChangeEventArgs(CType(e.Row, clsDrFreshStock), e.Action))
        End Sub

        ''' <summary>
        ''' Removes the row from the collection outright instead of marking it Deleted, so no
        ''' pending deletion remains for it.
        ''' </summary>
        Public Sub RemoveFreshStockRow(ByVal row As clsDrFreshStock)
            Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by all the typed row events on this table.
        ''' </summary>
        Public Delegate Sub FreshStockRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtFreshStockRowChangeEventArgs)
    End Class

#End Region

#Region "clsDrFreshStock"

    ''' <summary>
    ''' Typed row: each property converts the stored object with CType, so reading a column that
    ''' holds DBNull throws instead of returning a default.
    ''' </summary>
    Friend Class clsDrFreshStock
        Inherits DataRow

        ''' <summary>
        ''' Holds the owning table so the properties can reach its typed column objects.
        ''' </summary>
        Private m_dtFreshStock As clsDtFreshStock

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder supplies the table the row is created for, and the cast requires that
            ' table to be a clsDtFreshStock.
            m_dtFreshStock = CType(MyBase.Table, clsDtFreshStock)
        End Sub

        Public Property fldFreshStockID() As Long
            Get
                ' The lookup uses the DataColumn object, not the column name, so it depends on
                ' InitVars or InitClass having set that field on the owning table.
                Return CType(MyBase.Item(m_dtFreshStock.fldFreshStockIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                MyBase.Item(m_dtFreshStock.fldFreshStockIDColumn) = value
            End Set
        End Property
        Public Property fldFreshStockQuantity() As Decimal
            Get
                Return CType(MyBase.Item(m_dtFreshStock.fldFreshStockQuantityColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                MyBase.Item(m_dtFreshStock.fldFreshStockQuantityColumn) = value
            End Set
        End Property
        Public Property fldFreshStockDateTime() As Date
            Get
                Return CType(MyBase.Item(m_dtFreshStock.fldFreshStockDateTimeColumn), Date)
            End Get
            Set(ByVal value As Date)
                MyBase.Item(m_dtFreshStock.fldFreshStockDateTimeColumn) = value
            End Set
        End Property
        Public Property fldOperatorCode() As Short
            Get
                Return CType(MyBase.Item(m_dtFreshStock.fldOperatorCodeColumn), Short)
            End Get
            Set(ByVal value As Short)
                MyBase.Item(m_dtFreshStock.fldOperatorCodeColumn) = value
            End Set
        End Property
        Public Property fldFreshStockState() As Boolean
            Get
                Return CType(MyBase.Item(m_dtFreshStock.fldFreshStockStateColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                MyBase.Item(m_dtFreshStock.fldFreshStockStateColumn) = value
            End Set
        End Property
        Public Property fldFreshStockBarcode() As String
            Get
                Return CType(MyBase.Item(m_dtFreshStock.fldFreshStockBarcodeColumn), String)
            End Get
            Set(ByVal value As String)
                MyBase.Item(m_dtFreshStock.fldFreshStockBarcodeColumn) = value
            End Set
        End Property
        Public Property fldFreshStockTypeID() As Long
            Get
                Return CType(MyBase.Item(m_dtFreshStock.fldFreshStockTypeIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                MyBase.Item(m_dtFreshStock.fldFreshStockTypeIDColumn) = value
            End Set
        End Property
        Public Property fldProductCode() As String
            Get
                Return CType(MyBase.Item(m_dtFreshStock.fldProductCodeColumn), String)
            End Get
            Set(ByVal value As String)
                MyBase.Item(m_dtFreshStock.fldProductCodeColumn) = value
            End Set
        End Property
    End Class

#End Region

#Region "clsDtFreshStockRowChangeEventArgs"

    ''' <summary>
    ''' Holds the row and action given at construction. Neither can be changed afterwards.
    ''' </summary>
    Friend Class clsDtFreshStockRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrFreshStock
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrFreshStock, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrFreshStock
            Get
                Return eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property
    End Class

#End Region

End Class
