' Provides an ADO.NET typed table for gift cards with seven fixed columns, a typed row whose
' properties read and write those columns, and an event-args type, plus a clsDsGiftCard DataSet
' that holds one such table under the name "GiftCard". Rows are created through the table's NewRow
' path, which builds clsDrGiftCard instances that cache their owning table and use its column
' fields for every read and write. The table and the DataSet each cache references (columns, and
' the table) that InitVars must rebind by name whenever a copy is made, data is deserialized or
' the schema is reread. Without that step, row properties would go through stale or empty
' references. Base-class row notifications are forwarded as typed events carrying the
' clsDrGiftCard and the action.
Partial Friend NotInheritable Class clsDbGiftCard

    ''' <summary>
    ''' Holds gift card rows as clsDrGiftCard. The column fields below are what every row property
    ''' indexes with, so they must refer to this instance's own columns. InitClass sets them for a
    ''' new table, and InitVars sets them for a cloned or deserialized one.
    ''' </summary>
    Friend Class clsDtGiftCard
        Inherits TypedTableBase(Of clsDbGiftCard.clsDrGiftCard)

#Region "Fields"

        ''' <summary>
        ''' Each column field stays Nothing until InitClass or InitVars assigns it. Indexing a row
        ''' with a Nothing column throws, so a row property read before binding fails.
        ''' </summary>
        Private m_dcGiftCardID As DataColumn
        Private m_dcCode As DataColumn
        Private m_dcCreated As DataColumn
        Private m_dcActivated As DataColumn
        Private m_dcInitialValue As DataColumn
        Private m_dcCurrentValue As DataColumn
        Private m_dcActive As DataColumn

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        Public Sub New()
            ' The name is set before the columns are built because clsDsGiftCard.InitVars finds
            ' the table by the name "GiftCard".
            Me.TableName = "GiftCard"
            ' BeginInit and EndInit bracket column creation so the table treats the whole column
            ' setup as one initialization.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="table">DataTable</param>
        Friend Sub New(ByVal table As DataTable)
            ' Copies only table-level settings from a table read out of a schema and creates no
            ' columns. When used from clsDsGiftCard, the columns arrive later through Merge, and
            ' InitVars then binds the fields. The source table must belong to a DataSet, because
            ' its DataSet's settings are read for comparison.
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only where the source table overrides
            ' its DataSet. Otherwise this table keeps inheriting them from whichever DataSet it
            ' joins.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
            ' Locales are compared by their string form, for example "en-US" against "de-DE", so
            ' only a different culture name counts as an override.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then Me.Locale = table.Locale
            If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="info">SerializationInfo</param>
        ''' <param name="context">StreamingContext</param>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            ' The base constructor restores columns and rows from the serialized data, and
            ' InitClass does not run here. InitVars is therefore needed to look the columns up by
            ' name and fill the fields.
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Gets the GiftCardID column.
        ''' </summary>
        ''' <value>DataColumn</value>
        Public ReadOnly Property GiftCardIDColumn() As DataColumn
            Get
                Return Me.m_dcGiftCardID
            End Get
        End Property

        ''' <summary>
        ''' Gets the Code column.
        ''' </summary>
        ''' <value>DataColumn</value>
        Public ReadOnly Property CodeColumn() As DataColumn
            Get
                Return Me.m_dcCode
            End Get
        End Property

        ''' <summary>
        ''' Gets the Created column.
        ''' </summary>
        ''' <value>DataColumn</value>
        Public ReadOnly Property CreatedColumn() As DataColumn
            Get
                Return Me.m_dcCreated
            End Get
        End Property

        ''' <summary>
        ''' Gets the Activated column.
        ''' </summary>
        ''' <value>DataColumn</value>
        Public ReadOnly Property ActivatedColumn() As DataColumn
            Get
                Return Me.m_dcActivated
            End Get
        End Property

        ''' <summary>
        ''' Gets the InitialValue column.
        ''' </summary>
        ''' <value>DataColumn</value>
        Public ReadOnly Property InitialValueColumn() As DataColumn
            Get
                Return Me.m_dcInitialValue
            End Get
        End Property

        ''' <summary>
        ''' Gets the CurrentValue column.
        ''' </summary>
        ''' <value>DataColumn</value>
        Public ReadOnly Property CurrentValueColumn() As DataColumn
            Get
                Return Me.m_dcCurrentValue
            End Get
        End Property

        ''' <summary>
        ''' Gets the Active column.
        ''' </summary>
        ''' <value>DataColumn</value>
        Public ReadOnly Property ActiveColumn() As DataColumn
            Get
                Return Me.m_dcActive
            End Get
        End Property

        ''' <summary>
        ''' Gets the total rows of the GiftCard table.
        ''' </summary>
        ''' <value>Integer</value>
        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked Deleted that have not yet been accepted, so the
                ' count can exceed the number of rows whose values are still readable.
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Gets the nth row of the GiftCard table.
        ''' </summary>
        ''' <value>clsDrGiftCard</value>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrGiftCard
            Get
                ' The index is a position in Rows, and an index outside 0 to Count - 1 throws from
                ' the collection. The cast holds because NewRowFromBuilder creates every row of
                ' this table as a clsDrGiftCard.
                Return CType(Me.Rows(index), clsDrGiftCard)
            End Get
        End Property

