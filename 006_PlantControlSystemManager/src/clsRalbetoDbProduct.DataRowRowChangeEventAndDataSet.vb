' Holds a typed DataSet for a single product table. The nested row class reads and writes its
' columns through typed properties, with IsXxxNull/SetXxxNull pairs for columns that may hold
' DBNull, and an event-args class pairs a row with its DataRowAction. The DataSet builds its
' "Product" table in InitClass between BeginInit and EndInit. It keeps a cached reference to that
' table, and InitVars must refresh it after cloning, deserialization, XML reads or table removal.
' Both serialization paths rebuild the table from a schema held in a plain DataSet, wrap it in the
' typed table class and merge the data in.
Partial Friend NotInheritable Class clsRalbetoDbProduct

    Partial Friend Class clsRalbetoDrProduct
        Inherits DataRow

        ''' <summary>
        ''' Checks for DBNull without going through a typed getter, which would throw; call it
        ''' before reading the value.
        ''' </summary>
        Public Function IsProductCustomText4Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductCustomText4Column)
        End Function

        Public Sub SetProductCustomText4Null()
            ' Writing DBNull through the row indexer is how the column is cleared, since the typed
            ' property only accepts a String.
            Me(Me.m_dtProduct.ProductCustomText4Column) = System.Convert.DBNull
        End Sub

        Public Property ProductCustomText5() As String
            Get
                ' Casting DBNull.Value to String raises InvalidCastException, which is rethrown as
                ' StrongTypingException with the original as inner exception.
                Try
                    Return CType(Me(Me.m_dtProduct.ProductCustomText5Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductCustomText5' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Assigning through the DataRow indexer applies the column's type conversion and
                ' constraints and raises the table's row change events.
                Me(Me.m_dtProduct.ProductCustomText5Column) = value
            End Set
        End Property

        ''' <summary>
        ''' Pairs with ProductCustomText5 so callers can test for null before the getter throws.
        ''' </summary>
        Public Function IsProductCustomText5Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductCustomText5Column)
        End Function

        Public Sub SetProductCustomText5Null()
            Me(Me.m_dtProduct.ProductCustomText5Column) = System.Convert.DBNull
        End Sub

        Public Property ProductReplacementCode1() As String
            Get
                Try
                    ' Same guard pattern as the other text columns: a null value surfaces as
                    ' StrongTypingException, not as Nothing.
                    Return CType(Me(Me.m_dtProduct.ProductReplacementCode1Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductReplacementCode1' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtProduct.ProductReplacementCode1Column) = value
            End Set
        End Property

        Public Function IsProductReplacementCode1Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductReplacementCode1Column)
        End Function

        ''' <summary>
        ''' Clears the column to DBNull; afterwards IsProductReplacementCode1Null returns True and
        ''' the getter throws.
        ''' </summary>
        Public Sub SetProductReplacementCode1Null()
            Me(Me.m_dtProduct.ProductReplacementCode1Column) = System.Convert.DBNull
        End Sub

        Public Property ProductReplacementCode2() As String
            Get
                Try
                    ' A DBNull value fails the cast and is reported as StrongTypingException.
                    Return CType(Me(Me.m_dtProduct.ProductReplacementCode2Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductReplacementCode2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtProduct.ProductReplacementCode2Column) = value
            End Set
        End Property

        Public Function IsProductReplacementCode2Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductReplacementCode2Column)
        End Function

        Public Sub SetProductReplacementCode2Null()
            Me(Me.m_dtProduct.ProductReplacementCode2Column) = System.Convert.DBNull
        End Sub

        Public Property ProductMinPrice() As Decimal
            Get
                Try
                    ' Decimal has no null form, so a null price throws instead of reading as 0;
                    ' check IsProductMinPriceNull first.
                    Return CType(Me(Me.m_dtProduct.ProductMinPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductMinPrice' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' The Decimal is boxed into the row, so this setter can never store null; use
                ' SetProductMinPriceNull for that.
                Me(Me.m_dtProduct.ProductMinPriceColumn) = value
            End Set
        End Property

        Public Function IsProductMinPriceNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductMinPriceColumn)
        End Function

        Public Sub SetProductMinPriceNull()
            Me(Me.m_dtProduct.ProductMinPriceColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the affected typed row and the action (add, change, delete and so on) to handlers
    ''' declared with ProductRowChangeEventHandler.
    ''' </summary>
    Friend Class clsRalbetoDtProductRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Set once in the constructor and exposed read-only through Row.
        ''' </summary>
        Private eventRow As clsRalbetoDrProduct

        ''' <summary>
        ''' Set once in the constructor and exposed read-only through Action.
        ''' </summary>
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrProduct, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrProduct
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
''' Typed DataSet whose only table is named "Product", reached through the Product property.
''' </summary>
Friend Class clsRalbetoDsProduct
    Inherits DataSet

    ''' <summary>
    ''' Cached typed reference to Tables("Product"), refreshed by InitVars; it is Nothing while no
    ''' table of that name exists.
    ''' </summary>
    Private dtProduct As clsRalbetoDbProduct.clsRalbetoDtProduct

    ''' <summary>
    ''' Kept in a field because the property is overridden; Clone copies it explicitly.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket the table creation so the schema is built as one
        ' initialization step.
        Me.BeginInit()
        Me.InitClass()
        ' Handlers are attached after InitClass, so they react only to later changes in tables or
        ' relations.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' False tells the base constructor not to build the schema, because the branches below do
        ' that themselves.
        MyBase.New(info, context, False)
        ' In binary form the base has already restored the tables, so InitVars(False) only rebinds
        ' the cached field and does not re-initialize the table's columns.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' In XML form the schema arrives as a string stored under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' The schema is loaded into a throwaway plain DataSet first, so the "Product" table can be
        ' rebuilt as the typed class before its settings are copied and the rest is merged in.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Product")) Is Nothing) Then
                Me.Tables.Add(New clsRalbetoDbProduct.clsRalbetoDtProduct(ds.Tables("Product")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add brings in any tables or columns in the schema that the typed
            ' DataSet does not declare.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' When the schema is not included in the stream, it is read straight into this
            ' instance.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is restored only after the schema exists, because it needs the tables to load
        ' into.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Product() As clsRalbetoDbProduct.clsRalbetoDtProduct
        Get
            ' Returns the cached field, so it is only current if InitVars ran after the last
            ' schema change.
            Return Me.dtProduct
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed only to attach the Hidden attribute; it returns the base collection unchanged.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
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
    Public Overrides Function Clone() As System.Data.DataSet
        ' The base clone copies the schema, but the clone's cached table field and the mode field
        ' must be set again by hand.
        Dim cln As clsRalbetoDsProduct = CType(MyBase.Clone, clsRalbetoDsProduct)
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
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Reset empties the DataSet first; otherwise adding a second table named "Product" would
        ' raise DuplicateNameException.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Product")) Is Nothing) Then
                Me.Tables.Add(New clsRalbetoDbProduct.clsRalbetoDtProduct(ds.Tables("Product")))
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
            ' Without an embedded schema, the XML is read into the existing typed tables and the
            ' cached field is then refreshed.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream at its end, so it is rewound before XmlSchema.Read parses
        ' it.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType on Nothing yields Nothing; a "Product" table that is not of the typed class would
        ' fail this cast.
        Me.dtProduct = CType(Me.Tables("Product"), clsRalbetoDbProduct.clsRalbetoDtProduct)
        If (initTable = True) Then
            If (Not (Me.dtProduct) Is Nothing) Then
                ' Lets the table rebind its own cached column references after its schema was
                ' replaced.
                Me.dtProduct.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Defines the DataSet name, namespace and constraint setting that get written into
        ' serialized schemas.
        Me.DataSetName = "Product"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Product.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtProduct = New clsRalbetoDbProduct.clsRalbetoDtProduct()
        Me.Tables.Add(Me.dtProduct)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeProduct() As Boolean
        ' Keeps the Product property out of designer serialization, as ShouldSerializeTables does
        ' for the collection.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter: after one, the cached dtProduct may point at a detached table, and
        ' InitVars resets it, to Nothing if "Product" is gone.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' Builds a complex type that wraps an xs:any in this DataSet's namespace and makes sure
        ' the DataSet's schema is present in the set xs.
        Dim ds As clsRalbetoDsProduct = New clsRalbetoDsProduct()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Existing schemas with the same target namespace are compared byte for byte with this one
        ' in serialized form, so an identical schema is not added twice.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Unequal lengths rule out a match at once; only same-length schemas are
                    ' compared byte by byte.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte. With two 500-byte streams that match
                        ' fully, s1.Position reaches 500, equal to its Length, and the type is
                        ' returned without adding anything.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs even on the early Return inside the loop, so both memory streams are always
                ' closed.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when no identical schema was found or the namespace was absent from the set.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler signature for row events that carry the typed row together with its DataRowAction.
    ''' </summary>
    Public Delegate Sub ProductRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbProduct.clsRalbetoDtProductRowChangeEventArgs)

End Class
