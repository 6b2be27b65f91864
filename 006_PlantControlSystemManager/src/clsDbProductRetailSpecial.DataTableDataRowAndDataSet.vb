' Provides a strongly typed ADO.NET DataSet that holds one table of product retail special-price
' records, with typed properties over thirteen columns. The table creates its own columns. Through
' NewRowFromBuilder, every row it creates is a clsDrProductRetailSpecial, which caches its owning
' table so its properties can reach the column objects. Row change and delete notifications from
' the base DataTable are raised again as typed events that carry the typed row.
' clsDsProductRetailSpecial owns the table instance and re-points its field at the table named
' ProductRetailSpecial after cloning, deserialization, XML reading or table removal; by default it
' carries the schema along with the data when serialized.
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.IO
Imports System.Xml.Schema

Partial Friend NotInheritable Class clsDbProductRetailSpecial

    Partial Friend Class clsDtProductRetailSpecial
        Inherits TypedTableBase(Of clsDrProductRetailSpecial)


        ''' <summary>
        ''' Builds the thirteen columns in a fixed order, which sets their ordinals and their
        ''' element order in XML. The first seven reject DBNull, so a new row cannot be added to the
        ''' table until they are filled. The last six accept DBNull, and the row class gives each of
        ''' them Is...Null and Set...Null helpers.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldProductCode = New DataColumn(clsDbProductRetailSpecial.FieldNamefldProductCode, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldProductCode.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductCode)
            Me.m_dcfldProductRetailSpecialCompanyID = New DataColumn(clsDbProductRetailSpecial.FieldNamefldProductRetailSpecialCompanyID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcfldProductRetailSpecialCompanyID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductRetailSpecialCompanyID)
            Me.m_dcfldProductRetailSpecialStartDate = New DataColumn(clsDbProductRetailSpecial.FieldNamefldProductRetailSpecialStartDate, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcfldProductRetailSpecialStartDate.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductRetailSpecialStartDate)
            Me.m_dcfldProductRetailSpecialEndDate = New DataColumn(clsDbProductRetailSpecial.FieldNamefldProductRetailSpecialEndDate, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcfldProductRetailSpecialEndDate.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductRetailSpecialEndDate)
            Me.m_dcfldProductRetailSpecialPrice = New DataColumn(clsDbProductRetailSpecial.FieldNamefldProductRetailSpecialPrice, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcfldProductRetailSpecialPrice.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductRetailSpecialPrice)
            Me.m_dcfldProductRetailSpecialDateDependent = New DataColumn(clsDbProductRetailSpecial.FieldNamefldProductRetailSpecialDateDependent, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldProductRetailSpecialDateDependent.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductRetailSpecialDateDependent)
            Me.m_dcfldProductRetailSpecialActive = New DataColumn(clsDbProductRetailSpecial.FieldNamefldProductRetailSpecialActive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldProductRetailSpecialActive.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductRetailSpecialActive)
            Me.m_dcfldProductRetailSpecialCost = New DataColumn(clsDbProductRetailSpecial.FieldNamefldProductRetailSpecialCost, GetType(Decimal), Nothing, MappingType.Element)
            ' From this column on, DBNull is allowed, so the matching row getters guard their cast
            ' and report DBNull as a StrongTypingException.
            Me.m_dcfldProductRetailSpecialCost.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductRetailSpecialCost)
            Me.m_dcProductRetailNormalPrice = New DataColumn(clsDbProductRetailSpecial.FieldNameProductRetailNormalPrice, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcProductRetailNormalPrice.AllowDBNull = True
            Me.Columns.Add(Me.m_dcProductRetailNormalPrice)
            Me.m_dcProductRetailNormalCost = New DataColumn(clsDbProductRetailSpecial.FieldNameProductRetailNormalCost, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcProductRetailNormalCost.AllowDBNull = True
            Me.Columns.Add(Me.m_dcProductRetailNormalCost)
            Me.m_dcProductRetailSpecialPrice = New DataColumn(clsDbProductRetailSpecial.FieldNameProductRetailSpecialPrice, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcProductRetailSpecialPrice.AllowDBNull = True
            Me.Columns.Add(Me.m_dcProductRetailSpecialPrice)
            Me.m_dcProductRetailSpecialCost = New DataColumn(clsDbProductRetailSpecial.FieldNameProductRetailSpecialCost, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcProductRetailSpecialCost.AllowDBNull = True
            Me.Columns.Add(Me.m_dcProductRetailSpecialCost)
            Me.m_dcProductRetailSpecialModified = New DataColumn(clsDbProductRetailSpecial.FieldNameProductRetailSpecialModified, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcProductRetailSpecialModified.AllowDBNull = True
            Me.Columns.Add(Me.m_dcProductRetailSpecialModified)
        End Sub


        ''' <summary>
        ''' The cast holds because NewRowFromBuilder builds the typed row. The new row has this
        ''' table's schema but is not yet in Rows; the caller fills at least the seven non-null
        ''' columns and then adds it.
        ''' </summary>
        Public Function NewProductRetailSpecialRow() As clsDrProductRetailSpecial
            Return CType(Me.NewRow, clsDrProductRetailSpecial)
        End Function


        ''' <summary>
        ''' The base NewRow comes through here, so returning the typed row is what lets rows this
        ''' table creates be cast to clsDrProductRetailSpecial.
        ''' </summary>
        Protected Overloads Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrProductRetailSpecial(builder)
        End Function


        ''' <summary>
        ''' Reports the typed row class to the base table as the type of row it holds.
        ''' </summary>
        Protected Overloads Overrides Function GetRowType() As System.Type
            Return GetType(clsDrProductRetailSpecial)
        End Function


        ''' <summary>
        ''' Runs the base handling first so ordinary RowChanged subscribers are notified. The typed
        ''' event is raised only when it has a subscriber, so no event args object is built when
        ''' nobody listens.
        ''' </summary>
        Protected Overloads Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ProductRetailSpecialRowChangedEvent) Is Nothing) Then
                RaiseEvent ProductRetailSpecialRowChanged(Me, New clsDtProductRetailSpecialRowChangeEventArgs(CType(e.Row, clsDrProductRetailSpecial), e.Action))
            End If
        End Sub


        ''' <summary>
        ''' Same pattern as OnRowChanged, for the notification the base raises before a change is
        ''' applied.
        ''' </summary>
        Protected Overloads Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ProductRetailSpecialRowChangingEvent) Is Nothing) Then
                RaiseEvent ProductRetailSpecialRowChanging(Me, New clsDtProductRetailSpecialRowChangeEventArgs(CType(e.Row, clsDrProductRetailSpecial), e.Action))
            End If
        End Sub


        ''' <summary>
        ''' By the time this runs the row is in the Deleted state, so handlers reading its current
        ''' values through the typed properties would get an exception from DataRow.
        ''' </summary>
        Protected Overloads Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ProductRetailSpecialRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProductRetailSpecialRowDeleted(Me, New clsDtProductRetailSpecialRowChangeEventArgs(CType(e.Row, clsDrProductRetailSpecial), e.Action))
            End If
        End Sub


        ''' <summary>
        ''' Raised before the delete takes effect, while the row's current values can still be read.
        ''' </summary>
        Protected Overloads Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ProductRetailSpecialRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProductRetailSpecialRowDeleting(Me, New clsDtProductRetailSpecialRowChangeEventArgs(CType(e.Row, clsDrProductRetailSpecial), e.Action))
            End If
        End Sub


        ''' <summary>
        ''' Rows.Remove deletes the row and accepts that change at once, so the row leaves the table
        ''' without a Deleted state that a later adapter update would see.
        ''' </summary>
        Public Sub RemoveProductRetailSpecialRow(ByVal row As clsDrProductRetailSpecial)
            Me.Rows.Remove(row)
        End Sub


        ''' <summary>
        ''' Handler signature for the table's typed row events.
        ''' </summary>
        Public Delegate Sub ProductRetailSpecialRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbProductRetailSpecial.clsDtProductRetailSpecialRowChangeEventArgs)

    End Class