#End Region

#Region "Events"

        ''' <summary>
        ''' Row change event delegate.
        ''' </summary>
        ''' <param name="sender">Object</param>
        ''' <param name="e">clsDtGiftCardRowChangeEventArgs</param>
        Public Delegate Sub GiftCardRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtGiftCardRowChangeEventArgs)

        ''' <summary>
        ''' Row changing event.
        ''' </summary>
        Public Event GiftCardRowChanging As GiftCardRowChangeEventHandler

        ''' <summary>
        ''' Row changed event.
        ''' </summary>
        Public Event GiftCardRowChanged As GiftCardRowChangeEventHandler

        ''' <summary>
        ''' Row deleting event.
        ''' </summary>
        Public Event GiftCardRowDeleting As GiftCardRowChangeEventHandler

        ''' <summary>
        ''' Row deleted event.
        ''' </summary>
        Public Event GiftCardRowDeleted As GiftCardRowChangeEventHandler

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Adds a new clsDrGiftCard row to the GiftCard table.
        ''' </summary>
        ''' <param name="row">clsDrGiftCard</param>
        Public Overloads Sub AddGiftCardRow(ByVal row As clsDrGiftCard)
            ' The row must come from this table's NewGiftCardRow and must not have been added
            ' already. DataRowCollection.Add rejects a row that belongs to another table or is
            ' already in this one.
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Adds a new row to the GiftCard table.
        ''' </summary>
        ''' <param name="GiftCardID">Integer</param>
        ''' <param name="Code">String</param>
        ''' <param name="Created">DateTime</param>
        ''' <param name="Activated">DateTime</param>
        ''' <param name="InitialValue">Decimal</param>
        ''' <param name="CurrentValue">Decimal</param>
        ''' <param name="Active">Boolean</param>
        Public Overloads Function AddGiftCardRow(ByVal GiftCardID As Integer, _
                                                 ByVal Code As String, _
                                                 ByVal Created As Date, _
                                                 ByVal Activated As Date, _
                                                 ByVal InitialValue As Decimal, _
                                                 ByVal CurrentValue As Decimal, _
                                                 ByVal Active As Boolean) As clsDrGiftCard
            ' The row is created detached and filled before it is added, so the change events fire
            ' once with the complete values.
            Dim row As clsDrGiftCard = CType(Me.NewRow, clsDrGiftCard)
            ' ItemArray assigns by position, so this order must match the column order in
            ' InitClass: ID, Code, Created, Activated, InitialValue, CurrentValue, Active.
            ' Activated is a non-nullable Date here, so a row with no Activated value has to be
            ' built with NewGiftCardRow and SetActivatedNull instead.
            Dim columnValues As Object() = New Object() {GiftCardID, Code, Created, Activated, InitialValue, CurrentValue, Active}
            row.ItemArray = columnValues
            ' Adding raises the base RowChanging and RowChanged notifications with action Add,
            ' which the overrides below forward as GiftCardRowChanging and GiftCardRowChanged.
            Me.Rows.Add(row)
            Return row
        End Function

        ''' <summary>
        ''' Clones the structure of the GiftCard table.
        ''' </summary>
        ''' <returns>DataTable</returns>
        Public Overrides Function Clone() As DataTable
            ' The copy's column fields are rebound by name with InitVars so the copy's rows read
            ' the columns the copy holds rather than references assigned before the base clone
            ' filled it.
            Dim cln As clsDtGiftCard = CType(MyBase.Clone, clsDtGiftCard)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Creates a new instance of the GiftCard table.
        ''' </summary>
        ''' <returns>DataTable</returns>
        Protected Overrides Function CreateInstance() As DataTable
            ' The base Clone and Copy use this to get a typed instance. Returning a plain
            ' DataTable would make the cast in Clone fail.
            Return New clsDtGiftCard()
        End Function

        ''' <summary>
        ''' Inits the references to the table's columns.
        ''' </summary>
        Friend Sub InitVars()
            ' Each lookup goes by the shared field-name constants. A name missing from Columns
            ' yields Nothing, which leaves the matching row property unusable.
            Me.m_dcGiftCardID = MyBase.Columns(clsDbGiftCard.FieldNameGiftCardID)
            Me.m_dcCode = MyBase.Columns(clsDbGiftCard.FieldNameCode)
            Me.m_dcCreated = MyBase.Columns(clsDbGiftCard.FieldNameCreated)
            Me.m_dcActivated = MyBase.Columns(clsDbGiftCard.FieldNameActivated)
            Me.m_dcInitialValue = MyBase.Columns(clsDbGiftCard.FieldNameInitialValue)
            Me.m_dcCurrentValue = MyBase.Columns(clsDbGiftCard.FieldNameCurrentValue)
            Me.m_dcActive = MyBase.Columns(clsDbGiftCard.FieldNameActive)
        End Sub

        ''' <summary>
        ''' Inits the class.
        ''' </summary>
        Private Sub InitClass()
            '-------------------------------------------------------------------------------------
            ' Init GiftCardID column.
            '
            Me.m_dcGiftCardID = New DataColumn(clsDbGiftCard.FieldNameGiftCardID, GetType(Integer), Nothing, MappingType.Element)
            ' The order in which columns are added here fixes the ItemArray positions used by
            ' AddGiftCardRow. GiftCardID, Code, Created and Active reject DBNull, while Activated,
            ' InitialValue and CurrentValue accept it. That is why only those three have IsNull
            ' and SetNull helpers and a guarded getter on the row.
            m_dcGiftCardID.AllowDBNull = False
            MyBase.Columns.Add(m_dcGiftCardID)

            '-------------------------------------------------------------------------------------
            ' Init Code column.
            '
            Me.m_dcCode = New DataColumn(clsDbGiftCard.FieldNameCode, GetType(String), Nothing, MappingType.Element)
            m_dcCode.AllowDBNull = False
            MyBase.Columns.Add(m_dcCode)

            '-------------------------------------------------------------------------------------
            ' Init Created column.
            '
            Me.m_dcCreated = New DataColumn(clsDbGiftCard.FieldNameCreated, GetType(DateTime), Nothing, MappingType.Element)
            m_dcCreated.AllowDBNull = False
            MyBase.Columns.Add(m_dcCreated)

            '-------------------------------------------------------------------------------------
            ' Init Activated column.
            '
            Me.m_dcActivated = New DataColumn(clsDbGiftCard.FieldNameActivated, GetType(DateTime), Nothing, MappingType.Element)
            m_dcActivated.AllowDBNull = True
            MyBase.Columns.Add(m_dcActivated)

            '-------------------------------------------------------------------------------------
            ' Init InitialValue column.
            '
            Me.m_dcInitialValue = New DataColumn(clsDbGiftCard.FieldNameInitialValue, GetType(Decimal), Nothing, MappingType.Element)
            m_dcInitialValue.AllowDBNull = True
            MyBase.Columns.Add(m_dcInitialValue)

            '-------------------------------------------------------------------------------------
            ' Init CurrentValue column.
            '
            Me.m_dcCurrentValue = New DataColumn(clsDbGiftCard.FieldNameCurrentValue, GetType(Decimal), Nothing, MappingType.Element)
            m_dcCurrentValue.AllowDBNull = True
            MyBase.Columns.Add(m_dcCurrentValue)

            '-------------------------------------------------------------------------------------
            ' Init Active column.
            '
            Me.m_dcActive = New DataColumn(clsDbGiftCard.FieldNameActive, GetType(Boolean), Nothing, MappingType.Element)
            m_dcActive.AllowDBNull = False
            MyBase.Columns.Add(m_dcActive)

        End Sub

        ''' <summary>
        ''' Creates a new clsDrGiftCard row.
        ''' </summary>
        ''' <returns>clsDrGiftCard</returns>
        Public Function NewGiftCardRow() As clsDrGiftCard
            ' NewRow returns a detached row produced by NewRowFromBuilder, so the cast holds. The
            ' row is not part of the table until it is passed to AddGiftCardRow.
            Return CType(Me.NewRow, clsDrGiftCard)
        End Function

        ''' <summary>
        ''' NewRowFromBuilder override.
        ''' </summary>
        ''' <param name="builder">DataRowBuilder</param>
        ''' <returns>DataRow</returns>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Every row of this table is built here, which is what makes the casts to
            ' clsDrGiftCard elsewhere hold.
            Return New clsDrGiftCard(builder)
        End Function

        ''' <summary>
        ''' Gets the row type.
        ''' </summary>
        ''' <returns>System.Type</returns>
        Protected Overrides Function GetRowType() As System.Type
            ' Tells the base table which row type it creates, so it can work with arrays of that
            ' type.
            Return GetType(clsDrGiftCard)
        End Function

        ''' <summary>
        ''' OnRowChanged override.
        ''' </summary>
        ''' <param name="e">DataRowChangeEventArgs</param>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The base notification runs first, then the typed event only if a handler is
            ' attached. GiftCardRowChangedEvent is the backing field Visual Basic creates for the
            ' event, and it is Nothing when no handler is attached. The Changed notification comes
            ' after the change is applied.
            MyBase.OnRowChanged(e)
            If Not (Me.GiftCardRowChangedEvent Is Nothing) Then
                RaiseEvent GiftCardRowChanged(Me, New clsDtGiftCardRowChangeEventArgs(CType(e.Row, clsDrGiftCard), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' OnRowChanging override.
        ''' </summary>
        ''' <param name="e">DataRowChangeEventArgs</param>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            ' Changing is raised before the change is applied, so an exception thrown by a handler
            ' reaches the code that made the change.
            If Not (Me.GiftCardRowChangingEvent Is Nothing) Then
                RaiseEvent GiftCardRowChanging(Me, New clsDtGiftCardRowChangeEventArgs(CType(e.Row, clsDrGiftCard), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' OnRowDeleted override.
        ''' </summary>
        ''' <param name="e">DataRowChangeEventArgs</param>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (Me.GiftCardRowDeletedEvent Is Nothing) Then
                ' By the time Deleted is raised the row is in the Deleted state. Reading its
                ' current values through the typed properties then throws, so handlers should use
                ' only the row reference and the action.
                RaiseEvent GiftCardRowDeleted(Me, New clsDtGiftCardRowChangeEventArgs(CType(e.Row, clsDrGiftCard), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' OnRowDeleting override.
        ''' </summary>
        ''' <param name="e">DataRowChangeEventArgs</param>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (Me.GiftCardRowDeletingEvent Is Nothing) Then
                ' Deleting is raised while the row's values are still readable, before it is
                ' marked Deleted.
                RaiseEvent GiftCardRowDeleting(Me, New clsDtGiftCardRowChangeEventArgs(CType(e.Row, clsDrGiftCard), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes a clsDrGiftCard row from the GiftCard table.
        ''' </summary>
        ''' <param name="row">clsDrGiftCard</param>
        Public Sub RemoveGiftCardRow(ByVal row As clsDrGiftCard)
            ' Rows.Remove takes the row out of the table outright instead of marking it Deleted.
            ' The removal is therefore not kept as a pending change to send back to a data source.
            Me.Rows.Remove(row)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' A row whose properties index through the owning table's column fields. Required columns are
    ''' cast directly. Nullable ones turn a DBNull cast failure into a StrongTypingException and
    ''' come with IsNull and SetNull helpers.
    ''' </summary>
    Friend Class clsDrGiftCard
        Inherits DataRow

#Region "Fields"

        ''' <summary>
        ''' The owning table is cached once at construction and used by every property.
        ''' </summary>
        Private m_dtGiftCard As clsDtGiftCard

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="rb">Row builder</param>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder's table has to be a clsDtGiftCard, otherwise this cast throws and the
            ' row cannot be built.
            Me.m_dtGiftCard = CType(Me.Table, clsDtGiftCard)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Gets and sets the GiftCardID field.
        ''' </summary>
        ''' <value>Integer</value>
        Public Property GiftCardID() As Integer
            Get
                ' On a fresh row from NewGiftCardRow, this required column holds DBNull until it
                ' is set, so reading it first makes the direct cast throw an InvalidCastException
                ' rather than a StrongTypingException.
                Return CType(Me(Me.m_dtGiftCard.GiftCardIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                ' Assigning through the column goes through the DataRow indexer, which converts
                ' the value to the column type and raises column change notifications.
                Me(Me.m_dtGiftCard.GiftCardIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets and sets the Code field.
        ''' </summary>
        ''' <value>String</value>
        Public Property Code() As String
            Get
                Return CType(Me(Me.m_dtGiftCard.CodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtGiftCard.CodeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets and sets the Created field.
        ''' </summary>
        ''' <value>DateTime</value>
        Public Property Created() As Date
            Get
                Return CType(Me(Me.m_dtGiftCard.CreatedColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dtGiftCard.CreatedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets and sets the Activated field.
        ''' </summary>
        ''' <value>DateTime</value>
        Public Property Activated() As Date
            Get
                Try
                    ' A DBNull in Activated makes the cast throw. The catch rethrows it as a
                    ' StrongTypingException with the original as the inner exception. For a row
                    ' created with Activated left empty, IsActivatedNull returns True and this
                    ' getter throws, so callers should check first.
                    Return CType(Me(Me.m_dtGiftCard.ActivatedColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Activated' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                ' The setter takes only a Date, so clearing the value has to go through
                ' SetActivatedNull.
                Me(Me.m_dtGiftCard.ActivatedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns true if the Activated field is empty, false otherwise.
        ''' </summary>
        ''' <returns>Boolean</returns>
        Public Function IsActivatedNull() As Boolean
            ' True when the row's current value for Activated is DBNull, which is the state
            ' SetActivatedNull produces.
            Return Me.IsNull(Me.m_dtGiftCard.ActivatedColumn)
        End Function

        ''' <summary>
        ''' Sets the Activated field to be empty.
        ''' </summary>
        Public Sub SetActivatedNull()
            ' Convert.DBNull is DBNull.Value. The column allows it because InitClass set
            ' AllowDBNull to True for Activated.
            Me(Me.m_dtGiftCard.ActivatedColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gets and sets the InitialValue field.
        ''' </summary>
        ''' <value>Decimal</value>
        Public Property InitialValue() As Decimal
            Get
                Try
                    ' Follows the same DBNull handling as Activated. Check IsInitialValueNull
                    ' before reading a row whose InitialValue may be empty.
                    Return CType(Me(Me.m_dtGiftCard.InitialValueColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'InitialValue' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtGiftCard.InitialValueColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns true if the InitialValue field is empty, false otherwise.
        ''' </summary>
        ''' <returns>Boolean</returns>
        Public Function IsInitialValueNull() As Boolean
            Return Me.IsNull(Me.m_dtGiftCard.InitialValueColumn)
        End Function

        ''' <summary>
        ''' Sets the InitialValue field to be empty.
        ''' </summary>
        Public Sub SetInitialValueNull()
            Me(Me.m_dtGiftCard.InitialValueColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gets and sets the CurrentValue field.
        ''' </summary>
        ''' <value>Decimal</value>
        Public Property CurrentValue() As Decimal
            Get
                Try
                    ' Follows the same DBNull handling as Activated. Check IsCurrentValueNull
                    ' before reading a row whose CurrentValue may be empty.
                    Return CType(Me(Me.m_dtGiftCard.CurrentValueColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CurrentValue' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtGiftCard.CurrentValueColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns true if the CurrentValue field is empty, false otherwise.
        ''' </summary>
        ''' <returns>Boolean</returns>
        Public Function IsCurrentValueNull() As Boolean
            Return Me.IsNull(Me.m_dtGiftCard.CurrentValueColumn)
        End Function

        ''' <summary>
        ''' Sets the CurrentValue field to be empty.
        ''' </summary>
        Public Sub SetCurrentValueNull()
            Me(Me.m_dtGiftCard.CurrentValueColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Gets and sets the Active field.
        ''' </summary>
        ''' <value>Boolean</value>
        Public Property Active() As Boolean
            Get
                ' Active rejects DBNull in the table, so this direct cast fails only on a row
                ' whose Active has never been set.
                Return CType(Me(Me.m_dtGiftCard.ActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtGiftCard.ActiveColumn) = Value
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction from a base notification to handlers of the
    ''' table's typed events.
    ''' </summary>
    Friend Class clsDtGiftCardRowChangeEventArgs
        Inherits EventArgs

#Region "Fields"

        Private eventRow As clsDrGiftCard
        Private eventAction As DataRowAction

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="row">clsDrGiftCard</param>
        ''' <param name="action">DataRowAction</param>
        Public Sub New(ByVal row As clsDrGiftCard, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Gets the row that raised the row changed event.
        ''' </summary>
        ''' <value>clsDrGiftCard</value>
        Public ReadOnly Property Row() As clsDrGiftCard
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Gets the action that raised the row changed event.
        ''' </summary>
        ''' <value>DataRowAction</value>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

#End Region

    End Class

End Class

''' <summary>
''' A DataSet that holds the single typed GiftCard table and keeps dtGiftCard pointed at it through
''' InitVars, after construction, cloning, deserialization, XML reading and table or relation
''' removal.
''' </summary>
Friend Class clsDsGiftCard
    Inherits DataSet

#Region "Fields"

    ''' <summary>
    ''' Nothing whenever the collection has no table named "GiftCard", and the GiftCard property
    ''' then returns Nothing.
    ''' </summary>
    Private dtGiftCard As clsDbGiftCard.clsDtGiftCard
    ''' <summary>
    ''' IncludeSchema by default. Clone copies this field explicitly because a new instance would
    ''' otherwise start with the default again.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    <Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' The table is built between BeginInit and EndInit. The schema handlers are attached only
        ' afterwards, so building the table does not go through SchemaChanged.
        Me.BeginInit()
        Me.InitClass()
        ' One handler serves both collections. Removing a table or a relation reruns InitVars so
        ' dtGiftCard does not keep a table that has left the DataSet.
        Dim schemaChangedHandler As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="info">SerializationInfo</param>
    ''' <param name="context">StreamingContext</param>
    <Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        ' Passing False stops the base from building the schema itself, so the code below decides
        ' how it is restored.
        MyBase.New(info, context, False)
        ' On the binary path the base has already restored the tables, and each typed table's own
        ' serialization constructor rebinds its columns. InitVars(False) therefore only refreshes
        ' dtGiftCard.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' On the XML path the schema text is read from the "XmlSchema" entry of the serialization
        ' info.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' If the schema has no "GiftCard" table, no typed table is added. Any tables it does
            ' define are then added by the Merge below as plain DataTables.
            If (Not (ds.Tables("GiftCard")) Is Nothing) Then
                Me.Tables.Add(New clsDbGiftCard.clsDtGiftCard(ds.Tables("GiftCard")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add gives the column-less typed table the columns
            ' defined by the schema and adds any other schema items. InitVars then binds the
            ' cached fields to those columns.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema has been set up on one of the two paths above.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Row change event delegate.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">clsDtGiftCardRowChangeEventArgs</param>
    Public Delegate Sub GiftCardRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbGiftCard.clsDtGiftCardRowChangeEventArgs)

#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets the GiftCard datatable.
    ''' </summary>
    ''' <value>clsDtGiftCard</value>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property GiftCard() As clsDbGiftCard.clsDtGiftCard
        Get
            Return Me.dtGiftCard
        End Get
    End Property

    ''' <summary>
    ''' Gets and sets the SchemaSerializationMode.
    ''' </summary>
    ''' <value>SchemaSerializationMode</value>
    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal Value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            ' Shadows the base member only to mark it Hidden for designer serialization. It
            ' returns the same collection the base uses.
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

#End Region

#Region "Public Methods"

    <Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the typed schema with the same steps as the parameterless constructor, when the
        ' base class calls for it.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base clone copies the schema into a new clsDsGiftCard. InitVars then rebinds
        ' dtGiftCard and the table's columns in the copy, and the mode is copied over. Without
        ' that last step, a source set to ExcludeSchema would produce a clone reporting
        ' IncludeSchema.
        Dim cln As clsDsGiftCard = CType(MyBase.Clone, clsDsGiftCard)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps designers from writing out the Tables collection. The table is
        ' recreated by InitClass instead.
        Return False
    End Function

    <Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Xml.XmlReader)
        ' When the XML carries its own schema, Reset discards the table built by the constructor.
        ' Schema and data are then read into a plain DataSet and rebuilt here the same way as in
        ' the serialization constructor.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("GiftCard")) Is Nothing) Then
                Me.Tables.Add(New clsDbGiftCard.clsDtGiftCard(ds.Tables("GiftCard")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an included schema, the XML is read into the existing typed table, then
            ' InitVars rebinds the cached references.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Xml.Schema.XmlSchema
        ' The schema is written to an in-memory stream and read back as an XmlSchema object.
        Dim stream As New System.IO.MemoryStream()
        Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        ' Rewinding is needed because writing leaves the position at the end, and reading from
        ' there would find no schema.
        stream.Position = 0
        Return Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function

#End Region

#Region "Internal Methods"

    <Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        ' The parameterless form also rebinds the typed table's column fields, not only
        ' dtGiftCard.
        Me.InitVars(True)
    End Sub

    <Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Finds the table by name. It yields Nothing if no "GiftCard" table exists, and the cast
        ' throws if a plain DataTable holds that name.
        Me.dtGiftCard = CType(MyBase.Tables("GiftCard"), clsDbGiftCard.clsDtGiftCard)
        ' False is passed after binary deserialization, where the table's own constructor has
        ' already bound its columns.
        If (initTable = True) Then
            If (Not (Me.dtGiftCard) Is Nothing) Then
                Me.dtGiftCard.InitVars()
            End If
        End If
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Initiates the class.
    ''' </summary>
    <Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        '-------------------------------------------------------------------------------------
        ' Init Dataset.
        '
        Me.DataSetName = "GiftCard"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/GiftCard.xsd"
        ' With EnforceConstraints True, column rules such as the AllowDBNull settings of the typed
        ' table are applied to the data.
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

        '-------------------------------------------------------------------------------------
        ' Init GiftCard datatable.
        '
        Me.dtGiftCard = New clsDbGiftCard.clsDtGiftCard()
        ' Adds through MyBase.Tables, the same collection the shadowed Tables property returns.
        MyBase.Tables.Add(Me.dtGiftCard)
    End Sub

    ''' <summary>
    ''' Returns true if GiftCard should be serialized.
    ''' </summary>
    ''' <returns>Boolean</returns>
    <Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeGiftCard() As Boolean
        ' Returning False keeps designers from serializing the GiftCard property. Its content is
        ' rebuilt by InitClass.
        Return False
    End Function

    ''' <summary>
    ''' Handler for schema changes.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">CollectionChangeEventArgs</param>
    <Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind. Once the GiftCard table is gone, dtGiftCard becomes Nothing.
        ' Adding a table leaves the field unchanged until InitVars runs again.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

#End Region

#Region "Shared Methods"

    ''' <summary>
    ''' Gets the DataSet schema
    ''' </summary>
    ''' <param name="xs">XmlSchemaSet</param>
    ''' <returns>XmlSchemaComplexType</returns>
    <Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Xml.Schema.XmlSchemaSet) As Xml.Schema.XmlSchemaComplexType
        ' Builds a complex type whose only particle is an xs:any in this DataSet's namespace. The
        ' DataSet's own schema is added to xs unless a byte-identical schema for the same target
        ' namespace is already there.
        Dim ds As clsDsGiftCard = New clsDsGiftCard()
        Dim type As Xml.Schema.XmlSchemaComplexType = New Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Xml.Schema.XmlSchemaSequence = New Xml.Schema.XmlSchemaSequence()
        Dim any As Xml.Schema.XmlSchemaAny = New Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Several schemas can share one target namespace, so each candidate in that namespace is
        ' compared below.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New System.IO.MemoryStream()
            Dim s2 As New System.IO.MemoryStream()
            Try
                Dim schema As Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Xml.Schema.XmlSchema)
                    ' s2 is cleared and reused for each candidate, while s1 keeps the written form
                    ' of this DataSet's schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' A length mismatch rejects a candidate at once. Equal lengths lead to a
                    ' byte-by-byte comparison from the start of both streams.
                    If s1.Length = s2.Length Then
                        s1.Position = 0
                        s2.Position = 0
                        ' The loop stops at the first differing byte or at the end of s1. For two
                        ' 3-byte schemas that differ at byte 1, the reads at positions 0 and 1
                        ' leave s1.Position at 2, which is not 3, so there is no match. Identical
                        ' streams reach position 3 and match.
                        Do While (s1.Position <> s1.Length) AndAlso (s1.ReadByte = s2.ReadByte)
                        Loop
                        If (s1.Position = s1.Length) Then
                            ' Returning from inside Try still runs Finally, so both streams are
                            ' closed on the early return.
                            Return type
                        End If
                    End If
                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is absent from xs or no candidate matched byte for byte, so
        ' the DataSet's schema is added before the type is returned.
        xs.Add(dsSchema)
        Return type
    End Function

#End Region

End Class
