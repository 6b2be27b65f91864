''' <summary>
''' Holds the unit-of-measure table in a typed DataSet and keeps a cached reference to that table
''' valid across construction, cloning, binary or XML deserialization and table removal. The
''' parameterless constructor builds the schema through InitClass. The deserializing constructor and
''' ReadXmlSerializable either rebuild the table from an embedded schema and merge it in, or read
''' the schema straight into this instance. Every path then calls InitVars to refresh the cached
''' reference. A SchemaChanged handler on the table and relation collections refreshes it again
''' whenever something is removed. GetTypedDataSetSchema adds this schema to an XmlSchemaSet unless
''' a byte-identical schema is already there for the same namespace.
''' </summary>
Friend Class clsRalbetoDsUnitOfMeasure
  Inherits DataSet
  
  ''' <summary>
  ''' This holds the table named "UnitOfMeasure". InitVars refreshes it, and it becomes Nothing if
  ''' that table is removed or missing after deserialization.
  ''' </summary>
  Private dtUnitOfMeasure As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure
  
  Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
  
  <System.Diagnostics.DebuggerStepThrough()> _
Public Sub New()
  MyBase.New
  ' InitClass runs between BeginInit and EndInit so the schema is set up as one initialization.
  Me.BeginInit
  Me.InitClass
  Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
  ' One handler serves both collections, and it acts only on removals.
  AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
  AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
  Me.EndInit
End Sub

<System.Diagnostics.DebuggerStepThrough()> _
Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
  ' Passing False stops the base constructor from building the schema, because the code below
  ' builds it on each branch.
  MyBase.New(info, context, false)
  If (Me.IsBinarySerialized(info, context) = true) Then
    ' In binary form the base has already restored the tables, so only the dataset's cached field
    ' is rebound, and the table's own column fields are left as they are.
    Me.InitVars(false)
    Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
    AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
    Return
  End If
  ' The "XmlSchema" entry holds the schema as text. The branches below use it either to rebuild
  ' the typed table or to read it directly.
  Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)),String)
  If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
    Dim ds As DataSet = New DataSet()
    ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
    If (Not (ds.Tables("UnitOfMeasure")) Is Nothing) Then
      ' The plain table read from the schema is wrapped in the typed class before it is added, so
      ' the cast in InitVars later succeeds.
      MyBase.Tables.Add(New clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure(ds.Tables("UnitOfMeasure")))
    End If
    Me.DataSetName = ds.DataSetName
    Me.Prefix = ds.Prefix
    Me.Namespace = ds.Namespace
    Me.Locale = ds.Locale
    Me.CaseSensitive = ds.CaseSensitive
    Me.EnforceConstraints = ds.EnforceConstraints
    ' Merge with MissingSchemaAction.Add brings in anything else the schema defines that this
    ' dataset lacks. Passing False means incoming values are not preserved over existing ones.
    Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
    Me.InitVars
  Else
    Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
  End If
  ' Row data is loaded only after the schema is in place, because it must match the columns.
  Me.GetSerializationData(info, context)
  Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
  AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
  AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
End Sub

<System.ComponentModel.Browsable(false),  _
 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
 Public ReadOnly Property UnitOfMeasure() As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure
  Get
    ' This can be Nothing if the table was removed or was absent from deserialized data.
    Return Me.dtUnitOfMeasure
  End Get
End Property

<System.ComponentModel.BrowsableAttribute(true),  _
 System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
Public Overrides Property SchemaSerializationMode As SchemaSerializationMode
  Get
    Return Me._schemaSerializationMode
  End Get
  Set
    Me._schemaSerializationMode = value
  End Set
End Property

<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
Public Shadows ReadOnly Property Tables() As DataTableCollection
  Get
    Return MyBase.Tables
  End Get
End Property

<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
Public Shadows ReadOnly Property Relations() As DataRelationCollection
  Get
    Return MyBase.Relations
  End Get
End Property

<System.Diagnostics.DebuggerStepThrough()>  _
Protected Overrides Sub InitializeDerivedDataSet()
  ' This rebuilds the default schema on the current instance, using the same bracketed InitClass
  ' call as the parameterless constructor.
  Me.BeginInit
  Me.InitClass
  Me.EndInit
End Sub

<System.Diagnostics.DebuggerStepThrough()>  _
Public Overrides Function Clone() As DataSet
  ' The base Clone copies tables but not the cached field or this class's serialization mode, so
  ' both are set on the copy here.
  Dim cln As clsRalbetoDsUnitOfMeasure = CType(MyBase.Clone,clsRalbetoDsUnitOfMeasure)
  cln.InitVars
  cln.SchemaSerializationMode = Me.SchemaSerializationMode
  Return cln
End Function

<System.Diagnostics.DebuggerStepThrough()>  _
Protected Overrides Function ShouldSerializeTables() As Boolean
  Return false
End Function

