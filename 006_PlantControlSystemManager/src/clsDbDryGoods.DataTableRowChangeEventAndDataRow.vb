' Defines the typed table, typed row and event-argument classes for dry goods data, nested inside
' clsDbDryGoods. InitClass builds the ten-column schema, and each column's name comes from a
' clsDbDryGoods field-name constant. The table's row-factory overrides make every row it creates a
' clsDrDryGoods. Each row keeps a reference to its table and reads and writes through that table's
' column accessors. The base DataTable's change and delete notifications are passed on as typed
' events that carry clsDtDryGoodsRowChangeEventArgs, so handlers receive the typed row rather than
' a plain DataRow.
Imports System.Data
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbDryGoods
    Partial Friend Class clsDtDryGoods
        Inherits TypedTableBase(Of clsDbDryGoods.clsDrDryGoods)

        ''' <summary>
        ''' Builds the schema in a fixed order. Code is ordinal 0 and the read level is ordinal 9,
        ''' so positional access such as ItemArray depends on this order. Every column has
        ''' AllowDBNull = False and none gets a DefaultValue. A new row must therefore have all ten
        ''' fields set before Rows.Add, or ADO.NET rejects it.
        ''' </summary>
        Private Sub InitClass()
            m_dcfldDryGoodCode = New DataColumn(clsDbDryGoods.FieldNamefldDryGoodCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldDryGoodCode.AllowDBNull = False
            Columns.Add(m_dcfldDryGoodCode)

            m_dcfldDryGoodDescription = New DataColumn(clsDbDryGoods.FieldNamefldDryGoodDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldDryGoodDescription.AllowDBNull = False
            Columns.Add(m_dcfldDryGoodDescription)

            ' Price and the four level columns are Decimal, matching the Decimal row properties
            ' below.
            m_dcfldDryGoodPrice = New DataColumn(clsDbDryGoods.FieldNamefldDryGoodPrice, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldDryGoodPrice.AllowDBNull = False
            Columns.Add(m_dcfldDryGoodPrice)

            m_dcfldDryGoodLevel = New DataColumn(clsDbDryGoods.FieldNamefldDryGoodLevel, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldDryGoodLevel.AllowDBNull = False
            Columns.Add(m_dcfldDryGoodLevel)

            m_dcfldDryGoodMinLevel = New DataColumn(clsDbDryGoods.FieldNamefldDryGoodMinLevel, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldDryGoodMinLevel.AllowDBNull = False
            Columns.Add(m_dcfldDryGoodMinLevel)

            m_dcfldDryGoodReorderLevel = New DataColumn(clsDbDryGoods.FieldNamefldDryGoodReorderLevel, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldDryGoodReorderLevel.AllowDBNull = False
            Columns.Add(m_dcfldDryGoodReorderLevel)

            ' The active flag is stored as Boolean, so the row's Boolean property can cast it
            ' directly.
            m_dcfldDryGoodActive = New DataColumn(clsDbDryGoods.FieldNamefldDryGoodActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldDryGoodActive.AllowDBNull = False
            Columns.Add(m_dcfldDryGoodActive)

            m_dcfldUnitMeasure = New DataColumn(clsDbDryGoods.FieldNamefldUnitMeasure, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldUnitMeasure.AllowDBNull = False
            Columns.Add(m_dcfldUnitMeasure)

            m_dcfldSupplierCode = New DataColumn(clsDbDryGoods.FieldNamefldSupplierCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldSupplierCode.AllowDBNull = False
            Columns.Add(m_dcfldSupplierCode)

            m_dcfldDryGoodReadLEvel = New DataColumn(clsDbDryGoods.FieldNamefldDryGoodReadLEvel, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldDryGoodReadLEvel.AllowDBNull = False
            Columns.Add(m_dcfldDryGoodReadLEvel)

        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder below, so this cast always succeeds. The row stays
        ''' detached until it is added to Rows.
        ''' </summary>
        Public Function NewDryGoodsRow() As clsDrDryGoods
            Return CType(NewRow, clsDbDryGoods.clsDrDryGoods)
        End Function

        ''' <summary>
        ''' DataTable calls this for every row it creates, including rows that arrive through
        ''' NewRow, Fill or Merge, so each row in this table is a clsDrDryGoods.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrDryGoods(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to the base table so that row arrays it builds use that
        ''' type.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDbDryGoods.clsDrDryGoods)
        End Function

        ''' <summary>
        ''' The base handler runs first, so plain RowChanged subscribers are notified before the
        ''' typed ones. The check on the event's backing delegate skips building event args when no
        ''' handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (DryGoodsRowChangedEvent Is Nothing) Then
                ' The cast of e.Row cannot fail because this table only creates clsDrDryGoods
                ' rows.
                RaiseEvent DryGoodsRowChanged(Me, New clsDtDryGoodsRowChangeEventArgs(CType(e.Row, clsDbDryGoods.clsDrDryGoods), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before the edit is committed. An exception thrown by a handler propagates out of
        ''' the edit that triggered it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (DryGoodsRowChangingEvent Is Nothing) Then
                RaiseEvent DryGoodsRowChanging(Me, New clsDtDryGoodsRowChangeEventArgs(CType(e.Row, clsDbDryGoods.clsDrDryGoods), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The row passed here is already in the Deleted state. Reading its fields through the
        ''' typed properties throws, because they read the current version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (DryGoodsRowDeletedEvent Is Nothing) Then
                RaiseEvent DryGoodsRowDeleted(Me, New clsDtDryGoodsRowChangeEventArgs(CType(e.Row, clsDbDryGoods.clsDrDryGoods), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires while the row is still readable, so handlers that need the row's values should use
        ''' this event rather than DryGoodsRowDeleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (DryGoodsRowDeletingEvent Is Nothing) Then
                RaiseEvent DryGoodsRowDeleting(Me, New clsDtDryGoodsRowChangeEventArgs(CType(e.Row, clsDbDryGoods.clsDrDryGoods), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove is Delete followed by AcceptChanges. The row leaves the table entirely
        ''' instead of staying as a Deleted row that an adapter would send to the database.
        ''' </summary>
        Public Sub RemoveDryGoodsRow(ByVal row As clsDrDryGoods)
            Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by the four typed row events raised above.
        ''' </summary>
        Public Delegate Sub DryGoodsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbDryGoods.clsDtDryGoodsRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' A strongly typed row whose properties map one-to-one onto the columns created in
    ''' clsDtDryGoods.InitClass.
    ''' </summary>
    Friend Class clsDrDryGoods
        Inherits DataRow

        ''' <summary>
        ''' Cached in the constructor so that each property avoids casting Me.Table again.
        ''' </summary>
        Private m_dtDryGoods As clsDtDryGoods

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder only comes from clsDtDryGoods.NewRowFromBuilder, so Me.Table is always
            ' this typed table.
            m_dtDryGoods = CType(Me.Table, clsDtDryGoods)
        End Sub

        Public Property fldDryGoodCode() As String
            Get
                ' CType on DBNull throws InvalidCastException. DBNull only shows up on a detached
                ' new row whose field has not been set yet, because the column forbids nulls in
                ' the table.
                Return CType(Me(m_dtDryGoods.fldDryGoodCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                ' On a row that is in the table, this assignment raises RowChanging and RowChanged
                ' with the Change action, which reach the typed events above.
                Me(m_dtDryGoods.fldDryGoodCodeColumn) = Value
            End Set
        End Property

        Public Property fldDryGoodDescription() As String
            Get
                Return CType(Me(m_dtDryGoods.fldDryGoodDescriptionColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(m_dtDryGoods.fldDryGoodDescriptionColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as the string fields: unset fields on a new row throw on read instead of
        ''' returning 0.
        ''' </summary>
        Public Property fldDryGoodPrice() As Decimal
            Get
                Return CType(Me(m_dtDryGoods.fldDryGoodPriceColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtDryGoods.fldDryGoodPriceColumn) = Value
            End Set
        End Property

        Public Property fldDryGoodLevel() As Decimal
            Get
                Return CType(Me(m_dtDryGoods.fldDryGoodLevelColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtDryGoods.fldDryGoodLevelColumn) = Value
            End Set
        End Property

        Public Property fldDryGoodMinLevel() As Decimal
            Get
                Return CType(Me(m_dtDryGoods.fldDryGoodMinLevelColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtDryGoods.fldDryGoodMinLevelColumn) = Value
            End Set
        End Property

        Public Property fldDryGoodReorderLevel() As Decimal
            Get
                Return CType(Me(m_dtDryGoods.fldDryGoodReorderLevelColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtDryGoods.fldDryGoodReorderLevelColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored Boolean and throws rather than defaulting to False when the field is
        ''' unset.
        ''' </summary>
        Public Property fldDryGoodActive() As Boolean
            Get
                Return CType(Me(m_dtDryGoods.fldDryGoodActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(m_dtDryGoods.fldDryGoodActiveColumn) = Value
            End Set
        End Property

        Public Property fldUnitMeasure() As String
            Get
                Return CType(Me(m_dtDryGoods.fldUnitMeasureColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(m_dtDryGoods.fldUnitMeasureColumn) = Value
            End Set
        End Property

        Public Property fldSupplierCode() As String
            Get
                Return CType(Me(m_dtDryGoods.fldSupplierCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(m_dtDryGoods.fldSupplierCodeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The property name keeps the column constant's spelling, fldDryGoodReadLEvel, so both
        ''' must be renamed together.
        ''' </summary>
        Public Property fldDryGoodReadLEvel() As Decimal
            Get
                Return CType(Me(m_dtDryGoods.fldDryGoodReadLEvelColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtDryGoods.fldDryGoodReadLEvelColumn) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and its DataRowAction to DryGoodsRowChangeEventHandler subscribers.
    ''' Both values are fixed at construction.
    ''' </summary>
    Friend Class clsDtDryGoodsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrDryGoods
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrDryGoods, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrDryGoods
            Get
                Return eventRow
            End Get
        End Property

        ''' <summary>
        ''' Holds the action taken from the base event, for example Add, Change or Delete,
        ''' unchanged.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property

    End Class
End Class
