' Holds one typed SpecieFastGrade table inside a DataSet. It keeps the field dtSpecieFastGrade
' pointing at whatever table named "SpecieFastGrade" is currently in Tables. The public
' constructor builds the schema through InitClass, while the serialization constructor and
' ReadXmlSerializable rebuild it from incoming schema text or XML. InitVars rebinds the field
' after each rebuild, and SchemaChanged calls it whenever a table or relation is removed, so the
' field never keeps a removed table. GetTypedDataSetSchema publishes this schema into an
' XmlSchemaSet without adding duplicates.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Schema

Friend Class clsDsSpecieFastGrade
	Inherits DataSet
	
	''' <summary>
	''' Nothing after InitVars if no table named "SpecieFastGrade" exists. The cast inside InitVars
	''' throws if a table by that name has a different type.
	''' </summary>
	Private dtSpecieFastGrade As clsDbSpecieFastGrade.clsDtSpecieFastGrade
	
	Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Public Sub New()
		MyBase.New
		' Setup runs between BeginInit and EndInit. The handlers are attached after InitClass, so
		' its Tables.Add raises nothing here; SchemaChanged would ignore an Add anyway.
		Me.BeginInit
		Me.InitClass
		Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler Tables.CollectionChanged, schemaChangedHandler
		AddHandler Relations.CollectionChanged, schemaChangedHandler
		Me.EndInit
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		' Passing false stops the base from building the schema, so this constructor decides how
		' to rebuild it below.
		MyBase.New(info, context, false)
		' For binary data the base constructor has already restored the tables. Only the field is
		' rebound, and InitVars(false) skips the table's own InitVars.
		If (Me.IsBinarySerialized(info, context) = true) Then
			Me.InitVars(false)
			Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
			AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
			AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
			Return
		End If
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
		' With IncludeSchema, the schema text is parsed into a plain DataSet. Its SpecieFastGrade
		' table is wrapped in the typed table, the dataset-level settings are copied, and Merge
		' with MissingSchemaAction.Add brings in any other tables or columns. InitVars then
		' rebinds the field.
		If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
			Dim ds As DataSet = New DataSet()
			ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
			If (Not (ds.Tables("SpecieFastGrade")) Is Nothing) Then
				MyBase.Tables.Add(New clsDbSpecieFastGrade.clsDtSpecieFastGrade(ds.Tables("SpecieFastGrade")))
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
			' Any other mode reads the schema straight into this instance.
			Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
		End If
		' Row data is loaded only after the schema exists, so the values land in the typed table's
		' columns.
		Me.GetSerializationData(info, context)
		Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
	End Sub
	
	<Global.System.ComponentModel.Browsable(false),  _
	Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
	Public ReadOnly Property SpecieFastGrade() As clsDbSpecieFastGrade.clsDtSpecieFastGrade
		Get
			Return Me.dtSpecieFastGrade
		End Get
	End Property
	
	<Global.System.ComponentModel.BrowsableAttribute(true),  _
	Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
	Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
		Get
			Return Me._schemaSerializationMode
		End Get
		Set
			Me._schemaSerializationMode = value
		End Set
	End Property
	
	<Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
		Get
			Return MyBase.Tables
		End Get
	End Property
	
	<Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
		Get
			Return MyBase.Relations
		End Get
	End Property
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Sub InitializeDerivedDataSet()
		Me.BeginInit
		Me.InitClass
		Me.EndInit
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Public Overrides Function Clone() As DataSet
		' The base Clone copies the schema into a new instance of this class. The field must be
		' rebound to the cloned table, and the serialization mode is copied by hand.
		Dim cln As clsDsSpecieFastGrade = CType(MyBase.Clone,clsDsSpecieFastGrade)
		cln.InitVars
		cln.SchemaSerializationMode = Me.SchemaSerializationMode
		Return cln
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return false
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return false
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
		If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
			' Reset clears the existing schema first. Each removal fires SchemaChanged, so the
			' field can be Nothing until the InitVars call at the end of this branch.
			Me.Reset
			Dim ds As DataSet = New DataSet()
			ds.ReadXml(reader)
			If (Not (ds.Tables("SpecieFastGrade")) Is Nothing) Then
				MyBase.Tables.Add(New clsDbSpecieFastGrade.clsDtSpecieFastGrade(ds.Tables("SpecieFastGrade")))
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
			' Without an embedded schema, the XML is read into the current schema and the field is
			' rebound afterwards.
			Me.ReadXml(reader)
			Me.InitVars
		End If
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
		Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
		' The stream is rewound after writing. Otherwise XmlSchema.Read would start at the end of
		' the stream and find nothing to read.
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Friend Overloads Sub InitVars()
		Me.InitVars(true)
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Friend Overloads Sub InitVars(ByVal initTable As Boolean)
		Me.dtSpecieFastGrade = CType(MyBase.Tables("SpecieFastGrade"),clsDbSpecieFastGrade.clsDtSpecieFastGrade)
		If (initTable = true) Then
			If (Not (Me.dtSpecieFastGrade) Is Nothing) Then
				Me.dtSpecieFastGrade.InitVars
			End If
		End If
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Private Sub InitClass()
		' Fixes the dataset name, namespace and constraint setting, then creates the single empty
		' typed table and registers it.
		Me.DataSetName = "SpecieFastGrade"
		Me.Prefix = ""
		Me.Namespace = "http://tempuri.org/SpecieFastGrade.xsd"
		Me.EnforceConstraints = true
		Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
		Me.dtSpecieFastGrade = New clsDbSpecieFastGrade.clsDtSpecieFastGrade()
		MyBase.Tables.Add(Me.dtSpecieFastGrade)
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Private Function ShouldSerializeSpecieFastGrade() As Boolean
		Return false
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
		' Only removals matter here. Code paths that add tables call InitVars themselves.
		If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
			Me.InitVars
		End If
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
		Dim ds As clsDsSpecieFastGrade = New clsDsSpecieFastGrade()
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
				Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
				Do While schemas.MoveNext
					schema = CType(schemas.Current,XmlSchema)
					s2.SetLength(0)
					schema.Write(s2)
					' Lengths are compared first as a cheap filter, then the streams are compared
					' byte by byte. For example, two 1200-byte streams that differ at byte index
					' 500 leave s1.Position at 501, which is not 1200, so the next schema is
					' tried.
					If (s1.Length = s2.Length) Then
						s1.Position = 0
						s2.Position = 0
						
						Do While ((s1.Position <> s1.Length)  _
									AndAlso (s1.ReadByte = s2.ReadByte))
							
							
						Loop
						' Reaching the end of s1 means every byte matched. The type is returned
						' without adding a duplicate schema.
						If (s1.Position = s1.Length) Then
							Return type
						End If
					End If
					
				Loop
			Finally
				' The Finally block closes both streams, including when the identical-schema
				' Return above exits early.
				If (Not (s1) Is Nothing) Then
					s1.Close
				End If
				If (Not (s2) Is Nothing) Then
					s2.Close
				End If
			End Try
		End If
		' Reached when no schema in xs has the target namespace, or none of those schemas matches
		' byte for byte.
		xs.Add(dsSchema)
		Return type
	End Function
	
	Public Delegate Sub SpecieFastGradeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSpecieFastGrade.clsDtSpecieFastGradeRowChangeEventArgs)
	
End Class