<System.Diagnostics.DebuggerStepThrough()>  _
Protected Overrides Function ShouldSerializeRelations() As Boolean
  Return false
End Function

<System.Diagnostics.DebuggerStepThrough()>  _
Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
  If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
    ' Reset clears the existing tables first, so the typed table is rebuilt only from what the
    ' reader supplies.
    Me.Reset
    Dim ds As DataSet = New DataSet()
    ds.ReadXml(reader)
    If (Not (ds.Tables("UnitOfMeasure")) Is Nothing) Then
      MyBase.Tables.Add(New clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure(ds.Tables("UnitOfMeasure")))
    End If
    Me.DataSetName = ds.DataSetName
    Me.Prefix = ds.Prefix
    Me.Namespace = ds.Namespace
    Me.Locale = ds.Locale
    Me.CaseSensitive = ds.CaseSensitive
    Me.EnforceConstraints = ds.EnforceConstraints
    Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
    Me.InitVars
  Else
    ' Without an embedded schema the XML is read straight into this dataset, and then the cached
    ' field is rebound.
    Me.ReadXml(reader)
    Me.InitVars
  End If
End Sub

<System.Diagnostics.DebuggerStepThrough()>  _
Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
  Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
  Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
  ' The stream must be rewound after writing, or reading would start at the end and find no
  ' schema.
  stream.Position = 0
  Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
End Function

<System.Diagnostics.DebuggerStepThrough()>  _
Friend Overloads Sub InitVars()
  Me.InitVars(true)
End Sub

<System.Diagnostics.DebuggerStepThrough()>  _
Friend Overloads Sub InitVars(ByVal initTable As Boolean)
  ' A missing table gives Nothing, while a table with this name that is not the typed class makes
  ' the cast throw.
  Me.dtUnitOfMeasure = CType(MyBase.Tables("UnitOfMeasure"),clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure)
  ' Only the binary-deserialization path passes False. It skips the table's InitVars because that
  ' table was restored with its columns already bound.
  If (initTable = true) Then
    If (Not (Me.dtUnitOfMeasure) Is Nothing) Then
      Me.dtUnitOfMeasure.InitVars
    End If
  End If
End Sub

<System.Diagnostics.DebuggerStepThrough()>  _
Private Sub InitClass()
  Me.DataSetName = "UnitOfMeasure"
  Me.Prefix = ""
  Me.Namespace = "http://tempuri.org/UnitOfMeasure.xsd"
  Me.EnforceConstraints = true
  Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
  ' The dataset holds exactly one table when built this way.
  Me.dtUnitOfMeasure = New clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasure()
  MyBase.Tables.Add(Me.dtUnitOfMeasure)
End Sub

<System.Diagnostics.DebuggerStepThrough()>  _
Private Function ShouldSerializeUnitOfMeasure() As Boolean
  ' Returning False keeps the designer from serializing the UnitOfMeasure property.
  Return false
End Function

<System.Diagnostics.DebuggerStepThrough()>  _
Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
  ' Additions are ignored. After a removal, InitVars sets the cached field to Nothing so it does
  ' not point at a detached table.
  If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
    Me.InitVars
  End If
End Sub

<System.Diagnostics.DebuggerStepThrough()>  _
Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
  Dim ds As clsRalbetoDsUnitOfMeasure = New clsRalbetoDsUnitOfMeasure()
  ' The returned type is a sequence with one wildcard element in the dataset's namespace, and the
  ' real schema is supplied through the set.
  Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
  Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
  Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
  any.Namespace = ds.Namespace
  sequence.Items.Add(any)
  type.Particle = sequence
  Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
  If xs.Contains(dsSchema.TargetNamespace) Then
    Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
    Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
    Try 
      Dim schema As System.Xml.Schema.XmlSchema = Nothing
      dsSchema.Write(s1)
      Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
      Do While schemas.MoveNext
        schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
        s2.SetLength(0)
        schema.Write(s2)
        ' Only schemas of equal length are compared byte by byte. The inner loop stops at the
        ' first mismatch, so s1 reaches its end only when all bytes match. For example, two
        ' identical 500-byte schemas return without adding a duplicate.
        If (s1.Length = s2.Length) Then
          s1.Position = 0
          s2.Position = 0
          
          Do While ((s1.Position <> s1.Length)  _
                      AndAlso (s1.ReadByte = s2.ReadByte))
          Loop
          If (s1.Position = s1.Length) Then
            Return type
          End If
        End If
        
      Loop
    Finally
      If (Not (s1) Is Nothing) Then
        s1.Close
      End If
      If (Not (s2) Is Nothing) Then
        s2.Close
      End If
    End Try
  End If
  ' This is reached when the namespace is new or no stored schema matches byte for byte.
  xs.Add(dsSchema)
  Return type
End Function
Public Delegate Sub UnitOfMeasureRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbUnitOfMeasure.clsRalbetoDtUnitOfMeasureRowChangeEventArgs)
End Class
