' Defines a typed DataTable and DataRow pair for voucher records. clsDtVouchers builds sixteen
' columns in InitClass and keeps a field for each one. It creates clsDrVouchers rows through
' NewRowFromBuilder, and each row reads and writes its values through the column references held
' by its owning table. Clone and InitVars rebind those fields to a copy's own columns. DataTable
' row events are raised again as typed events. The five nullable columns have Is…Null and Set…Null
' helpers, and their getters turn DBNull cast failures into StrongTypingException.
Imports System
Imports System.Data


Partial Friend NotInheritable Class clsDbVouchers

    Partial Friend Class clsDtVouchers
        Inherits TypedTableBase(Of clsDrVouchers)


        ''' <summary>
        ''' Adds a row built earlier, normally from NewVouchersRow; DataRowCollection.Add throws
        ''' ArgumentException if the row already belongs to another table.
        ''' </summary>
        Public Overloads Sub AddVouchersRow(ByVal row As clsDrVouchers)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and attaches a row in one call. Every parameter except Notes is a value
        ''' type, so this overload cannot leave DateIssued, IssuedBy, IssuedTo, DateUsed or SaleID
        ''' as DBNull; call the matching Set…Null afterwards if a null is wanted.
        ''' </summary>
        Public Overloads Function AddVouchersRow(ByVal ID As Integer, ByVal Number As Integer, ByVal DateCreated As Date, ByVal DateIssued As Date, ByVal DateExpires As Date, ByVal CreatedBy As Integer, ByVal IssuedBy As Integer, ByVal IssuedTo As Integer, ByVal Exported As Boolean, ByVal Issued As Boolean, ByVal Used As Boolean, ByVal DateUsed As Date, ByVal SaleID As Integer, ByVal Inactive As Boolean, ByVal Value As Decimal, ByVal Notes As String) As clsDrVouchers
            Dim rowclsDrVouchers As clsDrVouchers = CType(Me.NewRow, clsDrVouchers)
            ' ItemArray maps by position, so this order must match the column order created in
            ' InitClass: ID goes to the first column, Value to the fifteenth and Notes to the
            ' sixteenth.
            Dim columnValuesArray() As Object = New Object() {ID, Number, DateCreated, DateIssued, DateExpires, CreatedBy, IssuedBy, IssuedTo, Exported, Issued, Used, DateUsed, SaleID, Inactive, Value, Notes}
            ' Each element is converted to its column's type as it is stored, so a value that
            ' cannot be converted throws here, before the row joins the table.
            rowclsDrVouchers.ItemArray = columnValuesArray
            ' Adding the row raises RowChanging and RowChanged with DataRowAction.Add, which reach
            ' the typed events through the overrides below.
            Me.Rows.Add(rowclsDrVouchers)
            Return rowclsDrVouchers
        End Function

        ''' <summary>
        ''' The base Clone copies the schema through CreateInstance, so the result really is a
        ''' clsDtVouchers and the cast succeeds. InitVars then points the column fields at the
        ''' clone's own columns; without it, rows of the clone would index with columns from another
        ''' table and throw.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim dtVouchers As clsDtVouchers = CType(MyBase.Clone, clsDtVouchers)
            dtVouchers.InitVars()
            Return dtVouchers
        End Function

        ''' <summary>
        ''' DataTable calls this when it needs a fresh instance of the same class, as during Clone.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtVouchers
        End Function

        ''' <summary>
        ''' Rebinds the cached column fields by name to columns that already exist in the
        ''' collection. The string indexer returns Nothing for a name it cannot find, so a schema
        ''' missing a column leaves that field Nothing and the matching row property fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcID = MyBase.Columns(clsDbVouchers.FieldNameID)
            Me.m_dcNumber = MyBase.Columns(clsDbVouchers.FieldNameNumber)
            Me.m_dcDateCreated = MyBase.Columns(clsDbVouchers.FieldNameDateCreated)
            Me.m_dcDateIssued = MyBase.Columns(clsDbVouchers.FieldNameDateIssued)
            Me.m_dcDateExpires = MyBase.Columns(clsDbVouchers.FieldNameDateExpires)
            Me.m_dcCreatedBy = MyBase.Columns(clsDbVouchers.FieldNameCreatedBy)
            Me.m_dcIssuedBy = MyBase.Columns(clsDbVouchers.FieldNameIssuedBy)
            Me.m_dcIssuedTo = MyBase.Columns(clsDbVouchers.FieldNameIssuedTo)
            Me.m_dcExported = MyBase.Columns(clsDbVouchers.FieldNameExported)
            Me.m_dcIssued = MyBase.Columns(clsDbVouchers.FieldNameIssued)
            Me.m_dcUsed = MyBase.Columns(clsDbVouchers.FieldNameUsed)
            Me.m_dcDateUsed = MyBase.Columns(clsDbVouchers.FieldNameDateUsed)
            Me.m_dcSaleID = MyBase.Columns(clsDbVouchers.FieldNameSaleID)
            Me.m_dcInactive = MyBase.Columns(clsDbVouchers.FieldNameInactive)
            Me.m_dcValue = MyBase.Columns(clsDbVouchers.FieldNameValue)
            Me.m_dcNotes = MyBase.Columns(clsDbVouchers.FieldNameNotes)
        End Sub

        ''' <summary>
        ''' Creates the schema from scratch, in the order AddVouchersRow relies on. Eleven columns
        ''' reject DBNull and five accept it. A column's default value is DBNull, so adding a row
        ''' without setting any one of those eleven throws NoNullAllowedException.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcID = New DataColumn(clsDbVouchers.FieldNameID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcID)
            Me.m_dcNumber = New DataColumn(clsDbVouchers.FieldNameNumber, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcNumber.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcNumber)
            Me.m_dcDateCreated = New DataColumn(clsDbVouchers.FieldNameDateCreated, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcDateCreated.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcDateCreated)
            ' DateIssued, IssuedBy, IssuedTo, DateUsed and SaleID are the only columns created
            ' with AllowDBNull = True, and they are the ones with null helpers on the row class.
            Me.m_dcDateIssued = New DataColumn(clsDbVouchers.FieldNameDateIssued, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcDateIssued.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcDateIssued)
            Me.m_dcDateExpires = New DataColumn(clsDbVouchers.FieldNameDateExpires, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcDateExpires.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcDateExpires)
            Me.m_dcCreatedBy = New DataColumn(clsDbVouchers.FieldNameCreatedBy, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcCreatedBy.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCreatedBy)
            Me.m_dcIssuedBy = New DataColumn(clsDbVouchers.FieldNameIssuedBy, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcIssuedBy.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcIssuedBy)
            Me.m_dcIssuedTo = New DataColumn(clsDbVouchers.FieldNameIssuedTo, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcIssuedTo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcIssuedTo)
            Me.m_dcExported = New DataColumn(clsDbVouchers.FieldNameExported, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcExported.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcExported)
            Me.m_dcIssued = New DataColumn(clsDbVouchers.FieldNameIssued, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcIssued.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcIssued)
            Me.m_dcUsed = New DataColumn(clsDbVouchers.FieldNameUsed, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcUsed.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcUsed)
            Me.m_dcDateUsed = New DataColumn(clsDbVouchers.FieldNameDateUsed, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcDateUsed.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcDateUsed)
            Me.m_dcSaleID = New DataColumn(clsDbVouchers.FieldNameSaleID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcSaleID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcSaleID)
            Me.m_dcInactive = New DataColumn(clsDbVouchers.FieldNameInactive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcInactive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcInactive)
            Me.m_dcValue = New DataColumn(clsDbVouchers.FieldNameValue, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcValue.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcValue)
            ' Notes is a non-nullable String column, so a blank note has to be stored as an empty
            ' string rather than DBNull.
            Me.m_dcNotes = New DataColumn(clsDbVouchers.FieldNameNotes, GetType(String), Nothing, MappingType.Element)
            Me.m_dcNotes.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcNotes)
        End Sub

        ''' <summary>
        ''' The row is detached: it is not in Rows until AddVouchersRow or Rows.Add is called, and
        ''' its columns start as DBNull.
        ''' </summary>
        Public Function NewVouchersRow() As clsDrVouchers
            Return CType(Me.NewRow, clsDrVouchers)
        End Function

        ''' <summary>
        ''' DataTable calls this hook for every row it creates, so every row in this table is a
        ''' clsDrVouchers. That is why the casts in NewVouchersRow and in the event overrides
        ''' succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrVouchers(builder)
        End Function

        ''' <summary>
        ''' Tells DataTable which class to use when it allocates arrays of rows for this table.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrVouchers)
        End Function

        ''' <summary>
        ''' The base handler runs first, so ordinary RowChanged subscribers are notified before the
        ''' typed event. The check on the event's backing delegate skips building event args when
        ''' nobody has subscribed.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.VouchersRowChangedEvent) Is Nothing) Then
                RaiseEvent VouchersRowChanged(Me, New clsDtVouchersRowChangeEventArgs(CType(e.Row, clsDrVouchers), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a change is committed; an exception thrown by a subscriber cancels the
        ''' change in the same way as with the untyped event.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.VouchersRowChangingEvent) Is Nothing) Then
                RaiseEvent VouchersRowChanging(Me, New clsDtVouchersRowChangeEventArgs(CType(e.Row, clsDrVouchers), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By this point the row's state is Deleted, and reading its typed properties throws
        ''' DeletedRowInaccessibleException; only the Action and the row reference are usable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.VouchersRowDeletedEvent) Is Nothing) Then
                RaiseEvent VouchersRowDeleted(Me, New clsDtVouchersRowChangeEventArgs(CType(e.Row, clsDrVouchers), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised while the row's values can still be read, so handlers that need the deleted data
        ''' must use this event rather than VouchersRowDeleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.VouchersRowDeletingEvent) Is Nothing) Then
                RaiseEvent VouchersRowDeleting(Me, New clsDtVouchersRowChangeEventArgs(CType(e.Row, clsDrVouchers), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes and accepts in one step, so the row disappears without being left in
        ''' the Deleted state that a data adapter update would look for.
        ''' </summary>
        Public Sub RemoveVouchersRow(ByVal row As clsDrVouchers)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' The signature shared by the four typed row events, carrying the row already cast to
        ''' clsDrVouchers.
        ''' </summary>
        Public Delegate Sub VouchersRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtVouchersRowChangeEventArgs)
    End Class

    ''' <summary>
    ''' A voucher row whose properties use the owning table's column references rather than names or
    ''' indexes.
    ''' </summary>
    Friend Class clsDrVouchers
        Inherits DataRow

        Private m_dtVouchers As clsDtVouchers

        ''' <summary>
        ''' Only the builder passed to NewRowFromBuilder reaches this constructor. The owning table
        ''' is cast and cached once, and the cast throws InvalidCastException if the table is not a
        ''' clsDtVouchers.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtVouchers = CType(MyBase.Table, clsDtVouchers)
        End Sub

        ''' <summary>
        ''' Getters of non-nullable columns cast directly. On a new row whose column still holds
        ''' DBNull, the cast throws a plain InvalidCastException instead of a StrongTypingException.
        ''' </summary>
        Public Property ID() As Integer
            Get
                Return CType(MyBase.Item(Me.m_dtVouchers.IDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.m_dtVouchers.IDColumn) = Value
            End Set
        End Property

        Public Property Number() As Integer
            Get
                Return CType(MyBase.Item(Me.m_dtVouchers.NumberColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.m_dtVouchers.NumberColumn) = Value
            End Set
        End Property

        Public Property DateCreated() As Date
            Get
                Return CType(MyBase.Item(Me.m_dtVouchers.DateCreatedColumn), Date)
            End Get
            Set(ByVal Value As Date)
                MyBase.Item(Me.m_dtVouchers.DateCreatedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' DBNull cannot be converted to Date, so a null DateIssued reaches the Catch and is
        ''' rethrown as StrongTypingException with the cast error inside; call IsDateIssuedNull
        ''' first.
        ''' </summary>
        Public Property DateIssued() As Date
            Get
                Try
                    Return CType(MyBase.Item(Me.m_dtVouchers.DateIssuedColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'DateIssued' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                MyBase.Item(Me.m_dtVouchers.DateIssuedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True while the column holds DBNull, for example on a row added through the typed
        ''' AddVouchersRow before anything was issued and cleared with SetDateIssuedNull.
        ''' </summary>
        Public Function IsDateIssuedNull() As Boolean
            Return Me.IsNull(Me.m_dtVouchers.DateIssuedColumn)
        End Function

        ''' <summary>
        ''' The setter only accepts a Date, so this is the only typed way to clear the column;
        ''' Convert.DBNull is DBNull.Value.
        ''' </summary>
        Public Sub SetDateIssuedNull()
            MyBase.Item(Me.m_dtVouchers.DateIssuedColumn) = System.Convert.DBNull
        End Sub

        Public Property DateExpires() As Date
            Get
                Return CType(MyBase.Item(Me.m_dtVouchers.DateExpiresColumn), Date)
            End Get
            Set(ByVal Value As Date)
                MyBase.Item(Me.m_dtVouchers.DateExpiresColumn) = Value
            End Set
        End Property

        Public Property CreatedBy() As Integer
            Get
                Return CType(MyBase.Item(Me.m_dtVouchers.CreatedByColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.m_dtVouchers.CreatedByColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Works like DateIssued: a null IssuedBy surfaces as StrongTypingException, so check
        ''' IsIssuedByNull before reading it.
        ''' </summary>
        Public Property IssuedBy() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.m_dtVouchers.IssuedByColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'IssuedBy' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.m_dtVouchers.IssuedByColumn) = Value
            End Set
        End Property

        Public Function IsIssuedByNull() As Boolean
            Return Me.IsNull(Me.m_dtVouchers.IssuedByColumn)
        End Function

        Public Sub SetIssuedByNull()
            MyBase.Item(Me.m_dtVouchers.IssuedByColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A null IssuedTo is rethrown as StrongTypingException, in the same way as the other
        ''' nullable columns.
        ''' </summary>
        Public Property IssuedTo() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.m_dtVouchers.IssuedToColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'IssuedTo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.m_dtVouchers.IssuedToColumn) = Value
            End Set
        End Property

        Public Function IsIssuedToNull() As Boolean
            Return Me.IsNull(Me.m_dtVouchers.IssuedToColumn)
        End Function

        Public Sub SetIssuedToNull()
            MyBase.Item(Me.m_dtVouchers.IssuedToColumn) = System.Convert.DBNull
        End Sub

        Public Property Exported() As Boolean
            Get
                Return CType(MyBase.Item(Me.m_dtVouchers.ExportedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.m_dtVouchers.ExportedColumn) = Value
            End Set
        End Property

        Public Property Issued() As Boolean
            Get
                Return CType(MyBase.Item(Me.m_dtVouchers.IssuedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.m_dtVouchers.IssuedColumn) = Value
            End Set
        End Property

        Public Property Used() As Boolean
            Get
                Return CType(MyBase.Item(Me.m_dtVouchers.UsedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.m_dtVouchers.UsedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Read IsDateUsedNull first; a row whose DateUsed was never set or was cleared throws
        ''' here.
        ''' </summary>
        Public Property DateUsed() As Date
            Get
                Try
                    Return CType(MyBase.Item(Me.m_dtVouchers.DateUsedColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'DateUsed' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                MyBase.Item(Me.m_dtVouchers.DateUsedColumn) = Value
            End Set
        End Property

        Public Function IsDateUsedNull() As Boolean
            Return Me.IsNull(Me.m_dtVouchers.DateUsedColumn)
        End Function

        Public Sub SetDateUsedNull()
            MyBase.Item(Me.m_dtVouchers.DateUsedColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' SaleID may be DBNull, and reading it in that state raises StrongTypingException.
        ''' </summary>
        Public Property SaleID() As Integer
            Get
                Try
                    Return CType(MyBase.Item(Me.m_dtVouchers.SaleIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SaleID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                MyBase.Item(Me.m_dtVouchers.SaleIDColumn) = Value
            End Set
        End Property

        Public Function IsSaleIDNull() As Boolean
            Return Me.IsNull(Me.m_dtVouchers.SaleIDColumn)
        End Function

        Public Sub SetSaleIDNull()
            MyBase.Item(Me.m_dtVouchers.SaleIDColumn) = System.Convert.DBNull
        End Sub

        Public Property Inactive() As Boolean
            Get
                Return CType(MyBase.Item(Me.m_dtVouchers.InactiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                MyBase.Item(Me.m_dtVouchers.InactiveColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Inside the setter, Value refers to the parameter, not this property, so the assignment
        ''' stores the argument.
        ''' </summary>
        Public Property Value() As Decimal
            Get
                Return CType(MyBase.Item(Me.m_dtVouchers.ValueColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                MyBase.Item(Me.m_dtVouchers.ValueColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The column forbids DBNull once a row is in the table, but on a detached new row the cast
        ''' of DBNull to String throws InvalidCastException.
        ''' </summary>
        Public Property Notes() As String
            Get
                Return CType(MyBase.Item(Me.m_dtVouchers.NotesColumn), String)
            End Get
            Set(ByVal Value As String)
                MyBase.Item(Me.m_dtVouchers.NotesColumn) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Immutable event data: the row and action are fixed in the constructor and exposed only
    ''' through read-only properties.
    ''' </summary>
    Friend Class clsDtVouchersRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsDrVouchers
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrVouchers, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrVouchers
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' For example, Add when a row enters through AddVouchersRow, Change when a committed value
        ''' is edited, and Delete when a row is deleted or removed.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
