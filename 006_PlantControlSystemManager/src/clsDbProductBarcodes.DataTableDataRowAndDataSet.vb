' Defines a typed ADO.NET data set holding one table of product barcode rows: a product code, a
' Long barcode value, a supplier and an optional supplier code. The table class builds its columns
' and creates rows of the typed row class, whose properties read and write those columns through a
' reference to the owning table cached when the row is built. Row change and delete notifications
' from the base table are re-raised as typed events carrying a typed event-args object. The data
' set class creates or restores that table from code, binary or XML serialization, and keeps its
' cached table field in step with the Tables collection through InitVars.
Partial Class clsDbProductBarcodes

    Partial Class clsDtProductBarcodes
        Inherits Global.System.Data.TypedTableBase(Of clsDrProductBarcodes)

        ''' <summary>
        ''' Adds the four columns in a fixed order, so their ordinals are 0 to 3 as written here.
        ''' Only the supplier-code column accepts DBNull; the other three reject a null value when
        ''' it is assigned. MappingType.Element makes each column appear as a child element when the
        ''' table is written to XML.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldProductCode = New Global.System.Data.DataColumn(FieldNamefldProductCode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProductCode.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductCode)
            Me.m_dcfldProductAltBarcodes = New Global.System.Data.DataColumn(FieldNamefldProductAltBarcodes, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProductAltBarcodes.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductAltBarcodes)
            Me.m_dcfldProductAltSupplier = New Global.System.Data.DataColumn(FieldNamefldProductAltSupplier, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProductAltSupplier.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductAltSupplier)
            Me.m_dcfldProductAltSupplierCode = New Global.System.Data.DataColumn(FieldNamefldProductAltSupplierCode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProductAltSupplierCode.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldProductAltSupplierCode)
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder below, so the cast always succeeds. The returned
        ''' row is detached and has to be added to Rows before it belongs to the table.
        ''' </summary>
        Public Function NewProductBarcodesRow() As clsDrProductBarcodes
            Return CType(Me.NewRow, clsDrProductBarcodes)
        End Function

        ''' <summary>
        ''' Called by the base table whenever it needs a row instance, which is what makes every row
        ''' in this table a clsDrProductBarcodes.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrProductBarcodes(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrProductBarcodes)
        End Function

        ''' <summary>
        ''' The base call runs first so the untyped RowChanged event fires before the typed one. The
        ''' typed event is raised only when a handler is attached, tested through the hidden backing
        ''' field Visual Basic creates for the event. The same pattern repeats in the three
        ''' overrides below.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ProductBarcodesRowChangedEvent) Is Nothing) Then
                RaiseEvent ProductBarcodesRowChanged(Me, New clsDtProductBarcodesRowChangeEventArgs(CType(e.Row, clsDrProductBarcodes), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ProductBarcodesRowChangingEvent) Is Nothing) Then
                RaiseEvent ProductBarcodesRowChanging(Me, New clsDtProductBarcodesRowChangeEventArgs(CType(e.Row, clsDrProductBarcodes), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ProductBarcodesRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProductBarcodesRowDeleted(Me, New clsDtProductBarcodesRowChangeEventArgs(CType(e.Row, clsDrProductBarcodes), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ProductBarcodesRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProductBarcodesRowDeleting(Me, New clsDtProductBarcodesRowChangeEventArgs(CType(e.Row, clsDrProductBarcodes), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once rather than marking it deleted,
        ''' so an adapter update will not see it as a deletion.
        ''' </summary>
        Public Sub RemoveProductBarcodesRow(ByVal row As clsDrProductBarcodes)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub ProductBarcodesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProductBarcodesRowChangeEventArgs)

    End Class

    Class clsDrProductBarcodes
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Cached once in the constructor; a row never moves to another table, so the reference
        ''' stays valid for the row's lifetime.
        ''' </summary>
        Private m_dtProductBarcodes As clsDbProductBarcodes.clsDtProductBarcodes

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already attached the row to its table, so Me.Table is set here; the
            ' cast requires that table to be a clsDtProductBarcodes.
            Me.m_dtProductBarcodes = CType(Me.Table, clsDbProductBarcodes.clsDtProductBarcodes)
        End Sub

        Public Property fldProductCode() As String
            Get
                Return CType(Me(Me.m_dtProductBarcodes.fldProductCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtProductBarcodes.fldProductCodeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Boxed as Long in the row; for example assigning 5012345678900 stores that value
        ''' unchanged, and reading a non-null value casts it back without conversion.
        ''' </summary>
        Public Property fldProductAltBarcodes() As Long
            Get
                Return CType(Me(Me.m_dtProductBarcodes.fldProductAltBarcodesColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtProductBarcodes.fldProductAltBarcodesColumn) = value
            End Set
        End Property

        Public Property fldProductAltSupplier() As String
            Get
                Return CType(Me(Me.m_dtProductBarcodes.fldProductAltSupplierColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtProductBarcodes.fldProductAltSupplierColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The one nullable column, so its getter guards against DBNull: CType of DBNull to String
        ''' throws InvalidCastException, which is rethrown as a StrongTypingException. Call
        ''' IsfldProductAltSupplierCodeNull first to avoid the exception.
        ''' </summary>
        Public Property fldProductAltSupplierCode() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProductBarcodes.fldProductAltSupplierCodeColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldProductAltSupplierCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtProductBarcodes.fldProductAltSupplierCodeColumn) = value
            End Set
        End Property

        Public Function IsfldProductAltSupplierCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtProductBarcodes.fldProductAltSupplierCodeColumn)
        End Function

        ''' <summary>
        ''' Assigning DBNull is the only way to clear this column; setting the property to Nothing
        ''' goes through the indexer instead.
        ''' </summary>
        Public Sub SetfldProductAltSupplierCodeNull()
            Me(Me.m_dtProductBarcodes.fldProductAltSupplierCodeColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the row and the DataRowAction captured when the typed event was raised, so handlers
    ''' can tell an add, change, delete or commit apart.
    ''' </summary>
    Class clsDtProductBarcodesRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrProductBarcodes

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrProductBarcodes, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrProductBarcodes
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class

Class clsDsProductBarcodes
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Cached reference to the table named "ProductBarcodes"; InitVars refreshes it and it is
    ''' Nothing whenever no table by that name is present.
    ''' </summary>
    Private dtProductBarcodes As clsDbProductBarcodes.clsDtProductBarcodes

    ''' <summary>
    ''' Backing field for the overridden SchemaSerializationMode property below, which stores the
    ''' value here and nowhere else.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket the setup so the schema is built as one initialization.
        ' The handlers are attached only after InitClass, so adding the table there does not run
        ' SchemaChanged.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' The third argument tells the base constructor not to build a schema of its own, leaving
        ' this constructor to restore it.
        MyBase.New(info, context, False)
        ' With binary serialization the base has already restored the tables, so InitVars(False)
        ' only rebinds the cached field without reinitialising the table.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The XML path: the schema string is read first, then the data is loaded by
        ' GetSerializationData below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' The schema is loaded into a plain DataSet, its ProductBarcodes table is wrapped in
            ' the typed table class, the data set settings are copied across, and Merge with
            ' MissingSchemaAction.Add brings in any other tables before the cached field is
            ' rebound.
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("ProductBarcodes")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbProductBarcodes.clsDtProductBarcodes(ds.Tables("ProductBarcodes")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' When the schema is excluded it is read straight into this instance.
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The base clone copies the schema but not the cached table field, so InitVars rebinds it
        ' to the cloned table. The serialization mode is copied explicitly so the clone reports
        ' the same mode as the source.
        Dim cln As clsDsProductBarcodes = CType(MyBase.Clone, clsDsProductBarcodes)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("ProductBarcodes")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbProductBarcodes.clsDtProductBarcodes(ds.Tables("ProductBarcodes")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' The schema is written to memory and parsed back as an XmlSchema; the position has to be
        ' reset to 0 or the reader would start at the end of the stream and find nothing.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Looks the table up by name, so the typed table must carry the name "ProductBarcodes". A
        ' missing table leaves the field Nothing and skips table initialisation.
        Me.dtProductBarcodes = CType(MyBase.Tables("ProductBarcodes"), clsDbProductBarcodes.clsDtProductBarcodes)
        If (initTable = True) Then
            If (Not (Me.dtProductBarcodes) Is Nothing) Then
                Me.dtProductBarcodes.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "ProductBarcodes"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProductBarcodes.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtProductBarcodes = New clsDbProductBarcodes.clsDtProductBarcodes()
        MyBase.Tables.Add(Me.dtProductBarcodes)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeProductBarcodes() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsProductBarcodes = New clsDsProductBarcodes()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                ' Each schema already registered under the same target namespace is written out
                ' and compared byte by byte with this data set's schema.
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Differing lengths skip the byte comparison; otherwise the loop stops at the
                    ' first byte that differs or at the end of s1, and reaching the end returns
                    ' the type without adding a second copy.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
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
        ' Reached when no registered schema matched, or when the namespace was not yet in the set.
        xs.Add(dsSchema)
        Return type
    End Function

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ProductBarcodes() As clsDbProductBarcodes.clsDtProductBarcodes
        Get
            Return Me.dtProductBarcodes
        End Get
    End Property

    <Global.System.ComponentModel.BrowsableAttribute(True), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    Public Delegate Sub ProductBarcodesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbProductBarcodes.clsDtProductBarcodesRowChangeEventArgs)

End Class
