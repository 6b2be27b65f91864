' Defines a typed table and row for sale product refund records, plus a data set that holds one
' such table named "SaleProductRefunds". The table builds four non-null columns in InitClass and
' keeps them in fields; InitVars reloads those fields by name after cloning or schema loading.
' Rows reach the columns through the table they capture when NewRowFromBuilder creates them. Row
' change and delete notifications are raised again as typed events carrying the typed row. The
' data set keeps its table field matched to its Tables collection by calling InitVars after
' cloning, deserialization, XML reading and any table or relation removal.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Partial Friend NotInheritable Class clsDbSaleProductRefunds
    Partial Friend Class clsDtSaleProductRefunds
        Inherits TypedTableBase(Of clsDrSaleProductRefunds)


        ''' <summary>
        ''' Rows.Add throws if the row already belongs to a table, so pass a detached row such as
        ''' one from NewSaleProductRefundsRow.
        ''' </summary>
        Public Overloads Sub AddSaleProductRefundsRow(ByVal row As clsDrSaleProductRefunds)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values go into ItemArray in the column order InitClass creates, so the argument order
        ''' must match that order. For example, (7, 42, 3, "Damaged") sets refund ID 7, sale ID 42,
        ''' sale product ID 3 and reason "Damaged".
        ''' </summary>
        Public Overloads Function AddSaleProductRefundsRow(ByVal SaleProductRefundID As Integer, ByVal SaleID As Integer, ByVal SaleProductID As Integer, ByVal RefundReason As String) As clsDrSaleProductRefunds
            Dim rowSaleProductRefundsRow As clsDrSaleProductRefunds
            rowSaleProductRefundsRow = CType(Me.NewRow, clsDrSaleProductRefunds)
            Dim columnValuesArray() As Object = New Object() {SaleProductRefundID, SaleID, SaleProductID, RefundReason}
            rowSaleProductRefundsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowSaleProductRefundsRow)
            Return rowSaleProductRefundsRow
        End Function

        ''' <summary>
        ''' MyBase.Clone gets its new table from CreateInstance and copies the columns into it.
        ''' InitVars then points the clone's column fields at the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtSaleProductRefunds = CType(MyBase.Clone, clsDtSaleProductRefunds)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base DataTable calls this when it clones or copies, so the copies are of this typed
        ''' class and keep producing typed rows.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtSaleProductRefunds()
        End Function

        ''' <summary>
        ''' Reloads each column field by name from Columns. It is needed whenever the base class
        ''' built the columns, as in Clone, rather than InitClass. A name missing from the
        ''' collection leaves that field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcSaleProductRefundID = MyBase.Columns(FieldNameSaleProductRefundID)
            Me.m_dcSaleID = MyBase.Columns(FieldNameSaleID)
            Me.m_dcSaleProductID = MyBase.Columns(FieldNameSaleProductID)
            Me.m_dcRefundReason = MyBase.Columns(FieldNameRefundReason)
        End Sub

        ''' <summary>
        ''' Each column is element-mapped and disallows DBNull: the three IDs as Int32 and the
        ''' reason as String. The order of Columns.Add sets the ItemArray order that
        ''' AddSaleProductRefundsRow relies on.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcSaleProductRefundID = New DataColumn(FieldNameSaleProductRefundID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcSaleProductRefundID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSaleProductRefundID)
            Me.m_dcSaleID = New DataColumn(FieldNameSaleID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcSaleID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSaleID)
            Me.m_dcSaleProductID = New DataColumn(FieldNameSaleProductID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcSaleProductID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSaleProductID)
            Me.m_dcRefundReason = New DataColumn(FieldNameRefundReason, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRefundReason.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcRefundReason)
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so the cast to the typed row holds. The row stays
        ''' detached until it is added.
        ''' </summary>
        Public Function NewSaleProductRefundsRow() As clsDrSaleProductRefunds
            Return CType(Me.NewRow, clsDrSaleProductRefunds)
        End Function

        ''' <summary>
        ''' This is the single place typed rows are built, which is why the casts in
        ''' NewSaleProductRefundsRow and the event overrides hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrSaleProductRefunds(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row type it holds.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrSaleProductRefunds)
        End Function

        ''' <summary>
        ''' The base handler runs first. The typed event is raised only when a handler is attached,
        ''' and it wraps the same row and action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SaleProductRefundsRowChangedEvent) Is Nothing) Then
                RaiseEvent SaleProductRefundsRowChanged(Me, New clsDtSaleProductRefundsRowChangeEventArgs(CType(e.Row, clsDrSaleProductRefunds), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the change is committed, with the same ordering and handler check as
        ''' OnRowChanged.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SaleProductRefundsRowChangingEvent) Is Nothing) Then
                RaiseEvent SaleProductRefundsRowChanging(Me, New clsDtSaleProductRefundsRowChangeEventArgs(CType(e.Row, clsDrSaleProductRefunds), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern for deletions. By this point the row's current values are no longer
        ''' readable through the typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SaleProductRefundsRowDeletedEvent) Is Nothing) Then
                RaiseEvent SaleProductRefundsRowDeleted(Me, New clsDtSaleProductRefundsRowChangeEventArgs(CType(e.Row, clsDrSaleProductRefunds), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern, raised before the deletion takes effect.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SaleProductRefundsRowDeletingEvent) Is Nothing) Then
                RaiseEvent SaleProductRefundsRowDeleting(Me, New clsDtSaleProductRefundsRowChangeEventArgs(CType(e.Row, clsDrSaleProductRefunds), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove drops the row at once rather than marking it Deleted, so no pending deletion
        ''' is left for a later update.
        ''' </summary>
        Public Sub RemoveSaleProductRefundsRow(ByVal row As clsDrSaleProductRefunds)
            Me.Rows.Remove(row)
        End Sub


        ''' <summary>
        ''' Signature shared by the four typed row events.
        ''' </summary>
        Public Delegate Sub SaleProductRefundsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtSaleProductRefundsRowChangeEventArgs)

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrSaleProductRefunds
        Inherits DataRow

        ''' <summary>
        ''' Typed table captured at construction, used by every property accessor to find its column
        ''' objects.
        ''' </summary>
        Private m_dtSaleProductRefunds As clsDtSaleProductRefunds

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already attached the row to its table, so Me.Table is the
            ' clsDtSaleProductRefunds that called NewRowFromBuilder.
            Me.m_dtSaleProductRefunds = CType(Me.Table, clsDtSaleProductRefunds)
        End Sub


        Public Property SaleProductRefundID() As Integer
            Get
                ' A new row not yet filled holds DBNull here, so the Integer cast throws until a
                ' value is set.
                Return CType(Me(Me.m_dtSaleProductRefunds.SaleProductRefundIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtSaleProductRefunds.SaleProductRefundIDColumn) = value
            End Set
        End Property

        Public Property SaleID() As Integer
            Get
                Return CType(Me(Me.m_dtSaleProductRefunds.SaleIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtSaleProductRefunds.SaleIDColumn) = value
            End Set
        End Property

        Public Property SaleProductID() As Integer
            Get
                Return CType(Me(Me.m_dtSaleProductRefunds.SaleProductIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtSaleProductRefunds.SaleProductIDColumn) = value
            End Set
        End Property

        Public Property RefundReason() As String
            Get
                ' As with the ID properties, a DBNull value makes this cast throw rather than
                ' return Nothing.
                Return CType(Me(Me.m_dtSaleProductRefunds.RefundReasonColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSaleProductRefunds.RefundReasonColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction from the base event, so handlers need no cast.
    ''' </summary>
    Friend Class clsDtSaleProductRefundsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrSaleProductRefunds

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrSaleProductRefunds, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrSaleProductRefunds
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

End Class

''' <summary>
''' Typed data set whose SaleProductRefunds field must stay matched to Tables("SaleProductRefunds").
''' The constructors, Clone, ReadXmlSerializable and SchemaChanged all refresh it through InitVars.
''' </summary>
Friend Class clsDsSaleProductRefunds
    Inherits DataSet

    ''' <summary>
    ''' Cached table reference. It is Nothing whenever no table named "SaleProductRefunds" is
    ''' present.
    ''' </summary>
    Private dtSaleProductRefunds As clsDbSaleProductRefunds.clsDtSaleProductRefunds

    ''' <summary>
    ''' Kept in a field because the override below replaces the base storage, and Clone copies it
    ''' across.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()>
    Public Sub New()
        MyBase.New()
        ' BeginInit/EndInit bracket the schema setup so the set treats it as one initialization.
        Me.BeginInit()
        Me.InitClass()
        ' Wired after InitClass. Later removals of tables or relations re-sync the cached field
        ' through SchemaChanged.
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False stops the base from building the schema itself, so the branches below
        ' decide how it is rebuilt.
        MyBase.New(info, context, False)

        ' In binary form the base has already restored the tables. InitVars(False) only picks up
        ' the table reference without reloading its column fields.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema travels as an XML string under the "XmlSchema" entry.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' The schema is read into a plain DataSet, and the known table is wrapped in the typed
        ' class. Set-level properties are copied, then Merge with MissingSchemaAction.Add brings
        ' in any remaining tables.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ' If the schema has no such table, no typed table is added and the cached field stays
            ' Nothing.
            If (Not (ds.Tables("SaleProductRefunds")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSaleProductRefunds.clsDtSaleProductRefunds(ds.Tables("SaleProductRefunds")))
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
            ' Otherwise the schema is read straight onto this set.
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema exists, so it has tables to fill.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' May return Nothing after deserializing or reading a schema that lacks the table.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property SaleProductRefunds() As clsDbSaleProductRefunds.clsDtSaleProductRefunds
        Get
            Return Me.dtSaleProductRefunds
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer because InitClass rebuilds the contents.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' The base calls this in place of the default schema construction. It repeats the public
    ''' constructor's setup but does not wire SchemaChanged.
    ''' </summary>
    <DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()>
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDsSaleProductRefunds = CType(MyBase.Clone, clsDsSaleProductRefunds)
        cln.InitVars()
        ' The mode lives in this class's own field, so it is copied explicitly.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears existing tables before loading. The path then mirrors the deserialization
        ' constructor but reads full XML, data included, into the plain DataSet.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("SaleProductRefunds")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSaleProductRefunds.clsDtSaleProductRefunds(ds.Tables("SaleProductRefunds")))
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
            ' Without an included schema the XML is read directly. InitVars then picks up whatever
            ' table it produced.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' Writes this set's schema to memory, rewinds to the start and parses it back as an
        ' XmlSchema object.
        Dim stream As New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()>
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()>
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' The cast assumes any table named "SaleProductRefunds" is the typed class, and yields
        ' Nothing if the name is absent.
        Me.dtSaleProductRefunds = CType(MyBase.Tables("SaleProductRefunds"), clsDbSaleProductRefunds.clsDtSaleProductRefunds)
        If (initTable = True) Then
            If (Not (Me.dtSaleProductRefunds) Is Nothing) Then
                Me.dtSaleProductRefunds.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()>
    Private Sub InitClass()
        ' Fixed name, namespace and constraint settings for the set, followed by the single typed
        ' table.
        Me.DataSetName = "SaleProductRefunds"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SaleProductRefunds.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

        Me.dtSaleProductRefunds = New clsDbSaleProductRefunds.clsDtSaleProductRefunds()
        MyBase.Tables.Add(Me.dtSaleProductRefunds)
    End Sub

    <DebuggerStepThrough()>
    Private Function ShouldSerializeSaleProductRefunds() As Boolean
        ' Keeps the designer from writing the table property separately.
        Return False
    End Function

    <DebuggerStepThrough()>
    Private Shadows Sub SchemaChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
        ' Only removals re-sync. Added tables are picked up by the explicit InitVars calls
        ' elsewhere.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsSaleProductRefunds = New clsDsSaleProductRefunds()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New System.IO.MemoryStream()
            Dim s2 As New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Equal lengths are only a first filter. The byte loop stops at the first
                    ' difference or at the end of s1.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end means every byte matched, so the schema is already
                        ' present and is not added again.
                        If (s1.Position = s1.Length) Then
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
        ' Reached when the namespace is absent or no existing schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub SaleProductRefundsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSaleProductRefunds.clsDtSaleProductRefundsRowChangeEventArgs)

End Class
