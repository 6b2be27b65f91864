' Provides a typed DataSet that holds one ProductArea table and keeps a field pointing at it. The
' public constructor builds the schema through InitClass. The deserialization constructor and
' ReadXmlSerializable rebuild the schema, and the data, from a stream or serialization data.
' InitVars resyncs the table field after cloning, after deserializing, after reading and whenever
' a table or relation is removed. GetTypedDataSetSchema adds this set's XML schema to a schema set
' unless an identical schema for the same namespace is already there.
Option Strict Off
Option Explicit On

Friend Class clsRalbetoDsProductArea
	Inherits DataSet
	
	Private dtProductArea As clsRalbetoDbProductArea.clsRalbetoDtProductArea
    ''' <summary>
    ''' IncludeSchema is the default, and Clone copies the current mode onto the copy.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Sub New()
		MyBase.New()
		' InitClass runs between BeginInit and EndInit, so the schema is finished as a unit before
		' the DataSet is used.
		BeginInit()
		InitClass()
        ' The handler is attached only after the table has been added, and it reacts only to
        ' removals, so building the schema never triggers it.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        ' With binary serialization the base constructor has already restored the tables.
        ' InitVars(False) only picks up the table reference and leaves its column fields as
        ' restored.
        If (Me.IsBinarySerialized(info, context)) Then

            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema travels as an XML string under the key "XmlSchema" and is parsed from that
        ' string below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With IncludeSchema the schema goes into a scratch DataSet, and ProductArea is wrapped in
        ' the typed table so its rows come back as clsRalbetoDrProductArea. Otherwise the schema is
        ' read straight into this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
            If (Not (ds.Tables("ProductArea")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbProductArea.clsRalbetoDtProductArea(ds.Tables("ProductArea")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add brings in any tables or columns from the incoming
            ' schema beyond ProductArea. InitVars then binds the field and the columns to the
            ' final tables.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
        End If
        ' Rows are loaded only after the schema has been rebuilt, so they land in the typed table
        ' when one exists.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
	End Sub
	
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property ProductArea() As clsRalbetoDbProductArea.clsRalbetoDtProductArea
		Get
			' This returns Nothing when no table named ProductArea was present in the incoming
			' schema, or after that table has been removed.
			Return Me.dtProductArea
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(True)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
	Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
		Get
			Return Me._schemaSerializationMode
		End Get
		Set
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
		' Rebuilds the schema the same way the public constructor does, inside an init block.
		Me.BeginInit()
		Me.InitClass()
		Me.EndInit()
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overrides Function Clone() As DataSet
		Dim cln As clsRalbetoDsProductArea = CType(MyBase.Clone, clsRalbetoDsProductArea)
		' The base Clone copies the schema into a new instance. InitVars rebinds the copy's table
		' and column fields, because they would otherwise stay unset or point elsewhere.
		cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Function ShouldSerializeTables() As Boolean
		' Returning False keeps the designer from writing out the table and relation collections,
		' since InitClass recreates them.
		Return False
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return False
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
		If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
			' Reset clears the current tables before the XML, schema and data together, is read
			' into a scratch DataSet and merged in, the same way the deserialization constructor
			' does it.
			Me.Reset()
			Dim ds As DataSet = New DataSet()
			ds.ReadXml(reader)
            If (Not (ds.Tables("ProductArea")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbProductArea.clsRalbetoDtProductArea(ds.Tables("ProductArea")))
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
            ' Without an inline schema the XML is read straight into this instance, and InitVars
            ' then rebinds the table field to whatever ProductArea table is present.
            ReadXml(reader)
            Me.InitVars()
        End If
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Function GetSchemaSerializable() As Xml.Schema.XmlSchema
		' The schema is written to memory and the stream is rewound to position 0 before parsing,
		' because XmlSchema.Read reads from the current position.
		Dim stream As IO.MemoryStream = New IO.MemoryStream()
		Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
		stream.Position = 0
		Return Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Friend Overloads Sub InitVars()
		Me.InitVars(True)
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Friend Overloads Sub InitVars(ByVal initTable As Boolean)
		' The table is found by name. When it is missing the field becomes Nothing, and column
		' rebinding is skipped when initTable is False or no table was found.
		Me.dtProductArea = CType(Me.Tables("ProductArea"), clsRalbetoDbProductArea.clsRalbetoDtProductArea)
		If (initTable = True) Then
			If (Not (Me.dtProductArea) Is Nothing) Then
				Me.dtProductArea.InitVars()
			End If
		End If
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitClass()
		Me.DataSetName = "ProductArea"
		Me.Prefix = ""
		' GetTypedDataSetSchema uses this namespace for its any element and to find schemas
		' already in the set.
		Me.Namespace = "http://tempuri.org/ProductArea.xsd"
        Me.EnforceConstraints = True
        SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
		Me.dtProductArea = New clsRalbetoDbProductArea.clsRalbetoDtProductArea()
        MyBase.Tables.Add(Me.dtProductArea)
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Function ShouldSerializeProductArea() As Boolean
		Return False
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
		' Only removals matter, so the field never keeps pointing at a table that has left the
		' collection.
		If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
			Me.InitVars()
		End If
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Shared Function GetTypedDataSetSchema(ByVal xs As Xml.Schema.XmlSchemaSet) As Xml.Schema.XmlSchemaComplexType
		Dim ds As clsRalbetoDsProductArea = New clsRalbetoDsProductArea()
		Dim type As Xml.Schema.XmlSchemaComplexType = New Xml.Schema.XmlSchemaComplexType()
		Dim sequence As Xml.Schema.XmlSchemaSequence = New Xml.Schema.XmlSchemaSequence()
		Dim any As Xml.Schema.XmlSchemaAny = New Xml.Schema.XmlSchemaAny()
		any.Namespace = ds.Namespace
		sequence.Items.Add(any)
		type.Particle = sequence
		Dim dsSchema As Xml.Schema.XmlSchema = ds.GetSchemaSerializable
		If xs.Contains(dsSchema.TargetNamespace) Then
			Dim s1 As IO.MemoryStream = New IO.MemoryStream()
			Dim s2 As IO.MemoryStream = New IO.MemoryStream()
			Try
				Dim schema As Xml.Schema.XmlSchema = Nothing
				dsSchema.Write(s1)
				Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
				Do While schemas.MoveNext
					schema = CType(schemas.Current, Xml.Schema.XmlSchema)
					s2.SetLength(0)
					schema.Write(s2)
					' Two schemas count as equal only if they have the same length and the same
					' bytes. The loop stops at the first mismatch. For example, with two 500-byte
					' streams that differ at byte 200, it ends at position 201, which is not 500,
					' so the next schema is tried.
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
				' Both memory streams are closed on every path, including the early Return when a
				' match is found.
				If (Not (s1) Is Nothing) Then
					s1.Close()
				End If
				If (Not (s2) Is Nothing) Then
					s2.Close()
				End If
			End Try
		End If
        ' This is reached when the namespace is new to the set, or when none of its schemas
        ' matches byte for byte.
        xs.Add(dsSchema)
		Return type
	End Function
    Public Delegate Sub ProductAreaRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbProductArea.clsRalbetoDtProductAreaRowChangeEventArgs)
End Class
