' Defines a strongly typed DataSet for product exception rows: a table type, a row type, an
' event-args type that carries a typed row and its action, and a DataSet that owns one such table.
' Each row's properties read and write columns through DataColumn fields cached on its table, so
' those fields must point at the table's live columns. InitVars refreshes them after cloning and
' deserialization, and the DataSet refreshes its own table field the same way. Rows made by NewRow
' pass through NewRowFromBuilder and so are always the typed row, which lets the row event
' overrides cast and re-raise base events as typed events.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Partial Friend NotInheritable Class clsRalbetoDbProductException
    Partial Friend Class clsRalbetoDtProductException
        Inherits TypedTableBase(Of clsRalbetoDrProductException)

        ''' <summary>
        ''' Column references read by the row properties. InitClass creates them, and InitVars
        ''' rebinds them by name to columns that already exist, such as those of a clone.
        ''' </summary>
        Private m_dcProductID As DataColumn
        Private m_dcCompanyID As DataColumn
        Private m_dcExceptionPrice As DataColumn
        Private m_dcExceptionStartDate As DataColumn
        Private m_dcExceptionEndDate As DataColumn
        Private m_dcExceptionDateRequired As DataColumn
        Private m_dcExceptionActive As DataColumn

        ''' <summary>
        ''' Raised from OnRowDeleted after the base handlers run, so its row is already in the
        ''' Deleted state.
        ''' </summary>
        Public Event ProductExceptionRowDeleted As ProductExceptionRowChangeEventHandler

        Public Delegate Sub ProductExceptionRowChangeEventHandler(ByVal sender As Object, _
                ByVal e As clsRalbetoDtProductExceptionRowChangeEventArgs)

        ''' <summary>
        ''' The row must come from this table's NewRow. Rows.Add throws if the row already belongs
        ''' to a table.
        ''' </summary>
        Public Overloads Sub AddProductExceptionRow(ByVal row As clsRalbetoDrProductException)
            Rows.Add(row)
        End Sub

        Public Overloads Function AddProductExceptionRow(ByVal ProductID As Integer, ByVal CompanyID As Integer, _
                ByVal ExceptionPrice As Decimal, ByVal ExceptionStartDate As Date, _
                ByVal ExceptionEndDate As Date, ByVal ExceptionDateRequired As Boolean, _
                ByVal ExceptionActive As Boolean) As clsRalbetoDrProductException

            ' The cast succeeds because NewRow goes through NewRowFromBuilder, which builds a
            ' clsRalbetoDrProductException.
            Dim objRow As clsRalbetoDrProductException = CType(NewRow, clsRalbetoDrProductException)

            ' ItemArray assigns by position, so this order must match the column order built in
            ' InitClass: ProductID, CompanyID, ExceptionPrice, ExceptionStartDate,
            ' ExceptionEndDate, ExceptionDateRequired, ExceptionActive. Swapping the two dates or
            ' the two booleans would store wrong values silently, while other swaps fail on type
            ' conversion.
            Dim objColumnValues() As Object = New Object() {ProductID, CompanyID, ExceptionPrice, _
                    ExceptionStartDate, ExceptionEndDate, ExceptionDateRequired, _
                    ExceptionActive}

            objRow.ItemArray = objColumnValues

            ' Every argument is a value type, so no column is left DBNull and the AllowDBNull
            ' checks made at Add pass.
            Rows.Add(objRow)

            Return objRow
        End Function

        ''' <summary>
        ''' The base Clone copies the columns into a new instance from CreateInstance. InitVars then
        ''' points the clone's cached fields at its own columns, not at the original table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim objClone As clsRalbetoDtProductException
            objClone = CType(MyBase.Clone, clsRalbetoDtProductException)

            objClone.InitVars()

            Return objClone
        End Function

        ''' <summary>
        ''' The base Clone and Copy use this to get an instance of the typed class, and the cast in
        ''' Clone depends on it.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtProductException()
        End Function

        ''' <summary>
        ''' DataColumnCollection returns Nothing for a name it lacks, so a missing column leaves its
        ''' field Nothing. Row properties on that column then fail.
        ''' </summary>
        Friend Sub InitVars()
            m_dcProductID = MyBase.Columns(FieldNameProductID)
            m_dcCompanyID = MyBase.Columns(FieldNameCompanyID)
            m_dcExceptionPrice = MyBase.Columns(FieldNameExceptionPrice)
            m_dcExceptionStartDate = MyBase.Columns(FieldNameExceptionStartDate)
            m_dcExceptionEndDate = MyBase.Columns(FieldNameExceptionEndDate)
            m_dcExceptionDateRequired = MyBase.Columns(FieldNameExceptionDateRequired)
            m_dcExceptionActive = MyBase.Columns(FieldNameExceptionActive)

        End Sub

        ''' <summary>
        ''' Builds the seven columns in the position order that AddProductExceptionRow's ItemArray
        ''' relies on. None allows DBNull, so adding a row that leaves any column unset throws.
        ''' </summary>
        Private Sub InitClass()
            ' MappingType.Element writes the column as a child element, not an attribute, when the
            ' data is written as XML.
            m_dcProductID = New DataColumn(FieldNameProductID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcProductID.AllowDBNull = False
            MyBase.Columns.Add(m_dcProductID)
            m_dcCompanyID = New DataColumn(FieldNameCompanyID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcCompanyID.AllowDBNull = False
            MyBase.Columns.Add(m_dcCompanyID)
            m_dcExceptionPrice = New DataColumn(FieldNameExceptionPrice, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcExceptionPrice.AllowDBNull = False
            MyBase.Columns.Add(m_dcExceptionPrice)
            m_dcExceptionStartDate = New DataColumn(FieldNameExceptionStartDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            m_dcExceptionStartDate.AllowDBNull = False
            MyBase.Columns.Add(m_dcExceptionStartDate)
            m_dcExceptionEndDate = New DataColumn(FieldNameExceptionEndDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            m_dcExceptionEndDate.AllowDBNull = False
            MyBase.Columns.Add(m_dcExceptionEndDate)
            m_dcExceptionDateRequired = New DataColumn(FieldNameExceptionDateRequired, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcExceptionDateRequired.AllowDBNull = False
            MyBase.Columns.Add(m_dcExceptionDateRequired)
            m_dcExceptionActive = New DataColumn(FieldNameExceptionActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcExceptionActive.AllowDBNull = False
            MyBase.Columns.Add(m_dcExceptionActive)

        End Sub

        ''' <summary>
        ''' Returns a detached row whose columns hold DBNull. The caller must set all seven
        ''' properties before passing it to AddProductExceptionRow.
        ''' </summary>
        Public Function NewProductExceptionRow() As clsRalbetoDrProductException
            Return CType(Me.NewRow, clsRalbetoDrProductException)
        End Function

        ''' <summary>
        ''' Every NewRow passes through here, which makes each row in this table a
        ''' clsRalbetoDrProductException. The casts in the row event overrides rely on that.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder( _
         ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrProductException(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row type this table produces, matching what NewRowFromBuilder
        ''' builds.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrProductException)
        End Function

        ''' <summary>
        ''' The base call runs first, so untyped RowChanged handlers see the change before the typed
        ''' event fires. e.Action carries values such as Add, Change or Commit.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ProductExceptionRowChanged(Me, New clsRalbetoDtProductExceptionRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductException), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ProductExceptionRowChanging(Me, New clsRalbetoDtProductExceptionRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductException), e.Action))
        End Sub

        ''' <summary>
        ''' By now the row is Deleted. Reading its typed properties in a handler throws
        ''' DeletedRowInaccessibleException, but the Row reference itself is still usable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ProductExceptionRowDeleted(Me, New clsRalbetoDtProductExceptionRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductException), e.Action))
        End Sub

        ''' <summary>
        ''' Fires before the row's state changes, so handlers can still read its column values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ProductExceptionRowDeleting(Me, New clsRalbetoDtProductExceptionRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductException), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes and accepts in one step. The row is dropped entirely rather than
        ''' left in the Deleted state for a later update to send.
        ''' </summary>
        Public Sub RemoveProductExceptionRow(ByVal row As clsRalbetoDrProductException)
            Rows.Remove(row)
        End Sub

    End Class

    Friend Class clsRalbetoDrProductException
        Inherits DataRow

        ''' <summary>
        ''' The owning typed table, cached once so each property can reach its column without a
        ''' cast.
        ''' </summary>
        Private m_dtProductException As clsRalbetoDtProductException

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The base constructor has already set Table from the builder. The cast holds because
            ' only this table's NewRowFromBuilder creates these rows.
            Me.m_dtProductException = CType(Me.Table, clsRalbetoDtProductException)

        End Sub

        Public Property ProductID() As Integer
            Get
                ' CType on DBNull throws InvalidCastException. A fresh row from NewRow holds
                ' DBNull until this column is set, and the same applies to every getter below.
                Return CType(Me(m_dtProductException.ProductIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtProductException.ProductIDColumn) = value
            End Set
        End Property

        Public Property CompanyID() As Integer
            Get
                Return CType(Me(m_dtProductException.CompanyIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(m_dtProductException.CompanyIDColumn) = value
            End Set
        End Property

        Public Property ExceptionPrice() As Decimal
            Get
                Return CType(Me(m_dtProductException.ExceptionPriceColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtProductException.ExceptionPriceColumn) = value
            End Set
        End Property

        Public Property ExceptionStartDate() As Date
            Get
                Return CType(Me(m_dtProductException.ExceptionStartDateColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(m_dtProductException.ExceptionStartDateColumn) = value
            End Set
        End Property

        Public Property ExceptionEndDate() As Date
            Get
                Return CType(Me(m_dtProductException.ExceptionEndDateColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(m_dtProductException.ExceptionEndDateColumn) = value
            End Set
        End Property

        Public Property ExceptionDateRequired() As Boolean
            Get
                Return CType(Me(m_dtProductException.ExceptionDateRequiredColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtProductException.ExceptionDateRequiredColumn) = value
            End Set
        End Property

        Public Property ExceptionActive() As Boolean
            Get
                Return CType(Me(m_dtProductException.ExceptionActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtProductException.ExceptionActiveColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction into the typed row events, so handlers need no
    ''' cast.
    ''' </summary>
    Friend Class clsRalbetoDtProductExceptionRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrProductException
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrProductException, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrProductException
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
''' DataSet that owns one typed ProductException table and rebuilds it after cloning, binary or XML
''' deserialization, and XML reads.
''' </summary>
Friend Class clsRalbetoDsProductException
    Inherits DataSet

    Private dtProductException As clsRalbetoDbProductException.clsRalbetoDtProductException
    ''' <summary>
    ''' The backing field for SchemaSerializationMode. Clone copies it explicitly.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        ' InitClass runs inside BeginInit/EndInit. The handlers are attached afterward, and
        ' SchemaChanged only acts on removals, so building the table does not trigger it.
        MyBase.New()
        MyBase.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        MyBase.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False tells the base not to build the schema itself; the branches below do that.
        MyBase.New(info, context, False)
        ' In binary form the base has already restored the tables. Only the DataSet's table field
        ' is rebound; the table's own column fields are not touched.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' In XML form the schema arrives as a string under the XmlSchema key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With IncludeSchema, the schema is read into a plain DataSet, its ProductException table
        ' is wrapped in the typed table, and the DataSet properties are copied. Merge with
        ' MissingSchemaAction.Add then brings in any further tables, and InitVars rebinds the
        ' fields. Otherwise the schema is read straight into this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("ProductException")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbProductException.clsRalbetoDtProductException(ds.Tables("ProductException")))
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
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, because the data needs the tables
        ' to load into.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ProductException() As clsRalbetoDbProductException.clsRalbetoDtProductException
        Get
            ' Nothing when the schema held no ProductException table or the table has been
            ' removed.
            Return Me.dtProductException
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed only to attach the designer-visibility attribute. It returns the base collection
    ''' unchanged, and Relations below does the same.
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
        ' InitVars rebinds both the table field and its column fields to the clone's copies. The
        ' serialization mode lives in this class's own field, so it is copied by hand.
        Dim cln As clsRalbetoDsProductException = CType(MyBase.Clone, clsRalbetoDsProductException)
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
        ' Same rebuild as the serialization constructor, but Reset first drops the current tables.
        ' Until InitVars runs at the end, the table field still points at the removed table.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("ProductException")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbProductException.clsRalbetoDtProductException(ds.Tables("ProductException")))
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
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written to memory and rewound to position 0. Without the rewind,
        ' XmlSchema.Read would start at the end of the stream and find nothing.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        ' The full form rebinds both the DataSet's table field and the table's column fields.
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The table is looked up by the name InitClass gives it. The Nothing check covers schemas
        ' that lack that table.
        Me.dtProductException = CType(MyBase.Tables("ProductException"), clsRalbetoDbProductException.clsRalbetoDtProductException)
        If (initTable = True) Then
            If (Not (Me.dtProductException) Is Nothing) Then
                Me.dtProductException.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' The DataSet name and namespace set here are the ones GetSchemaSerializable writes and
        ' GetTypedDataSetSchema compares.
        Me.DataSetName = "ProductException"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProductException.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtProductException = New clsRalbetoDbProductException.clsRalbetoDtProductException()
        MyBase.Tables.Add(Me.dtProductException)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeProductException() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
        If (e.Action = CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Schema.XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsRalbetoDsProductException = New clsRalbetoDsProductException()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext()
                    schema = CType(schemas.Current, XmlSchema)
                    ' s2 is emptied and reused for each candidate schema in the namespace.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas whose serialized lengths differ cannot be identical, so the byte
                    ' comparison is skipped for them.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte or at the end of s1. For two 200-byte
                        ' streams that differ at byte 50, Position ends short of 200, so the next
                        ' candidate is tried.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs even on the early Return, so both streams are closed on every exit from the
                ' Try.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when no schema for the namespace exists yet or none matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Same signature as the table's delegate, declared at DataSet level for handlers of the typed
    ''' row events.
    ''' </summary>
    Public Delegate Sub ProductExceptionRowChangeEventHandler(ByVal sender As Object, _
            ByVal e As clsRalbetoDbProductException.clsRalbetoDtProductExceptionRowChangeEventArgs)

End Class
