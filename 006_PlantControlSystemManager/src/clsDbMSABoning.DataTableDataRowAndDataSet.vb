' Defines a strongly typed ADO.NET DataSet that holds one table named MSABoning, with a typed row
' class whose properties read and write the table's columns by casting each stored value. The
' table class turns the base DataTable row events into typed events that carry the row as a
' clsDrMSABoning. The DataSet keeps a cached reference to that table in a field, and InitVars
' refreshes it after construction, deserialization, XML reading, cloning and any removal from the
' Tables or Relations collections. Serialization, XML reading and schema export all rebuild the
' typed table and then rebind that field, so anything that replaces tables must be followed by
' InitVars.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Diagnostics

Partial Friend NotInheritable Class clsDbMSABoning
	Inherits Object

#Region "Definition of the TypedTableBase clsDtMSABoning" 
	Partial Friend Class clsDtMSABoning
		Inherits System.Data.TypedTableBase(Of clsDrMSABoning)

		''' <summary>
		''' The base handler runs first, then a typed copy of the event is raised only when a
		''' handler is attached.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)

			' MSABoningRowChangedEvent is the hidden delegate field behind the event, and it stays
			' Nothing until a handler subscribes.
			If (Not (Me.MSABoningRowChangedEvent) Is Nothing) Then
				' The cast assumes every row in this table is a clsDrMSABoning, so the typed event
				' exposes the row without the caller casting it.
				RaiseEvent MSABoningRowChanged(Me, New clsDtMSABoningRowChangeEventArgs(CType(e.Row, clsDrMSABoning), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
		
			If (Not (Me.MSABoningRowChangingEvent) Is Nothing) Then
				RaiseEvent MSABoningRowChanging(Me, New clsDtMSABoningRowChangeEventArgs(CType(e.Row, clsDrMSABoning), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)

			If (Not (Me.MSABoningRowDeletedEvent) Is Nothing) Then
				RaiseEvent MSABoningRowDeleted(Me, New clsDtMSABoningRowChangeEventArgs(CType(e.Row, clsDrMSABoning), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
		
			If (Not (Me.MSABoningRowDeletingEvent) Is Nothing) Then
				RaiseEvent MSABoningRowDeleting(Me, New clsDtMSABoningRowChangeEventArgs(CType(e.Row, clsDrMSABoning), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Rows.Remove takes the row out of the collection entirely rather than marking it Deleted,
		''' so it will not appear among the deleted rows of later change tracking.
		''' </summary>
		Public Sub RemoveMSABoningRow(ByVal row As clsDrMSABoning)
			Me.Rows.Remove(row)
		End Sub

		Public Delegate Sub MSABoningRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtMSABoningRowChangeEventArgs)
		
	End Class
#End Region 
	
	Friend Class clsDrMSABoning
		Inherits System.Data.DataRow
		
		''' <summary>
		''' The owning typed table is cached once at construction so each property getter and setter
		''' can reach its column object without casting Me.Table again.
		''' </summary>
		Private m_dtMSABoning As clsDtMSABoning
		
		''' <summary>
		''' This constructor is used for runtime created DataRows
		''' </summary>
		''' <param name="rb"></param>
		''' <remarks></remarks>
		Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
			' The DataRowBuilder ties the row to its table, so Me.Table is already set by the time
			' the next line casts it.
			MyBase.New(rb)
			m_dtMSABoning = CType(Me.Table,clsDtMSABoning)
		End Sub
		
		Public Property fldMSABoningGroupID() As Integer
			Get
				' The value is fetched by column object rather than by name and cast to Integer,
				' so a DBNull in this column throws InvalidCastException instead of returning
				' zero.
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupIDColumn),Integer)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupIDColumn) = value
			End Set
		End Property
		
		''' <summary>
		''' As with the other Decimal, Boolean and String properties below, the getter casts the
		''' stored value directly and no null check is made, so a row read before the column is
		''' filled raises an exception.
		''' </summary>
		Public Property fldMSABoningGroupMCMin() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupMCMinColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupMCMinColumn) = value
			End Set
		End Property

		Public Property fldMSABoningGroupMCMax() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupMCMaxColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupMCMaxColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupPHMin() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupPHMinColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupPHMinColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupPHMax() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupPHMaxColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupPHMaxColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupRFTMin() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupRFTMinColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupRFTMinColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupRFTMax() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupRFTMaxColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupRFTMaxColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupOSSMin() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupOSSMinColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupOSSMinColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupOSSMax() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupOSSMaxColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupOSSMaxColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupMinWeight() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupMinWeightColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupMinWeightColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupMaxWeight() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupMaxWeightColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupMaxWeightColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupEMAMin() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupEMAMinColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupEMAMinColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupEMAMAx() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupEMAMAxColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupEMAMAxColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupEQSRef() As Boolean
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupEQSRefColumn),Boolean)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupEQSRefColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupDescription() As String
			Get
				' A DBNull description also fails the String cast, so callers must fill this
				' column before reading it.
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupDescriptionColumn),String)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupDescriptionColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupLoinTempMin() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupLoinTempMinColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupLoinTempMinColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupLoinTempMax() As Decimal
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupLoinTempMaxColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupLoinTempMaxColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupActive() As Boolean
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupActiveColumn),Boolean)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupActiveColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupNo() As String
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupNoColumn),String)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupNoColumn) = value
			End Set
		End Property
		
		Public Property fldMSABoningGroupBrand() As Boolean
			Get
				Return CType(Me(Me.m_dtMSABoning.fldMSABoningGroupBrandColumn),Boolean)
			End Get
			Set
				Me(Me.m_dtMSABoning.fldMSABoningGroupBrandColumn) = value
			End Set
		End Property
		
	End Class
	
	''' <summary>
	''' Holds the row and action captured when the typed event is raised, and both are read-only
	''' afterwards.
	''' </summary>
	Friend Class clsDtMSABoningRowChangeEventArgs
		Inherits System.EventArgs
		
		Private eventRow As clsDrMSABoning
		
		Private eventAction As System.Data.DataRowAction
		
		Public Sub New(ByVal row As clsDrMSABoning, ByVal action As System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		Public ReadOnly Property Row() As clsDrMSABoning
			Get
				Return Me.eventRow
			End Get
		End Property
		
		Public ReadOnly Property Action() As System.Data.DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
	End Class
End Class

''' <summary>
''' Represents a strongly typed in-memory cache of data.
''' </summary>
''' <remarks></remarks>
Friend Class clsDsMSABoning
	Inherits System.Data.DataSet

	Private dtMSABoning As clsDbMSABoning.clsDtMSABoning

	''' <summary>
	''' IncludeSchema is the default, so serialized output carries the schema unless a caller
	''' changes this setting.
	''' </summary>
	Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

	<DebuggerStepThrough()> _
	Public Sub New()
		MyBase.New

		Me.BeginInit
		Me.InitClass
		Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler Tables.CollectionChanged, schemaChangedHandler
		AddHandler Relations.CollectionChanged, schemaChangedHandler
		Me.EndInit
	End Sub

	<DebuggerStepThrough()> _
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' Passing False asks the base constructor not to build the schema itself, because the
		' branches below rebuild it.
		MyBase.New(info, context, false)
		' In the binary format the base constructor has already restored the tables, so this
		' branch only rebinds the typed field, passing False so the table's own InitVars is not
		' called, and it returns before GetSerializationData.
		If (Me.IsBinarySerialized(info, context) = true) Then
			Me.InitVars(false)
			Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
			AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
			AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
			Return
		End If
		' The schema travels as an XML string under the key XmlSchema and is read back through a
		' StringReader.
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)),String)
		If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
			Dim ds As System.Data.DataSet = New System.Data.DataSet()
			ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
			' The plain table read from the schema is wrapped in the typed table class, and
			' DataSet-level settings are copied one by one because they are not part of the table.
			If (Not (ds.Tables("MSABoning")) Is Nothing) Then
				Me.Tables.Add(New clsDbMSABoning.clsDtMSABoning(ds.Tables("MSABoning")))
			End If
			Me.DataSetName = ds.DataSetName
			Me.Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Me.Locale = ds.Locale
			Me.CaseSensitive = ds.CaseSensitive
			Me.EnforceConstraints = ds.EnforceConstraints
			' MissingSchemaAction.Add lets any other tables in the stream join this DataSet next
			' to the typed one.
			Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
			Me.InitVars
		Else
			' Without an embedded schema, the XML schema is applied straight to this instance and
			' the typed field is not rebound here.
			Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
		End If
		' Row data is loaded only after the schema is in place on both paths, because the data has
		' to match existing columns.
		Me.GetSerializationData(info, context)
		Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
	End Sub

	<Browsable(false), _
	DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property MSABoning() As clsDbMSABoning.clsDtMSABoning
		Get
			' This returns the cached field, which becomes Nothing once the MSABoning table is
			' removed and SchemaChanged runs.
			Return Me.dtMSABoning
		End Get
	End Property

	<Browsable(true), DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
	Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
		Get
			Return Me._schemaSerializationMode
		End Get
		Set
			Me._schemaSerializationMode = value
		End Set
	End Property

	''' <summary>
	''' Tables and Relations are shadowed only to hide them from designer serialization, and both
	''' still return the base collections.
	''' </summary>
	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Shadows ReadOnly Property Tables() As DataTableCollection
		Get
			Return MyBase.Tables
		End Get
	End Property

	<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
		Get
			Return MyBase.Relations
		End Get
	End Property

	''' <summary>
	''' Builds the default schema inside a BeginInit/EndInit bracket, like the parameterless
	''' constructor but without attaching the collection handlers.
	''' </summary>
	<DebuggerStepThrough()> _
	Protected Overrides Sub InitializeDerivedDataSet()
		Me.BeginInit
		Me.InitClass
		Me.EndInit
	End Sub

	<DebuggerStepThrough()> _
	Public Overrides Function Clone() As System.Data.DataSet
		' The base Clone copies the schema but leaves this instance's typed field unset, so
		' InitVars rebinds it and the private serialization mode is copied by hand.
		Dim cln As clsDsMSABoning = CType(MyBase.Clone,clsDsMSABoning)
		cln.InitVars
		cln.SchemaSerializationMode = Me.SchemaSerializationMode
		Return cln
	End Function

	<DebuggerStepThrough()> _
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return false
	End Function

	<DebuggerStepThrough()> _
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return false
	End Function

	<DebuggerStepThrough()> _
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
		If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
			' Reset clears the existing tables first, so the typed table from the incoming XML
			' replaces the old one and is not duplicated.
			Me.Reset
			Dim ds As System.Data.DataSet = New System.Data.DataSet()
			ds.ReadXml(reader)
			If (Not (ds.Tables("MSABoning")) Is Nothing) Then
				Me.Tables.Add(New clsDbMSABoning.clsDtMSABoning(ds.Tables("MSABoning")))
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
			' Without an embedded schema the XML is read into the current schema, and InitVars
			' then refreshes the cached table.
			Me.ReadXml(reader)
			Me.InitVars
		End If
	End Sub

	<DebuggerStepThrough()> _
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
		' The schema is written to memory and the stream is rewound to position 0, because
		' otherwise the reader would start at the end and find nothing to parse.
		Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
	End Function

	<DebuggerStepThrough()> _
	Friend Sub InitVars()
		Me.InitVars(true)
	End Sub

	<DebuggerStepThrough()> _
	Friend Sub InitVars(ByVal initTable As Boolean)
		' Tables returns Nothing when no table has this name, which leaves the field Nothing,
		' while a table of another type under the same name makes the cast throw.
		Me.dtMSABoning = CType(Me.Tables("MSABoning"),clsDbMSABoning.clsDtMSABoning)
		' Passing False skips the table's own InitVars, which the binary deserialization path
		' relies on.
		If (initTable = true) Then
			If (Not (Me.dtMSABoning) Is Nothing) Then
				Me.dtMSABoning.InitVars
			End If
		End If
	End Sub

	<DebuggerStepThrough()> _
	Private Sub InitClass()
		Me.DataSetName = "MSABoning"
		Me.Prefix = ""
		Me.Namespace = "http://tempuri.org/MSABoning.xsd"
		Me.EnforceConstraints = true
		Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
		Me.dtMSABoning = New clsDbMSABoning.clsDtMSABoning()
		Me.Tables.Add(Me.dtMSABoning)
	End Sub

	<DebuggerStepThrough()> _
	Private Function ShouldSerializeMSABoning() As Boolean
		Return false
	End Function

	<DebuggerStepThrough()> _
	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
		' Only removals trigger a rebind, so the typed field never keeps pointing at a table that
		' has left the collection.
		If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
			Me.InitVars
		End If
	End Sub

	<DebuggerStepThrough()> _
	Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
		Dim ds As clsDsMSABoning = New clsDsMSABoning()
		Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
		Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
		Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
		any.Namespace = ds.Namespace
		sequence.Items.Add(any)
		type.Particle = sequence
		Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
		' When xs already holds schemas for the same target namespace, each one is serialized and
		' compared byte for byte with this DataSet's schema.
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
					' Schemas with different lengths are skipped at once. For example, 900 bytes
					' against 912 bytes never reaches the byte loop.
					If (s1.Length = s2.Length) Then
						s1.Position = 0
						s2.Position = 0
						
						' Both streams are read in step while the bytes match, and reaching the
						' end of s1 is treated as a match, so the type is returned without adding
						' a duplicate schema.
						Do While ((s1.Position <> s1.Length)  _
									AndAlso (s1.ReadByte = s2.ReadByte))
							
							
						Loop
						If (s1.Position = s1.Length) Then
							Return type
						End If
					End If
					
				Loop
			Finally
				' The Finally block closes both memory streams on every exit, including the early
				' Return inside the loop.
				If (Not (s1) Is Nothing) Then
					s1.Close
				End If
				If (Not (s2) Is Nothing) Then
					s2.Close
				End If
			End Try
		End If
		' No matching schema was found, so this DataSet's schema is registered before the wrapper
		' type is returned.
		xs.Add(dsSchema)
		Return type
	End Function

	Public Delegate Sub MSABoningRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbMSABoning.clsDtMSABoningRowChangeEventArgs)
End Class