#Region " Public Property: fldProductCode "

    ''' <summary>
    ''' Typed row. Each property reads or writes the base indexer, using the column object taken
    ''' from the cached owning table.
    ''' </summary>
    Friend Class clsDrProductRetailSpecial
        Inherits DataRow

        Private m_dtProductRetailSpecial As clsDtProductRetailSpecial

        ''' <summary>
        ''' The base constructor has already attached the row to its table, so Me.Table can be cast
        ''' and cached here for every accessor. This assumes the builder came from a
        ''' clsDtProductRetailSpecial.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtProductRetailSpecial = CType(Me.Table, clsDtProductRetailSpecial)
        End Sub

        Public Property fldProductCode() As String
            Get
                ' No DBNull guard here, because the column disallows DBNull in the table. A
                ' freshly created row that has not been filled still holds DBNull, and reading it
                ' fails with a plain InvalidCastException.
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProductRetailSpecial.fldProductCodeColumn) = Value
            End Set
        End Property

        Public Property fldProductRetailSpecialCompanyID() As Long
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialCompanyIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialCompanyIDColumn) = Value
            End Set
        End Property

        Public Property fldProductRetailSpecialStartDate() As Date
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialStartDateColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialStartDateColumn) = Value
            End Set
        End Property

        Public Property fldProductRetailSpecialEndDate() As Date
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialEndDateColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialEndDateColumn) = Value
            End Set
        End Property

        Public Property fldProductRetailSpecialPrice() As Decimal
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialPriceColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialPriceColumn) = Value
            End Set
        End Property

        Public Property fldProductRetailSpecialDateDependent() As Boolean
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialDateDependentColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialDateDependentColumn) = Value
            End Set
        End Property

        Public Property fldProductRetailSpecialActive() As Boolean
            Get
                Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialActiveColumn) = Value
            End Set
        End Property

        Public Property fldProductRetailSpecialCost() As Decimal
            Get
                Try
                    ' The column allows DBNull, and casting DBNull to Decimal raises
                    ' InvalidCastException. That is rethrown as StrongTypingException, so callers
                    ' should test IsfldProductRetailSpecialCostNull before reading.
                    Return CType(Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductRetailSpecialCost' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialCostColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Companion test to call before the getter when the value may be missing.
        ''' </summary>
        Public Function IsfldProductRetailSpecialCostNull() As Boolean
            Return Me.IsNull(Me.m_dtProductRetailSpecial.fldProductRetailSpecialCostColumn)
        End Function

        Public Sub SetfldProductRetailSpecialCostNull()
            ' Stores DBNull rather than a number. This is accepted only because the column was
            ' created with AllowDBNull True.
            Me(Me.m_dtProductRetailSpecial.fldProductRetailSpecialCostColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductRetailNormalPrice() As Decimal
            Get
                Try
                    ' Same guarded cast as the cost getter, for the nullable normal price column.
                    Return CType(Me(Me.m_dtProductRetailSpecial.ProductRetailNormalPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductRetailNormalPrice' in table 'dtDataTable' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtProductRetailSpecial.ProductRetailNormalPriceColumn) = Value
            End Set
        End Property

        Public Function IsProductRetailNormalPriceNull() As Boolean
            Return Me.IsNull(Me.m_dtProductRetailSpecial.ProductRetailNormalPriceColumn)
        End Function

        Public Sub SetProductRetailNormalPriceNull()
            Me(Me.m_dtProductRetailSpecial.ProductRetailNormalPriceColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductRetailNormalCost() As Decimal
            Get
                Try
                    ' Guarded cast for the nullable normal cost column; check
                    ' IsProductRetailNormalCostNull first.
                    Return CType(Me(Me.m_dtProductRetailSpecial.ProductRetailNormalCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductRetailNormalCost' in table 'dtDataTable' is DBNull" & _
                            ".", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtProductRetailSpecial.ProductRetailNormalCostColumn) = Value
            End Set
        End Property

        Public Function IsProductRetailNormalCostNull() As Boolean
            Return Me.IsNull(Me.m_dtProductRetailSpecial.ProductRetailNormalCostColumn)
        End Function

        Public Sub SetProductRetailNormalCostNull()
            Me(Me.m_dtProductRetailSpecial.ProductRetailNormalCostColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductRetailSpecialPrice() As Decimal
            Get
                Try
                    ' This nullable column is separate from fldProductRetailSpecialPrice, which
                    ' rejects DBNull and has no null helpers.
                    Return CType(Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductRetailSpecialPrice' in table 'dtDataTable' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialPriceColumn) = Value
            End Set
        End Property

        Public Function IsProductRetailSpecialPriceNull() As Boolean
            Return Me.IsNull(Me.m_dtProductRetailSpecial.ProductRetailSpecialPriceColumn)
        End Function

        Public Sub SetProductRetailSpecialPriceNull()
            Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialPriceColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductRetailSpecialCost() As Decimal
            Get
                Try
                    ' Guarded cast for the nullable special cost column.
                    Return CType(Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductRetailSpecialCost' in table 'dtDataTable' is DBNul" & _
                            "l.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialCostColumn) = Value
            End Set
        End Property

        Public Function IsProductRetailSpecialCostNull() As Boolean
            Return Me.IsNull(Me.m_dtProductRetailSpecial.ProductRetailSpecialCostColumn)
        End Function

        Public Sub SetProductRetailSpecialCostNull()
            Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialCostColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductRetailSpecialModified() As Date
            Get
                Try
                    ' The modified date may be DBNull; the guard turns the failed Date cast into
                    ' StrongTypingException.
                    Return CType(Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialModifiedColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductRetailSpecialModified' in table 'dtDataTable' is DB" & _
                            "Null.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialModifiedColumn) = Value
            End Set
        End Property

        Public Function IsProductRetailSpecialModifiedNull() As Boolean
            Return Me.IsNull(Me.m_dtProductRetailSpecial.ProductRetailSpecialModifiedColumn)
        End Function

        Public Sub SetProductRetailSpecialModifiedNull()
            ' Clears the modified date by storing DBNull.
            Me(Me.m_dtProductRetailSpecial.ProductRetailSpecialModifiedColumn) = System.Convert.DBNull
        End Sub

    End Class

#End Region

#Region " EventArgs class "

    ''' <summary>
    ''' Carries the typed row and the DataRowAction (for example Add, Change or Delete) to the typed
    ''' row event handlers. Both are fixed at construction and read-only.
    ''' </summary>
    Friend Class clsDtProductRetailSpecialRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrProductRetailSpecial

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrProductRetailSpecial, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrProductRetailSpecial
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

#End Region

End Class

#Region " Public DataSet: dsProductRetailSpecial "

''' <summary>
''' Typed DataSet that wraps the single product retail special table and controls how its schema
''' travels with serialized data.
''' </summary>
Friend Class clsDsProductRetailSpecial
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the typed table. InitVars refreshes it whenever the table collection may
    ''' have changed.
    ''' </summary>
    Private dtProductRetailSpecial As clsDbProductRetailSpecial.clsDtProductRetailSpecial

    ''' <summary>
    ''' Defaults to IncludeSchema, so serialized output carries the schema together with the data.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket InitClass. The handlers are attached afterwards, so adding
        ' the table in InitClass does not reach SchemaChanged.
        Me.BeginInit()
        Me.InitClass()
        ' One handler is shared by both the Tables and Relations collections.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' False stops the base from constructing the schema itself; this constructor rebuilds it
        ' in the code below.
        MyBase.New(info, context, False)
        ' In binary format the base constructor has already restored the tables, so only the field
        ' is rebound and the handlers attached before returning. InitVars(False) skips the table's
        ' own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema is stored in the serialization info as an XML string under the key
        ' "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' IncludeSchema: the schema is read into a plain DataSet, and its table is wrapped in the
        ' typed class so rows come back typed. DataSet-level settings are copied over, and Merge
        ' with MissingSchemaAction.Add brings in any further tables or relations the schema
        ' defines.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            If (Not (ds.Tables("ProductRetailSpecial")) Is Nothing) Then
                Me.Tables.Add(New clsDbProductRetailSpecial.clsDtProductRetailSpecial(ds.Tables("ProductRetailSpecial")))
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
            ' Otherwise the schema is read straight into this instance.
            Me.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
        End If
        ' Loads the serialized rows into the tables defined above; this is why the schema has to
        ' be rebuilt first.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Hidden from the property grid, while the designer serializes the table's content rather than
    ''' the reference.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ProductRetailSpecial() As clsDbProductRetailSpecial.clsDtProductRetailSpecial
        Get
            Return Me.dtProductRetailSpecial
        End Get
    End Property

    ''' <summary>
    ''' Stored in a local field so it can be changed and carried over by Clone.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal Value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property
    ''' <summary>
    ''' Shadowed only to hide the collection from designer serialization; it returns the base
    ''' collection unchanged.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base Clone copies structure but no rows. InitVars then binds the clone's field to
        ' its own table, found by name, and runs that table's InitVars.
        Dim cln As clsDsProductRetailSpecial = CType(MyBase.Clone, clsDsProductRetailSpecial)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("ProductRetailSpecial")) Is Nothing) Then
                Me.Tables.Add(New clsDbProductRetailSpecial.clsDtProductRetailSpecial(ds.Tables("ProductRetailSpecial")))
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
            ' Otherwise the XML is read straight into this instance, using its existing typed
            ' schema, and the field is rebound afterwards.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        ' Writes the schema into memory and rewinds the stream to 0, because the writer leaves it
        ' at the end and XmlSchema.Read would otherwise see no input.
        Dim stream As MemoryStream = New MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' Rebinds the field and also runs the table's InitVars.
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' If no table has this name, the indexer returns Nothing and the field becomes Nothing.
        ' initTable False only rebinds the field.
        Me.dtProductRetailSpecial = CType(MyBase.Tables("ProductRetailSpecial"), clsDbProductRetailSpecial.clsDtProductRetailSpecial)
        If (initTable = True) Then
            If (Not (Me.dtProductRetailSpecial) Is Nothing) Then
                Me.dtProductRetailSpecial.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Sets the DataSet's name, prefix, namespace and constraint checking, then creates the one
        ' typed table and adds it through MyBase.Tables.
        Me.DataSetName = "ProductRetailSpecial"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProductRetailSpecial.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtProductRetailSpecial = New clsDbProductRetailSpecial.clsDtProductRetailSpecial()
        MyBase.Tables.Add(Me.dtProductRetailSpecial)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeProductRetailSpecial() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter here. Rebinding keeps the field from holding a table that is no
        ' longer in the set; after this table is removed, the field is Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsProductRetailSpecial = New clsDsProductRetailSpecial()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' Comparison is needed only when xs already holds schemas for this target namespace;
        ' otherwise the schema is added straight away.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream()
            Dim s2 As MemoryStream = New MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                ' The DataSet schema is serialized once into s1, and each candidate into s2.
                ' Lengths are compared first so that differing schemas are skipped without reading
                ' bytes.
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' s2 is reused for every candidate, so it is emptied before each write.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Reads byte pairs until a pair differs or s1 is exhausted. Example: with
                        ' two 3-byte streams whose bytes all match, three reads bring s1.Position
                        ' to 3, equal to its length, and the type is returned without adding the
                        ' schema.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Closing the streams in Finally also covers the early Return from inside the
                ' loop.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when xs held nothing for this namespace or no candidate passed the comparison
        ' above.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler signature for the typed row events, declared again at DataSet level.
    ''' </summary>
    Public Delegate Sub ProductRetailSpecialRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbProductRetailSpecial.clsDtProductRetailSpecialRowChangeEventArgs)

End Class

#End Region
