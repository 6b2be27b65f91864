' Provides the data container for a single "Orders" table: an event-argument type carrying a
' changed Orders row and its DataRowAction, a DataSet subclass that builds, caches and restores
' that table, and null helpers for the OrderIsFromStore column on each row. The DataSet keeps a
' typed reference to its Orders table in a field and refreshes it through InitVars whenever the
' table set is rebuilt, cloned, read from XML or has a member removed. Deserialization and XML
' reading follow one pattern: the schema is established first, the Orders table is wrapped in the
' typed table class, and only then is row data loaded. A shared helper publishes the schema into
' an XmlSchemaSet without adding a byte-identical duplicate.
Partial Friend NotInheritable Class clsRalbetoDbOrders

  Friend Class clsRalbetoDtOrdersRowChangeEventArgs
    Inherits EventArgs
    Private eventRow As clsRalbetoDrOrders
    Private eventAction As DataRowAction
    ''' <summary>
    ''' The constructor stores the row and the action as given, and the two read-only properties
    ''' return them unchanged.
    ''' </summary>
    Public Sub New(ByVal row As clsRalbetoDrOrders, ByVal action As DataRowAction)
      Me.eventRow = row
      Me.eventAction = action
    End Sub
    Public ReadOnly Property Row() As clsRalbetoDrOrders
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
''' A DataSet that holds one typed Orders table. Code reaches that table through the dtOrders field,
''' which InitVars keeps pointing at whatever Tables("Orders") currently holds.
''' </summary>
Friend Class clsRalbetoDsOrders
  Inherits DataSet

  ''' <summary>
  ''' This is a cached typed reference to Tables("Orders"). It is Nothing when no table of that name
  ''' exists.
  ''' </summary>
  Private dtOrders As clsRalbetoDbOrders.clsRalbetoDtOrders

  Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Sub New()
    MyBase.New()
    ' BeginInit and EndInit bracket the schema setup in InitClass. The handlers are attached
    ' afterwards so that removing a table or relation later re-binds the cached field.
    Me.BeginInit()
    Me.InitClass()
    Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
    AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    Me.EndInit()
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    ' Passing False stops the base class from building the schema itself, so this constructor
    ' chooses how to rebuild it.
    MyBase.New(info, context, False)
    ' In binary form the base has already restored the tables, so only the field is re-bound.
    ' InitVars(False) skips re-initialising the table's column references, and the early return
    ' skips the XML schema path.
    If (Me.IsBinarySerialized(info, context) = True) Then
      Me.InitVars(False)
      Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
      AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
      AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
      Return
    End If
    Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
    ' With IncludeSchema, the schema is loaded into a plain DataSet and its Orders table is
    ' wrapped in the typed class. The DataSet properties are copied, and then Merge with
    ' MissingSchemaAction.Add brings in any further tables. Otherwise the schema is read straight
    ' into this instance.
    If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
      Dim ds As DataSet = New DataSet()
      ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
      If (Not (ds.Tables("Orders")) Is Nothing) Then
        Me.Tables.Add(New clsRalbetoDbOrders.clsRalbetoDtOrders(ds.Tables("Orders")))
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
      Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
    End If
    ' Row data is loaded only after the schema exists, so this call must stay after the branch
    ' above.
    Me.GetSerializationData(info, context)
    Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
    AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
    AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
  End Sub

  ''' <summary>
  ''' This returns the cached table and can be Nothing if Orders was removed.
  ''' </summary>
  <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
  Public ReadOnly Property Orders() As clsRalbetoDbOrders.clsRalbetoDtOrders
    Get
      Return Me.dtOrders
    End Get
  End Property

  <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
  Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
    Get
      Return Me._schemaSerializationMode
    End Get
    Set(value As System.Data.SchemaSerializationMode)
      Me._schemaSerializationMode = value
    End Set
  End Property

  ''' <summary>
  ''' Tables and Relations are shadowed only to hide them from designer serialization. Both return
  ''' the base collections.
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
    ' The Orders table is rebuilt from scratch through InitClass, inside an init bracket.
    Me.BeginInit()
    Me.InitClass()
    Me.EndInit()
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Overrides Function Clone() As System.Data.DataSet
    ' InitVars points the clone's cached field at the clone's own Orders table. The serialization
    ' mode is copied explicitly.
    Dim cln As clsRalbetoDsOrders = CType(MyBase.Clone, clsRalbetoDsOrders)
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
    If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
      ' Reset clears the existing tables first, so the typed Orders table added below does not
      ' clash with an existing one. The rest mirrors the IncludeSchema branch of the
      ' deserialization constructor.
      Me.Reset()
      Dim ds As DataSet = New DataSet()
      ds.ReadXml(reader)
      If (Not (ds.Tables("Orders")) Is Nothing) Then
        Me.Tables.Add(New clsRalbetoDbOrders.clsRalbetoDtOrders(ds.Tables("Orders")))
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
    ' The schema is written to memory and the stream is rewound to position 0. Without the rewind,
    ' XmlSchema.Read would start at the end of the stream.
    Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
    Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
    stream.Position = 0
    Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Friend Overloads Sub InitVars()
    ' This refreshes the field and also re-initialises the table's column references.
    Me.InitVars(True)
  End Sub
  <System.Diagnostics.DebuggerStepThrough()> _
  Friend Overloads Sub InitVars(initTable As Boolean)
    ' If no Orders table exists the field becomes Nothing. A table of that name that is not the
    ' typed class makes CType throw InvalidCastException.
    Me.dtOrders = CType(MyBase.Tables("Orders"), clsRalbetoDbOrders.clsRalbetoDtOrders)
    If (initTable = True) Then
      If (Not (Me.dtOrders) Is Nothing) Then
        Me.dtOrders.InitVars()
      End If
    End If
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitClass()
    ' This sets the DataSet's name, namespace and constraint flag, and creates the Orders table as
    ' the only table.
    Me.DataSetName = "Orders"
    Me.Prefix = ""
    Me.Namespace = "http://tempuri.org/Orders.xsd"
    Me.EnforceConstraints = True
    Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    Me.dtOrders = New clsRalbetoDbOrders.clsRalbetoDtOrders()
    Me.Tables.Add(Me.dtOrders)
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Function ShouldSerializeOrders() As Boolean
    ' Returning False keeps the Orders property out of designer serialization.
    Return False
  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub SchemaChanged(sender As Object, e As System.ComponentModel.CollectionChangeEventArgs)
    ' Only removals matter here. For example, after Tables.Remove("Orders"), InitVars finds no
    ' table and sets dtOrders to Nothing.
    If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
      Me.InitVars()
    End If
  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
    ' The method returns a complex type whose sequence holds one xs:any in this DataSet's
    ' namespace. The full schema is added to xs unless a byte-identical schema is already
    ' registered under that namespace.
    Dim ds As clsRalbetoDsOrders = New clsRalbetoDsOrders()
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
          schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
          ' Clearing s2 lets one stream serve each candidate schema in turn.
          s2.SetLength(0)
          schema.Write(s2)
          ' Lengths are compared first. The byte loop stops at the first mismatch, so reaching the
          ' end of s1 means every byte matched and nothing is added.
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
    ' This is reached when the namespace is new or no registered schema matched byte for byte.
    xs.Add(dsSchema)
    Return type
  End Function

  ''' <summary>
  ''' This is the handler signature for Orders row-change events, which receive the argument type
  ''' defined above.
  ''' </summary>
  Public Delegate Sub OrdersRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbOrders.clsRalbetoDtOrdersRowChangeEventArgs)
End Class


Partial Friend Class clsRalbetoDbOrders

  Partial Friend Class clsRalbetoDrOrders
    Inherits DataRow

    Public Function IsOrderIsFromStoreNull() As Boolean
      ' The column is looked up through the row's m_dtOrders table. The method returns True after
      ' SetOrderIsFromStoreNull.
      Return Me.IsNull(Me.m_dtOrders.OrderIsFromStoreColumn)
    End Function

    Public Sub SetOrderIsFromStoreNull()
      ' Storing DBNull marks the column as null, so IsOrderIsFromStoreNull then returns True.
      Me(Me.m_dtOrders.OrderIsFromStoreColumn) = System.Convert.DBNull
    End Sub

  End Class

End Class
