' Defines the OrderDetails table for this typed DataSet, with thirteen required columns, a typed
' row class whose properties read and write those columns, and event arguments for typed row
' notifications. The table's default constructor builds the columns in InitClass and keeps direct
' references to them in private fields. InitVars rebinds those fields by column name after
' deserialization or cloning. Each typed row reads and writes through the column properties of the
' table that built it. The table's row overrides pass each base row event on as its own typed
' event, carrying a clsDtOrderDetailsRowChangeEventArgs.
Partial Friend NotInheritable Class clsDbOrderDetails

#Region "clsDtOrderDetails"
    ''' <summary>
    ''' Table of order lines whose rows are always clsDrOrderDetails, because NewRowFromBuilder is
    ''' the only row factory the base class uses.
    ''' </summary>
    Friend Class clsDtOrderDetails
        Inherits TypedTableBase(Of clsDrOrderDetails)


        ''' <summary>
        ''' Cached column references. InitClass or InitVars fills them; until then the column
        ''' properties below return Nothing.
        ''' </summary>
        Private m_dcfldOrderID As DataColumn
        Private m_dcfldProductCode As DataColumn
        Private m_dcfldOrderDetailsUnitPrice As DataColumn
        Private m_dcfldOrderDetailsQTYOrdered As DataColumn
        Private m_dcfldOrderDetailsQTYReceived As DataColumn
        Private m_dcfldOrderDetailsItemNote As DataColumn
        Private m_dcfldOrderDetailsQTYWeightOrdered As DataColumn
        Private m_dcfldOrderDetailsQTYWeightReceived As DataColumn
        Private m_dcfldOrderDetailsQTY As DataColumn
        Private m_dcfldOrderDetailsItemType As DataColumn
        Private m_dcfldOrderDetailsItemWeightBase As DataColumn
        Private m_dcfldOrderDetailsItemPicked As DataColumn
        Private m_dcfldOrderDetailsItemTax As DataColumn


        ''' <summary>
        ''' Builds a standalone table named "OrderDetails" with its full schema, so rows can be
        ''' added right away.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            TableName = "OrderDetails"
            ' BeginInit/EndInit put the thirteen column additions inside one initialization phase
            ' of the DataTable.
            BeginInit()
            InitClass()
            EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table but creates no columns and does not
        ''' call InitVars, so the column fields stay Nothing. The source table must belong to a
        ''' DataSet, because table.DataSet is read without a check.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            TableName = table.TableName
            ' Each setting is copied only when it differs from the owning DataSet, so a table that
            ' matches its DataSet keeps following the DataSet's values.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then CaseSensitive = table.CaseSensitive
            ' Locales are compared by culture name, not by reference. "en-US" against "en-US"
            ' copies nothing, while "de-DE" against "en-US" sets this table's Locale.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then Locale = table.Locale
            If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' points the cached fields at those restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' All thirteen column properties return the cached DataColumn objects, so the row class
        ''' can index by column object instead of looking up names.
        ''' </summary>
        Public ReadOnly Property fldOrderIDColumn() As DataColumn
            Get
                Return m_dcfldOrderID
            End Get
        End Property

        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return m_dcfldProductCode
            End Get
        End Property

        Public ReadOnly Property fldOrderDetailsUnitPriceColumn() As DataColumn
            Get
                Return m_dcfldOrderDetailsUnitPrice
            End Get
        End Property

        Public ReadOnly Property fldOrderDetailsQTYOrderedColumn() As DataColumn
            Get
                Return m_dcfldOrderDetailsQTYOrdered
            End Get
        End Property

        Public ReadOnly Property fldOrderDetailsQTYReceivedColumn() As DataColumn
            Get
                Return m_dcfldOrderDetailsQTYReceived
            End Get
        End Property

        Public ReadOnly Property fldOrderDetailsItemNoteColumn() As DataColumn
            Get
                Return m_dcfldOrderDetailsItemNote
            End Get
        End Property

        Public ReadOnly Property fldOrderDetailsQTYWeightOrderedColumn() As DataColumn
            Get
                Return m_dcfldOrderDetailsQTYWeightOrdered
            End Get
        End Property

        Public ReadOnly Property fldOrderDetailsQTYWeightReceivedColumn() As DataColumn
            Get
                Return m_dcfldOrderDetailsQTYWeightReceived
            End Get
        End Property

        Public ReadOnly Property fldOrderDetailsQTYColumn() As DataColumn
            Get
                Return m_dcfldOrderDetailsQTY
            End Get
        End Property

        Public ReadOnly Property fldOrderDetailsItemTypeColumn() As DataColumn
            Get
                Return m_dcfldOrderDetailsItemType
            End Get
        End Property

        Public ReadOnly Property fldOrderDetailsItemWeightBaseColumn() As DataColumn
            Get
                Return m_dcfldOrderDetailsItemWeightBase
            End Get
        End Property

        Public ReadOnly Property fldOrderDetailsItemPickedColumn() As DataColumn
            Get
                Return m_dcfldOrderDetailsItemPicked
            End Get
        End Property

        Public ReadOnly Property fldOrderDetailsItemTaxColumn() As DataColumn
            Get
                Return m_dcfldOrderDetailsItemTax
            End Get
        End Property


        ''' <summary>
        ''' Rows.Count also counts rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes the Rows collection by position. An index outside 0 to Count - 1 throws.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrOrderDetails
            Get
                Return CType(Rows(index), clsDrOrderDetails)
            End Get
        End Property

        ''' <summary>
        ''' Each of the four typed events fires after the matching DataTable event, and only when at
        ''' least one handler is attached.
        ''' </summary>
        Public Event OrderDetailsRowChanging As OrderDetailsRowChangeEventHandler

        Public Event OrderDetailsRowChanged As OrderDetailsRowChangeEventHandler

        Public Event OrderDetailsRowDeleting As OrderDetailsRowChangeEventHandler

        Public Event OrderDetailsRowDeleted As OrderDetailsRowChangeEventHandler


        ''' <summary>
        ''' Adds a row built by NewOrderDetailsRow on this table. A row that belongs to another
        ''' table, or is already added, is refused by Rows.Add.
        ''' </summary>
        Public Overloads Sub AddOrderDetailsRow(ByVal row As clsDrOrderDetails)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and adds a row in one call. The arguments map by position to the columns
        ''' in the order InitClass adds them.
        ''' </summary>
        Public Overloads Function AddOrderDetailsRow(ByVal fldOrderID As Long, ByVal fldProductCode As String, ByVal fldOrderDetailsUnitPrice As Decimal, ByVal fldOrderDetailsQTYOrdered As Decimal, ByVal fldOrderDetailsQTYReceived As Decimal, ByVal fldOrderDetailsItemNote As String, ByVal fldOrderDetailsQTYWeightOrdered As Decimal, ByVal fldOrderDetailsQTYWeightReceived As Decimal, ByVal fldOrderDetailsQTY As Decimal, ByVal fldOrderDetailsItemType As String, ByVal fldOrderDetailsItemWeightBase As Boolean, ByVal fldOrderDetailsItemPicked As Boolean, ByVal fldOrderDetailsItemTax As Integer) As clsDrOrderDetails
            Dim rowOrderDetailsRow As clsDrOrderDetails = CType(NewRow(), clsDrOrderDetails)
            ' The array order must match the column order exactly: element 0 goes to the order ID
            ' column and element 12 to the tax column. Swapping two Decimal arguments would store
            ' them in the wrong columns without any error.
            Dim columnValuesArray() As Object = New Object() {fldOrderID, fldProductCode, fldOrderDetailsUnitPrice, fldOrderDetailsQTYOrdered, fldOrderDetailsQTYReceived, fldOrderDetailsItemNote, fldOrderDetailsQTYWeightOrdered, fldOrderDetailsQTYWeightReceived, fldOrderDetailsQTY, fldOrderDetailsItemType, fldOrderDetailsItemWeightBase, fldOrderDetailsItemPicked, fldOrderDetailsItemTax}
            ' Assigning ItemArray sets every column of the still-detached row. A Nothing string
            ' leaves that column without a value, which Rows.Add then rejects because no column
            ' allows DBNull.
            rowOrderDetailsRow.ItemArray = columnValuesArray
            Rows.Add(rowOrderDetailsRow)
            Return rowOrderDetailsRow
        End Function

        ''' <summary>
        ''' The base Clone creates the new table through CreateInstance. InitVars then points the
        ''' clone's cached fields at the clone's own columns, so its accessors never refer to this
        ''' table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtOrderDetails = CType(MyBase.Clone, clsDtOrderDetails)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets base-class operations such as Clone and Copy produce a clsDtOrderDetails, with its
        ''' schema, rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtOrderDetails
        End Function

        ''' <summary>
        ''' Looks up each column by the same name InitClass used. A name missing from Columns leaves
        ''' that field Nothing, and typed row properties that use it then fail.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldOrderID = Me.Columns(FieldNamefldOrderID)
            m_dcfldProductCode = Me.Columns(FieldNamefldProductCode)
            m_dcfldOrderDetailsUnitPrice = Me.Columns(FieldNamefldOrderDetailsUnitPrice)
            m_dcfldOrderDetailsQTYOrdered = Me.Columns(FieldNamefldOrderDetailsQTYOrdered)
            m_dcfldOrderDetailsQTYReceived = Me.Columns(FieldNamefldOrderDetailsQTYReceived)
            m_dcfldOrderDetailsItemNote = Me.Columns(FieldNamefldOrderDetailsItemNote)
            m_dcfldOrderDetailsQTYWeightOrdered = Me.Columns(FieldNamefldOrderDetailsQTYWeightOrdered)
            m_dcfldOrderDetailsQTYWeightReceived = Me.Columns(FieldNamefldOrderDetailsQTYWeightReceived)
            m_dcfldOrderDetailsQTY = Me.Columns(FieldNamefldOrderDetailsQTY)
            m_dcfldOrderDetailsItemType = Me.Columns(FieldNamefldOrderDetailsItemType)
            m_dcfldOrderDetailsItemWeightBase = Me.Columns(FieldNamefldOrderDetailsItemWeightBase)
            m_dcfldOrderDetailsItemPicked = Me.Columns(FieldNamefldOrderDetailsItemPicked)
            m_dcfldOrderDetailsItemTax = Me.Columns(FieldNamefldOrderDetailsItemTax)
        End Sub

        ''' <summary>
        ''' Adds all thirteen columns in a fixed order, and that order sets the ordinals
        ''' AddOrderDetailsRow relies on. Every column is an element mapping, has no default value
        ''' and disallows DBNull, so each field must be set before a row can be added.
        ''' </summary>
        Private Sub InitClass()

            ' Ordinal 0: a Long holding the order this line belongs to.
            m_dcfldOrderID = New DataColumn(FieldNamefldOrderID, GetType(Long), Nothing, MappingType.Element)
            m_dcfldOrderID.AllowDBNull = False
            Me.Columns.Add(m_dcfldOrderID)

            ' Ordinal 1: a required String.
            m_dcfldProductCode = New DataColumn(FieldNamefldProductCode, GetType(String), Nothing, MappingType.Element)
            m_dcfldProductCode.AllowDBNull = False
            Me.Columns.Add(m_dcfldProductCode)

            ' Ordinals 2 to 4 are Decimal, which keeps prices and fractional quantities free of
            ' floating-point rounding.
            m_dcfldOrderDetailsUnitPrice = New DataColumn(FieldNamefldOrderDetailsUnitPrice, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldOrderDetailsUnitPrice.AllowDBNull = False
            Me.Columns.Add(m_dcfldOrderDetailsUnitPrice)

            m_dcfldOrderDetailsQTYOrdered = New DataColumn(FieldNamefldOrderDetailsQTYOrdered, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldOrderDetailsQTYOrdered.AllowDBNull = False
            Me.Columns.Add(m_dcfldOrderDetailsQTYOrdered)

            m_dcfldOrderDetailsQTYReceived = New DataColumn(FieldNamefldOrderDetailsQTYReceived, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldOrderDetailsQTYReceived.AllowDBNull = False
            Me.Columns.Add(m_dcfldOrderDetailsQTYReceived)

            ' Ordinal 5 is a required String, so a line without a note needs an empty string, not
            ' Nothing.
            m_dcfldOrderDetailsItemNote = New DataColumn(FieldNamefldOrderDetailsItemNote, GetType(String), Nothing, MappingType.Element)
            m_dcfldOrderDetailsItemNote.AllowDBNull = False
            Me.Columns.Add(m_dcfldOrderDetailsItemNote)

            ' Ordinals 6 to 8 are further required Decimal quantities.
            m_dcfldOrderDetailsQTYWeightOrdered = New DataColumn(FieldNamefldOrderDetailsQTYWeightOrdered, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldOrderDetailsQTYWeightOrdered.AllowDBNull = False
            Me.Columns.Add(m_dcfldOrderDetailsQTYWeightOrdered)

            m_dcfldOrderDetailsQTYWeightReceived = New DataColumn(FieldNamefldOrderDetailsQTYWeightReceived, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldOrderDetailsQTYWeightReceived.AllowDBNull = False
            Me.Columns.Add(m_dcfldOrderDetailsQTYWeightReceived)

            m_dcfldOrderDetailsQTY = New DataColumn(FieldNamefldOrderDetailsQTY, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldOrderDetailsQTY.AllowDBNull = False
            Me.Columns.Add(m_dcfldOrderDetailsQTY)

            ' Ordinal 9 is a required String.
            m_dcfldOrderDetailsItemType = New DataColumn(FieldNamefldOrderDetailsItemType, GetType(String), Nothing, MappingType.Element)
            m_dcfldOrderDetailsItemType.AllowDBNull = False
            Me.Columns.Add(m_dcfldOrderDetailsItemType)

            ' Ordinals 10 and 11 are Boolean flags. With no default value, each must be set
            ' explicitly.
            m_dcfldOrderDetailsItemWeightBase = New DataColumn(FieldNamefldOrderDetailsItemWeightBase, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldOrderDetailsItemWeightBase.AllowDBNull = False
            Me.Columns.Add(m_dcfldOrderDetailsItemWeightBase)

            m_dcfldOrderDetailsItemPicked = New DataColumn(FieldNamefldOrderDetailsItemPicked, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldOrderDetailsItemPicked.AllowDBNull = False
            Me.Columns.Add(m_dcfldOrderDetailsItemPicked)

            ' Ordinal 12, the last column, is an Integer, so AddOrderDetailsRow accepts only whole
            ' numbers for it.
            m_dcfldOrderDetailsItemTax = New DataColumn(FieldNamefldOrderDetailsItemTax, GetType(Integer), Nothing, MappingType.Element)
            m_dcfldOrderDetailsItemTax.AllowDBNull = False
            Me.Columns.Add(m_dcfldOrderDetailsItemTax)

        End Sub

        ''' <summary>
        ''' Returns a detached row that is not yet in Rows and whose values are all DBNull. Set
        ''' every property, then pass the row to AddOrderDetailsRow.
        ''' </summary>
        Public Function NewOrderDetailsRow() As clsDrOrderDetails
            Return CType(NewRow(), clsDrOrderDetails)
        End Function

        ''' <summary>
        ''' The base class calls this for every new row, which is why casts of Rows entries to
        ''' clsDrOrderDetails succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrOrderDetails(builder)
        End Function

        ''' <summary>
        ''' Tells the base class the row type, which it uses to create typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrOrderDetails)
        End Function

        ''' <summary>
        ''' The base call runs first, so plain DataTable.RowChanged handlers see the change before
        ''' typed handlers do. The Nothing check avoids creating event arguments when no one
        ''' listens.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (OrderDetailsRowChangedEvent Is Nothing) Then
                RaiseEvent OrderDetailsRowChanged(Me, New clsDtOrderDetailsRowChangeEventArgs(CType(e.Row, clsDrOrderDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a change is committed, so handlers still see the proposed values through
        ''' the row being changed.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (OrderDetailsRowChangingEvent Is Nothing) Then
                RaiseEvent OrderDetailsRowChanging(Me, New clsDtOrderDetailsRowChangeEventArgs(CType(e.Row, clsDrOrderDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By this point the row is marked Deleted or has been detached, so reading its typed
        ''' properties in a handler throws.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (OrderDetailsRowDeletedEvent Is Nothing) Then
                RaiseEvent OrderDetailsRowDeleted(Me, New clsDtOrderDetailsRowChangeEventArgs(CType(e.Row, clsDrOrderDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before deletion, while the row's values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (OrderDetailsRowDeletingEvent Is Nothing) Then
                RaiseEvent OrderDetailsRowDeleting(Me, New clsDtOrderDetailsRowChangeEventArgs(CType(e.Row, clsDrOrderDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts the change at once, so no pending delete is left
        ''' for later saving to a database.
        ''' </summary>
        Public Sub RemoveOrderDetailsRow(ByVal row As clsDrOrderDetails)
            Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature shared by all four typed row events.
        ''' </summary>
        Public Delegate Sub OrderDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtOrderDetailsRowChangeEventArgs)

    End Class
#End Region

#Region "clsDrOrderDetails"
    ''' <summary>
    ''' Typed row that reads and writes each column through the owning table's cached column
    ''' objects.
    ''' </summary>
    Friend Class clsDrOrderDetails
        Inherits DataRow

        ''' <summary>
        ''' Owning table, captured once at construction so property access needs no cast.
        ''' </summary>
        Private m_dtOrderDetails As clsDtOrderDetails

        ''' <summary>
        ''' Only the table's NewRowFromBuilder creates rows, so the cast to clsDrOrderDetails always
        ''' matches the table that built the row.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtOrderDetails = CType(Me.Table, clsDtOrderDetails)
        End Sub

        ''' <summary>
        ''' Each getter casts the stored value. On a new row whose field has not been set, the value
        ''' is DBNull and the cast throws InvalidCastException. Each setter on a row already in the
        ''' table raises the changing and changed events.
        ''' </summary>
        Public Property fldOrderID() As Long
            Get
                Return CType(Me(m_dtOrderDetails.fldOrderIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(m_dtOrderDetails.fldOrderIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Assigning Nothing stores no value, which this non-nullable column refuses once the row
        ''' is in the table.
        ''' </summary>
        Public Property fldProductCode() As String
            Get
                Return CType(Me(m_dtOrderDetails.fldProductCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(m_dtOrderDetails.fldProductCodeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Decimal keeps the exact price. A getter value of 12.50 comes back as 12.50, not as a
        ''' rounded double.
        ''' </summary>
        Public Property fldOrderDetailsUnitPrice() As Decimal
            Get
                Return CType(Me(m_dtOrderDetails.fldOrderDetailsUnitPriceColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtOrderDetails.fldOrderDetailsUnitPriceColumn) = Value
            End Set
        End Property

        Public Property fldOrderDetailsQTYOrdered() As Decimal
            Get
                Return CType(Me(m_dtOrderDetails.fldOrderDetailsQTYOrderedColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtOrderDetails.fldOrderDetailsQTYOrderedColumn) = Value
            End Set
        End Property

        Public Property fldOrderDetailsQTYReceived() As Decimal
            Get
                Return CType(Me(m_dtOrderDetails.fldOrderDetailsQTYReceivedColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtOrderDetails.fldOrderDetailsQTYReceivedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The note column disallows DBNull, so clearing a note means assigning an empty string.
        ''' </summary>
        Public Property fldOrderDetailsItemNote() As String
            Get
                Return CType(Me(m_dtOrderDetails.fldOrderDetailsItemNoteColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(m_dtOrderDetails.fldOrderDetailsItemNoteColumn) = Value
            End Set
        End Property

        Public Property fldOrderDetailsQTYWeightOrdered() As Decimal
            Get
                Return CType(Me(m_dtOrderDetails.fldOrderDetailsQTYWeightOrderedColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtOrderDetails.fldOrderDetailsQTYWeightOrderedColumn) = Value
            End Set
        End Property

        Public Property fldOrderDetailsQTYWeightReceived() As Decimal
            Get
                Return CType(Me(m_dtOrderDetails.fldOrderDetailsQTYWeightReceivedColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtOrderDetails.fldOrderDetailsQTYWeightReceivedColumn) = Value
            End Set
        End Property

        Public Property fldOrderDetailsQTY() As Decimal
            Get
                Return CType(Me(m_dtOrderDetails.fldOrderDetailsQTYColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtOrderDetails.fldOrderDetailsQTYColumn) = Value
            End Set
        End Property

        Public Property fldOrderDetailsItemType() As String
            Get
                Return CType(Me(m_dtOrderDetails.fldOrderDetailsItemTypeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(m_dtOrderDetails.fldOrderDetailsItemTypeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Getter and setter go through the Boolean column with no conversion, and an unset value
        ''' throws on read like the other properties.
        ''' </summary>
        Public Property fldOrderDetailsItemWeightBase() As Boolean
            Get
                Return CType(Me(m_dtOrderDetails.fldOrderDetailsItemWeightBaseColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(m_dtOrderDetails.fldOrderDetailsItemWeightBaseColumn) = Value
            End Set
        End Property

        Public Property fldOrderDetailsItemPicked() As Boolean
            Get
                Return CType(Me(m_dtOrderDetails.fldOrderDetailsItemPickedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(m_dtOrderDetails.fldOrderDetailsItemPickedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer column, the last in column order, used for the whole-number argument of
        ''' AddOrderDetailsRow.
        ''' </summary>
        Public Property fldOrderDetailsItemTax() As Integer
            Get
                Return CType(Me(m_dtOrderDetails.fldOrderDetailsItemTaxColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(m_dtOrderDetails.fldOrderDetailsItemTaxColumn) = Value
            End Set
        End Property


    End Class
#End Region

#Region "clsDtOrderDetailsRowChangeEventArgs"
    ''' <summary>
    ''' Carries the typed row and the DataRowAction for the four typed table events.
    ''' </summary>
    Friend Class clsDtOrderDetailsRowChangeEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Both values are fixed when the event is raised and never change afterwards.
        ''' </summary>
        Private eventRow As clsDrOrderDetails
        Private eventAction As DataRowAction

        ''' <summary>
        ''' The table's event overrides pass the base event's row, cast to clsDrOrderDetails,
        ''' together with its action.
        ''' </summary>
        Public Sub New(ByVal row As clsDrOrderDetails, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        ''' <summary>
        ''' The same row object the base event reported. In a deleted event its values can no longer
        ''' be read.
        ''' </summary>
        Public ReadOnly Property Row() As clsDrOrderDetails
            Get
                Return eventRow
            End Get
        End Property

        ''' <summary>
        ''' Tells handlers what happened to the row, such as Add, Change or Delete, so one handler
        ''' can serve several cases.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property
    End Class

#End Region

End Class
