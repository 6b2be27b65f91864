' Defines an in-memory agent table with a typed row class and typed row-event arguments, plus a
' DataSet that holds one such table named Agent. clsDtAgent builds its columns in InitClass,
' creates clsDrAgent rows through NewRowFromBuilder, and re-raises the base DataTable row events
' as typed events carrying clsDtAgentRowChangeEventArgs. Each clsDrAgent keeps a reference to its
' owning table, and its properties read and write cells through that table's column objects.
' clsDsAgent creates or rebuilds the Agent table when it is constructed, deserialized, read from
' XML or cloned, and then calls InitVars so its dtAgent field points at whichever table is
' currently named Agent.
Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization
Imports System.Xml


Partial Friend NotInheritable Class clsDbAgent
	Partial Friend Class clsDtAgent
		Inherits TypedTableBase(Of clsDrAgent)
		
		''' <summary>
		''' Adds sixteen columns in a fixed order, which sets both the column ordinals and the XML
		''' element order. Inserting or reordering columns changes both. Every column uses
		''' MappingType.Element, so each value is written as a child element. Every column except
		''' the attache code rejects DBNull, so each of the others needs a value before a row is
		''' added.
		''' </summary>
		Private Sub InitClass()
			' The only Long column. fldAgentID converts to and from it with CType.
			m_dcfldAgentID = New DataColumn(FieldNamefldAgentID, GetType(Long), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentID.AllowDBNull = False
			Columns.Add(m_dcfldAgentID)
			
			m_dcfldAgentCode = New DataColumn(FieldNamefldAgentCode, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentCode.AllowDBNull = False
			Columns.Add(m_dcfldAgentCode)
			
			m_dcfldAgentName = New DataColumn(FieldNamefldAgentName, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentName.AllowDBNull = False
			Columns.Add(m_dcfldAgentName)
			
			m_dcfldAgentAddress = New DataColumn(FieldNamefldAgentAddress, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentAddress.AllowDBNull = False
			Columns.Add(m_dcfldAgentAddress)
			
			m_dcfldAgentCity = New DataColumn(FieldNamefldAgentCity, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentCity.AllowDBNull = False
			Columns.Add(m_dcfldAgentCity)
			
			m_dcfldAgentState = New DataColumn(FieldNamefldAgentState, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentState.AllowDBNull = False
			Columns.Add(m_dcfldAgentState)
			
			m_dcfldAgentPostcode = New DataColumn(FieldNamefldAgentPostcode, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentPostcode.AllowDBNull = False
			Columns.Add(m_dcfldAgentPostcode)
			
			m_dcfldAgentTel = New DataColumn(FieldNamefldAgentTel, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentTel.AllowDBNull = False
			Columns.Add(m_dcfldAgentTel)
			
			m_dcfldAgentFax = New DataColumn(FieldNamefldAgentFax, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentFax.AllowDBNull = False
			Columns.Add(m_dcfldAgentFax)
			
			m_dcfldAgentEmail = New DataColumn(FieldNamefldAgentEmail, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentEmail.AllowDBNull = False
			Columns.Add(m_dcfldAgentEmail)
			
			m_dcfldAgentWeb = New DataColumn(FieldNamefldAgentWeb, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentWeb.AllowDBNull = False
			Columns.Add(m_dcfldAgentWeb)
			
			m_dcfldAgentABN = New DataColumn(FieldNamefldAgentABN, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentABN.AllowDBNull = False
			Columns.Add(m_dcfldAgentABN)
			
			m_dcfldAgentContact1 = New DataColumn(FieldNamefldAgentContact1, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentContact1.AllowDBNull = False
			Columns.Add(m_dcfldAgentContact1)
			
			m_dcfldAgentContact2 = New DataColumn(FieldNamefldAgentContact2, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentContact2.AllowDBNull = False
			Columns.Add(m_dcfldAgentContact2)
			
			' The only Boolean column. All columns other than this one and the ID hold strings.
			m_dcfldAgentActive = New DataColumn(FieldNamefldAgentActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentActive.AllowDBNull = False
			Columns.Add(m_dcfldAgentActive)
			
			' The single column that accepts DBNull, which is why clsDrAgent also provides
			' IsfldAgentAttacheCodeNull and SetfldAgentAttacheCodeNull for it.
			m_dcfldAgentAttacheCode = New DataColumn(FieldNamefldAgentAttacheCode, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldAgentAttacheCode.AllowDBNull = True
			Columns.Add(m_dcfldAgentAttacheCode)
		End Sub
		
		''' <summary>
		''' Returns a detached row with this table's schema. NewRow goes through NewRowFromBuilder,
		''' so the cast to clsDrAgent holds. The row is not in Rows until it is added.
		''' </summary>
		Public Function NewAgentRow() As clsDrAgent
			Return CType(NewRow, clsDrAgent)
		End Function
		
		''' <summary>
		''' The DataTable base calls this for every new row, including rows created while loading or
		''' merging, so every row in this table is a clsDrAgent.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsDrAgent(builder)
		End Function
		
		''' <summary>
		''' Tells the base class which row type this table produces.
		''' </summary>
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrAgent)
		End Function
		
		''' <summary>
		''' Calls the base first, so ordinary RowChanged subscribers run before the typed
		''' AgentRowChanged event. The null check skips building event arguments when no typed
		''' handler is attached.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If Not (AgentRowChangedEvent Is Nothing) Then
				RaiseEvent AgentRowChanged(Me, New clsDtAgentRowChangeEventArgs(CType(e.Row, clsDrAgent), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Same pattern for the notification raised before a change. An exception thrown by a
		''' handler here propagates to the code making the change.
		''' </summary>
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If Not (AgentRowChangingEvent Is Nothing) Then
				RaiseEvent AgentRowChanging(Me, New clsDtAgentRowChangeEventArgs(CType(e.Row, clsDrAgent), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Raised after a deletion. At that point e.Row is in the Deleted state, so reading its
		''' typed properties fails because current values are no longer available.
		''' </summary>
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If Not (AgentRowDeletedEvent Is Nothing) Then
				RaiseEvent AgentRowDeleted(Me, New clsDtAgentRowChangeEventArgs(CType(e.Row, clsDrAgent), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If Not (AgentRowDeletingEvent Is Nothing) Then
				RaiseEvent AgentRowDeleting(Me, New clsDtAgentRowChangeEventArgs(CType(e.Row, clsDrAgent), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Rows.Remove deletes the row and accepts that deletion at once. The row therefore leaves
		''' the table without staying in the Deleted state.
		''' </summary>
		Public Sub RemoveAgentRow(ByVal row As clsDrAgent)
			Rows.Remove(row)
		End Sub
		
		''' <summary>
		''' Signature shared by the four typed Agent row events raised by the overrides above.
		''' </summary>
		Public Delegate Sub AgentRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtAgentRowChangeEventArgs)
		
	End Class
	
	''' <summary>
	''' Typed row. Each property indexes the row by its owning table's column object rather than by
	''' column name.
	''' </summary>
	Friend Class clsDrAgent
		Inherits DataRow
		
		''' <summary>
		''' Set once in the constructor and used by every property to find its column.
		''' </summary>
		Private m_dtAgent As clsDtAgent
		
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' The builder has already attached the row to its table by the time MyBase.New
			' returns, so this cast succeeds for rows created by clsDtAgent.
			m_dtAgent = CType(Me.Table, clsDtAgent)
		End Sub
		
		''' <summary>
		''' Getters convert the stored object with CType. If a non-nullable cell still holds DBNull,
		''' for example on a new row not yet filled in, the conversion throws InvalidCastException.
		''' </summary>
		Public Property fldAgentID() As Long
			Get
				Return CType(Me(m_dtAgent.fldAgentIDColumn), Long)
			End Get
			Set(ByVal value As Long)
				Me(m_dtAgent.fldAgentIDColumn) = value
			End Set
		End Property
		
		Public Property fldAgentCode() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentCodeColumn), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentCodeColumn) = value
			End Set
		End Property
		
		Public Property fldAgentName() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentNameColumn), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentNameColumn) = value
			End Set
		End Property
		
		Public Property fldAgentAddress() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentAddressColumn), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentAddressColumn) = value
			End Set
		End Property
		
		Public Property fldAgentCity() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentCityColumn), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentCityColumn) = value
			End Set
		End Property
		
		Public Property fldAgentState() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentStateColumn), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentStateColumn) = value
			End Set
		End Property
		
		Public Property fldAgentPostcode() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentPostcodeColumn), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentPostcodeColumn) = value
			End Set
		End Property
		
		Public Property fldAgentTel() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentTelColumn), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentTelColumn) = value
			End Set
		End Property
		
		Public Property fldAgentFax() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentFaxColumn), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentFaxColumn) = value
			End Set
		End Property
		
		Public Property fldAgentEmail() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentEmailColumn), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentEmailColumn) = value
			End Set
		End Property
		
		Public Property fldAgentWeb() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentWebColumn), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentWebColumn) = value
			End Set
		End Property
		
		Public Property fldAgentABN() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentABNColumn), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentABNColumn) = value
			End Set
		End Property
		
		Public Property fldAgentContact1() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentContact1Column), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentContact1Column) = value
			End Set
		End Property
		
		Public Property fldAgentContact2() As String
			Get
				Return CType(Me(m_dtAgent.fldAgentContact2Column), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentContact2Column) = value
			End Set
		End Property
		
		Public Property fldAgentActive() As Boolean
			Get
				Return CType(Me(m_dtAgent.fldAgentActiveColumn), Boolean)
			End Get
			Set(ByVal value As Boolean)
				Me(m_dtAgent.fldAgentActiveColumn) = value
			End Set
		End Property
		
		''' <summary>
		''' Because this column may hold DBNull, the getter turns the failed conversion into a
		''' StrongTypingException. Check IsfldAgentAttacheCodeNull first to avoid it.
		''' </summary>
		Public Property fldAgentAttacheCode() As String
			Get
				Try 
					Return CType(Me(m_dtAgent.fldAgentAttacheCodeColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldAgentAttacheCode' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set(ByVal value As String)
				Me(m_dtAgent.fldAgentAttacheCodeColumn) = value
			End Set
		End Property
		
		Public Function IsfldAgentAttacheCodeNull() As Boolean
			Return Me.IsNull(Me.m_dtAgent.fldAgentAttacheCodeColumn)
		End Function
		
		''' <summary>
		''' Stores DBNull. After this, IsfldAgentAttacheCodeNull returns True and the getter throws
		''' until a string is assigned.
		''' </summary>
		Public Sub SetfldAgentAttacheCodeNull()
			Me(m_dtAgent.fldAgentAttacheCodeColumn) = System.Convert.DBNull
		End Sub
	End Class
	
	''' <summary>
	''' Passes the typed row and the base event's DataRowAction to typed handlers, so they need no
	''' cast.
	''' </summary>
	Friend Class clsDtAgentRowChangeEventArgs
		Inherits EventArgs
		
		Private eventRow As clsDrAgent
		
		Private eventAction As DataRowAction
		
		Public Sub New(ByVal row As clsDrAgent, ByVal action As DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		Public ReadOnly Property Row() As clsDrAgent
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
''' DataSet that exposes its single Agent table through the typed Agent property.
''' </summary>
Friend Class clsDsAgent
	Inherits DataSet
	
	''' <summary>
	''' Cached reference to the table named Agent. InitVars refreshes it whenever tables are rebuilt
	''' or removed.
	''' </summary>
	Private dtAgent As clsDbAgent.clsDtAgent
	
	Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Public Sub New()
		MyBase.New
		Me.BeginInit
		Me.InitClass
		Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
		Me.EndInit
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context, false)
		If (Me.IsBinarySerialized(info, context) = true) Then
			Me.InitVars(false)
			Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
			AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
			AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
			Return
		End If
		' Otherwise the schema arrives as an XML string stored under the key XmlSchema.
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
		Dim schemaReader As XmlTextReader = New XmlTextReader(New System.IO.StringReader(strSchema))
		' With no resolver and DTD processing prohibited, the reader neither fetches external
		' resources nor processes DTD content found in the serialized schema.
		schemaReader.XmlResolver = Nothing
		schemaReader.DtdProcessing = DtdProcessing.Prohibit
		' With an embedded schema, the schema is read into a scratch DataSet, its Agent table is
		' wrapped in a new clsDtAgent, the scratch set's properties are copied over, and Merge
		' adds any other tables it defines. Otherwise the schema is read straight into this
		' instance.
		If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
			Dim ds As DataSet = New DataSet()
			ds.ReadXmlSchema(schemaReader)
			If (Not (ds.Tables("Agent")) Is Nothing) Then
				Me.Tables.Add(New clsDbAgent.clsDtAgent(ds.Tables("Agent")))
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
			Me.ReadXmlSchema(schemaReader)
		End If
		' Row data is loaded only after the schema is in place.
		Me.GetSerializationData(info, context)
		Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
	End Sub
	
	''' <summary>
	''' Hidden from the property browser. Designer serialization writes the table's contents through
	''' this property.
	''' </summary>
	<System.ComponentModel.Browsable(false),  _
	System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
	Public ReadOnly Property Agent() As clsDbAgent.clsDtAgent
		Get
			Return Me.dtAgent
		End Get
	End Property
	
	<System.ComponentModel.BrowsableAttribute(true),  _
	System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
	Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
		Get
			Return Me._schemaSerializationMode
		End Get
		Set
			Me._schemaSerializationMode = value
		End Set
	End Property
	
	''' <summary>
	''' Shadowed only to hide the collection from designer serialization. It returns the base
	''' collection unchanged.
	''' </summary>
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
		Me.BeginInit
		Me.InitClass
		Me.EndInit
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Public Overrides Function Clone() As DataSet
		' InitVars points the clone's dtAgent at the table in the clone's own Tables collection.
		' The serialization mode is copied from this instance explicitly because it is held in a
		' private field.
		Dim cln As clsDsAgent = CType(MyBase.Clone,clsDsAgent)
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
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
		If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
			Me.Reset
			Dim ds As DataSet = New DataSet()
			ds.ReadXml(reader)
			If (Not (ds.Tables("Agent")) Is Nothing) Then
				Me.Tables.Add(New clsDbAgent.clsDtAgent(ds.Tables("Agent")))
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
			Me.ReadXml(reader)
			Me.InitVars
		End If
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		' Writes the schema into memory and parses it back as an XmlSchema object. The stream
		' position is reset to 0 so the reader starts at the beginning.
		Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
		Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Friend Sub InitVars()
		Me.InitVars(true)
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Friend Sub InitVars(ByVal initTable As Boolean)
		' If no table is named Agent, the lookup gives Nothing. The null check below then skips
		' the table-level refresh.
		Me.dtAgent = CType(Me.Tables("Agent"),clsDbAgent.clsDtAgent)
		If (initTable = true) Then
			If (Not (Me.dtAgent) Is Nothing) Then
				Me.dtAgent.InitVars
			End If
		End If
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Private Sub InitClass()
		Me.DataSetName = "Agent"
		Me.Prefix = ""
		Me.Namespace = "http://tempuri.org/Agent.xsd"
		Me.EnforceConstraints = true
		Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
		Me.dtAgent = New clsDbAgent.clsDtAgent()
		Me.Tables.Add(Me.dtAgent)
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Private Function ShouldSerializeAgent() As Boolean
		Return false
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
		If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
			Me.InitVars
		End If
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
		Dim ds As clsDsAgent = New clsDsAgent()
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
					' Empties the buffer left by the previous candidate before writing the next
					' one.
					s2.SetLength(0)
					schema.Write(s2)
					' Lengths are compared first, so the byte-by-byte loop runs only on outputs of
					' equal size.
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
				' Both streams are closed on every exit, including the early Return inside the
				' loop.
				If (Not (s1) Is Nothing) Then
					s1.Close
				End If
				If (Not (s2) Is Nothing) Then
					s2.Close
				End If
			End Try
		End If
		' Reached when the namespace was absent from xs or no candidate matched, so the schema is
		' added.
		xs.Add(dsSchema)
		Return type
	End Function
	
	Public Delegate Sub AgentRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbAgent.clsDtAgentRowChangeEventArgs)
End Class
