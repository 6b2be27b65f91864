' Wraps the OrderTemplatesDetails table in a DataSet subclass so callers reach it through a typed
' property rather than a lookup by name. Construction, binary or XML deserialization, cloning and
' XML reading each finish through InitVars. InitVars points the cached table field at the table
' named OrderTemplatesDetails in the base Tables collection. Handlers on the Tables and Relations
' collections call InitVars again after any removal, so the field is cleared when its table leaves
' the set. SchemaSerializationMode decides whether incoming XML rebuilds the typed table from an
' embedded schema or is read straight into the set.
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Friend Class clsRalbetoDsOrderTemplatesDetails
    Inherits DataSet

  ''' <summary>
  ''' Cached reference to the typed table; it holds Nothing whenever Tables has no entry under that
  ''' name.
  ''' </summary>
  Private dtOrderTemplatesDetails As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails

  ''' <summary>
  ''' Backing value for the SchemaSerializationMode override; Clone copies it by hand because the
  ''' base class does not know about this field.
  ''' </summary>
  Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Sub New()
    MyBase.New()
    ' BeginInit and EndInit bracket the setup, and the handlers are attached only after InitClass
    ' has added the table.
    Me.BeginInit()
    Me.InitClass()
    Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
    AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
    Me.EndInit()
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    ' Passing False asks the base constructor not to build the schema, because the code below does
    ' it.
    MyBase.New(info, context, False)
    ' For binary input the base constructor has already restored the tables, so only the field is
    ' re-pointed; InitVars(False) skips the table's own InitVars.
    If (Me.IsBinarySerialized(info, context) = True) Then
      Me.InitVars(False)
      Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
      AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
      AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
      Return
    End If
    ' In XML form the schema arrives as a string stored under the XmlSchema key.
    Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
    ' With IncludeSchema the schema goes into a scratch DataSet, and its OrderTemplatesDetails
    ' table is wrapped in the typed table class before the set-level settings are copied. Merge
    ' with MissingSchemaAction.Add then brings over any other tables.
    If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
      Dim ds As DataSet = New DataSet()
      ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
      If (Not (ds.Tables("OrderTemplatesDetails")) Is Nothing) Then
        MyBase.Tables.Add(New clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails(ds.Tables("OrderTemplatesDetails")))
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
    ' This loads the row data and must run after either branch has created the schema.
    Me.GetSerializationData(info, context)
    Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
    AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
  End Sub

  <System.ComponentModel.Browsable(False), _
   System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
  Public ReadOnly Property OrderTemplatesDetails() As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
    Get
      ' Returns Nothing if the table was removed or was absent from a deserialized schema.
      Return Me.dtOrderTemplatesDetails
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
    ' Rebuilds the default table and settings inside an init bracket, like the public constructor
    ' but without attaching the schema handlers.
    Me.BeginInit()
    Me.InitClass()
    Me.EndInit()
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Overrides Function Clone() As System.Data.DataSet
    Dim cln As clsRalbetoDsOrderTemplatesDetails = CType(MyBase.Clone, clsRalbetoDsOrderTemplatesDetails)
    ' The copy's field must be re-pointed at the table inside the copy's own collection.
    cln.InitVars()
    cln.SchemaSerializationMode = Me.SchemaSerializationMode
    Return cln
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Function ShouldSerializeTables() As Boolean
    ' Returning False stops designer serialization from persisting the Tables collection.
    Return False
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Function ShouldSerializeRelations() As Boolean
    Return False
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
    If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
      ' Reset empties the set first, so the typed table added below is in place before Merge
      ' brings in the rest.
      Me.Reset()
      Dim ds As DataSet = New DataSet()
      ds.ReadXml(reader)
      If (Not (ds.Tables("OrderTemplatesDetails")) Is Nothing) Then
        MyBase.Tables.Add(New clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails(ds.Tables("OrderTemplatesDetails")))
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
      ' Without an included schema the XML is read into the existing tables, and InitVars then
      ' refreshes the field.
      Me.ReadXml(reader)
      Me.InitVars()
    End If
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
    Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
    Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
    ' The stream must be rewound to 0, or Read would start after the bytes that were just written.
    stream.Position = 0
    Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Friend Overloads Sub InitVars()
    ' This default form also lets the table refresh its own column fields.
    Me.InitVars(True)
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Friend Overloads Sub InitVars(ByVal initTable As Boolean)
    ' CType yields Nothing when no table has this name, and throws if a table of this name is some
    ' other class.
    Me.dtOrderTemplatesDetails = CType(MyBase.Tables("OrderTemplatesDetails"), clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails)
    If (initTable = True) Then
      If (Not (Me.dtOrderTemplatesDetails) Is Nothing) Then
        Me.dtOrderTemplatesDetails.InitVars()
      End If
    End If
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitClass()
    ' These defaults are the values that the deserialization paths later overwrite from the
    ' incoming schema.
    Me.DataSetName = "OrderTemplatesDetails"
    Me.Prefix = ""
    Me.Namespace = "http://tempuri.org/OrderTemplatesDetails.xsd"
    Me.EnforceConstraints = True
    Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    Me.dtOrderTemplatesDetails = New clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails()
    MyBase.Tables.Add(Me.dtOrderTemplatesDetails)
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Function ShouldSerializeOrderTemplatesDetails() As Boolean
    Return False
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
    ' Only removals matter; after one, the field takes whatever remains under the table name,
    ' which is Nothing if the table itself was removed.
    If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
      Me.InitVars()
    End If
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
    ' Returns a complex type holding an xs:any for this set's namespace and makes sure the set's
    ' own schema is in xs.
    Dim ds As clsRalbetoDsOrderTemplatesDetails = New clsRalbetoDsOrderTemplatesDetails()
    Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
    Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
    Dim any As XmlSchemaAny = New XmlSchemaAny()
    any.Namespace = ds.Namespace
    sequence.Items.Add(any)
    type.Particle = sequence
    Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
    ' Each schema already in xs for the same target namespace is written out and compared byte by
    ' byte with this one. An identical match returns early so the schema is not added twice.
    If xs.Contains(dsSchema.TargetNamespace) Then
      Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
      Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
      Try
        Dim schema As XmlSchema = Nothing
        dsSchema.Write(s1)
        Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
        Do While schemas.MoveNext
          schema = CType(schemas.Current, XmlSchema)
          s2.SetLength(0)
          schema.Write(s2)
          If (s1.Length = s2.Length) Then
            s1.Position = 0
            s2.Position = 0

            ' Stops at the first byte that differs. Because the lengths were checked as equal
            ' above, reaching the end of s1 means every byte matched.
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
    ' Reached when no byte-identical schema exists, including when a different schema shares the
    ' namespace; this schema is then added alongside it.
    xs.Add(dsSchema)
    Return type
  End Function

  ''' <summary>
  ''' Handler signature for row-change events that carry the typed table's row-change event args.
  ''' </summary>
  Public Delegate Sub OrderTemplatesDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetailsRowChangeEventArgs)

End Class
