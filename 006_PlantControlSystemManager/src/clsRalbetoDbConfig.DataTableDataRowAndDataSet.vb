' Defines a typed ADO.NET container for a single key/value configuration table and keeps strongly
' typed rows, events and cached references in step with the underlying DataTable and DataSet. The
' table class raises typed row events after the base DataTable events, and the row class reads its
' two string columns through the owning table. The DataSet builds the "Config" table when it is
' constructed. InitVars re-binds the cached table and column references whenever a clone,
' deserialization or schema removal replaces those objects. Serialization supports binary data and
' XML data, with or without an embedded schema.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsRalbetoDbConfig
	
	Partial Friend Class clsRalbetoDtConfig
		Inherits TypedTableBase(Of clsRalbetoDrConfig)
		
		''' <summary>
		''' Cached column objects. InitVars re-reads them by name so that a cloned table points at
		''' its own columns rather than the columns of the source table.
		''' </summary>
		Private m_dcfldConfigKey As DataColumn
		Private m_dcfldConfigValue As DataColumn
		
		''' <summary>
		''' Raised after the base OnRowDeleted has run, carrying the deleted row cast to the typed
		''' row class.
		''' </summary>
		Public Event ConfigRowDeleted As ConfigRowChangeEventHandler
		
		Public Overloads Sub AddConfigRow(ByVal row As clsRalbetoDrConfig)
			Me.Rows.Add(row)
		End Sub
		
		''' <summary>
		''' The row comes from NewRow, so it is the typed row class. ItemArray is positional, so the
		''' key must come first and the value second, matching the column order in InitClass. For
		''' example, AddConfigRow("Port", "502") stores "Port" in the key column.
		''' </summary>
		Public Overloads Function AddConfigRow(ByVal fldConfigKey As String, ByVal fldConfigValue As String) As clsRalbetoDrConfig
			Dim rowclsRalbetoDrConfig As clsRalbetoDrConfig = CType(Me.NewRow,clsRalbetoDrConfig)
			Dim columnValuesArray() As Object = New Object() {fldConfigKey, fldConfigValue}
			rowclsRalbetoDrConfig.ItemArray = columnValuesArray
			Me.Rows.Add(rowclsRalbetoDrConfig)
            Return rowclsRalbetoDrConfig
		End Function
		
		''' <summary>
		''' MyBase.Clone builds the copy through CreateInstance and copies the schema. InitVars is
		''' then needed because the copy's cached column fields would otherwise be empty or point at
		''' the source table's columns.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As clsRalbetoDtConfig = CType(MyBase.Clone,clsRalbetoDtConfig)
			cln.InitVars
			Return cln
		End Function
		
		''' <summary>
		''' Base cloning calls this to get a new instance; without it the cast in Clone would fail.
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsRalbetoDtConfig()
		End Function
		
		''' <summary>
		''' DataColumnCollection's name indexer returns Nothing for an unknown name, so a table
		''' lacking either column leaves the matching field as Nothing.
		''' </summary>
		Friend Sub InitVars()
			m_dcfldConfigKey = Me.Columns(FieldNamefldConfigKey)
			m_dcfldConfigValue = Me.Columns(FieldNamefldConfigValue)
		End Sub
		
		''' <summary>
		''' Builds the schema with two String columns, key first and value second; AddConfigRow
		''' depends on that order. Because AllowDBNull is False, adding a row with either column
		''' unset or null fails the column constraint.
		''' </summary>
		Private Sub InitClass()
			m_dcfldConfigKey = New DataColumn(FieldNamefldConfigKey, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldConfigKey.AllowDBNull = false
			Me.Columns.Add(m_dcfldConfigKey)
			m_dcfldConfigValue = New DataColumn(FieldNamefldConfigValue, GetType(String), Nothing, System.Data.MappingType.Element)
			m_dcfldConfigValue.AllowDBNull = false
			Me.Columns.Add(m_dcfldConfigValue)
		End Sub
		
		''' <summary>
		''' Returns a detached row; it belongs to the table only after AddConfigRow(row) or
		''' Rows.Add.
		''' </summary>
		Public Function NewConfigRow() As clsRalbetoDrConfig
			Return CType(Me.NewRow,clsRalbetoDrConfig)
		End Function
		
		''' <summary>
		''' DataTable creates every row through this override, which is why the casts to the typed
		''' row in the On... handlers below hold.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsRalbetoDrConfig(builder)
		End Function
		
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsRalbetoDrConfig)
		End Function
		
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			' The base DataTable event is raised first, then the typed event with the row cast to
			' clsRalbetoDrConfig.
			RaiseEvent ConfigRowChanged(Me, New clsRalbetoDtConfigRowChangeEventArgs(CType(e.Row,clsRalbetoDrConfig), e.Action))
		End Sub
		
		''' <summary>
		''' Changing and Deleting fire before the change is committed; as in OnRowChanged, the base
		''' event is raised first and the typed event second.
		''' </summary>
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			RaiseEvent ConfigRowChanging(Me, New clsRalbetoDtConfigRowChangeEventArgs(CType(e.Row,clsRalbetoDrConfig), e.Action))
		End Sub
		
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			RaiseEvent ConfigRowDeleted(Me, New clsRalbetoDtConfigRowChangeEventArgs(CType(e.Row,clsRalbetoDrConfig), e.Action))
		End Sub
		
		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			RaiseEvent ConfigRowDeleting(Me, New clsRalbetoDtConfigRowChangeEventArgs(CType(e.Row,clsRalbetoDrConfig), e.Action))
		End Sub
		
		''' <summary>
		''' DataRowCollection.Remove takes the row out of the collection at once, unlike
		''' DataRow.Delete, which only marks it as Deleted until AcceptChanges.
		''' </summary>
		Public Sub RemoveConfigRow(ByVal row As clsRalbetoDrConfig)
			Me.Rows.Remove(row)
		End Sub
		
		Public Delegate Sub ConfigRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbConfig.clsRalbetoDtConfigRowChangeEventArgs)
		
	End Class
	
	'''<summary>
	'''Represents strongly named DataRow class.
	'''</summary>
	Friend Class clsRalbetoDrConfig
		Inherits DataRow
		
		''' <summary>
		''' Captured once from the DataRowBuilder's table when the row is created, and used by both
		''' properties to find their columns.
		''' </summary>
		Private m_dtConfig As clsRalbetoDtConfig
		
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
            m_dtConfig = CType(Me.Table, clsRalbetoDtConfig)
		End Sub
		
		''' <summary>
		''' Reading before a value is set, for example on a fresh row from NewConfigRow, casts
		''' DBNull to String and throws InvalidCastException.
		''' </summary>
		Public Property fldConfigKey() As String
			Get
				Return CType(Me(Me.m_dtConfig.fldConfigKeyColumn),String)
			End Get
			Set
				Me(Me.m_dtConfig.fldConfigKeyColumn) = value
			End Set
		End Property
		
		Public Property fldConfigValue() As String
			Get
				Return CType(Me(Me.m_dtConfig.fldConfigValueColumn),String)
			End Get
			Set
				Me(Me.m_dtConfig.fldConfigValueColumn) = value
			End Set
		End Property
		
	End Class
	
    ''' <summary>
    ''' Immutable event payload that pairs the affected typed row with the DataRowAction reported by
    ''' the base event.
    ''' </summary>
    Friend Class clsRalbetoDtConfigRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrConfig

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrConfig, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrConfig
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
''' DataSet holding the single "Config" table, with designer, XML and binary serialization support.
''' </summary>
Friend Class clsRalbetoDsConfig
	Inherits DataSet
	
	''' <summary>
	''' Re-bound by InitVars, because cloning, deserialization and schema changes replace the table
	''' object.
	''' </summary>
	Private dtConfig As clsRalbetoDbConfig.clsRalbetoDtConfig
	
	Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Sub New()
        MyBase.New()
		Me.BeginInit
		Me.InitClass
		Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
		Me.EndInit
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context, false)
		If (Me.IsBinarySerialized(info, context) = true) Then
			Me.InitVars(false)
			Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
			AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
			AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
			Return
		End If
		' For XML payloads, the schema text is stored under the "XmlSchema" entry of the
		' SerializationInfo.
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)),String)
		' With an embedded schema, the schema is parsed into a plain DataSet and its Config table
		' is wrapped in the typed table. The dataset-level settings are copied over, and Merge
		' with MissingSchemaAction.Add brings across any other tables before InitVars re-binds the
		' references.
		If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
			Dim ds As System.Data.DataSet = New System.Data.DataSet
			ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
			If (Not (ds.Tables("Config")) Is Nothing) Then
				Me.Tables.Add(New clsRalbetoDbConfig.clsRalbetoDtConfig(ds.Tables("Config")))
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
			Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
		End If
		' Row data is loaded only after the schema is in place, so that values land in existing
		' columns.
		Me.GetSerializationData(info, context)
		Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
	End Sub
	
	<System.ComponentModel.Browsable(false),  _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
	Public ReadOnly Property Config() As clsRalbetoDbConfig.clsRalbetoDtConfig
		Get
			Return Me.dtConfig
		End Get
	End Property
	
	''' <summary>
	''' Backed by a field so that the choice survives Clone, which copies it explicitly.
	''' </summary>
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
	''' Shadowed only so the designer's serialization visibility can be set to Hidden; it returns
	''' the base collection unchanged.
	''' </summary>
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
		Get
			Return MyBase.Tables
		End Get
	End Property
	
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
		Get
			Return MyBase.Relations
		End Get
	End Property
	
	''' <summary>
	''' Builds the schema in the same BeginInit/InitClass/EndInit sequence as the public
	''' constructor.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Sub InitializeDerivedDataSet()
		Me.BeginInit
		Me.InitClass
		Me.EndInit
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Overrides Function Clone() As System.Data.DataSet
		Dim cln As clsRalbetoDsConfig = CType(MyBase.Clone,clsRalbetoDsConfig)
		cln.InitVars
		cln.SchemaSerializationMode = Me.SchemaSerializationMode
		Return cln
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return false
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return false
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
		If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
			Me.Reset
			Dim ds As System.Data.DataSet = New System.Data.DataSet
			ds.ReadXml(reader)
			If (Not (ds.Tables("Config")) Is Nothing) Then
				Me.Tables.Add(New clsRalbetoDbConfig.clsRalbetoDtConfig(ds.Tables("Config")))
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
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
		Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Friend Overloads Sub InitVars()
		Me.InitVars(true)
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Friend Overloads Sub InitVars(ByVal initTable As Boolean)
		Me.dtConfig = CType(Me.Tables("Config"),clsRalbetoDbConfig.clsRalbetoDtConfig)
		If (initTable = true) Then
			If (Not (Me.dtConfig) Is Nothing) Then
				Me.dtConfig.InitVars
			End If
		End If
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitClass()
		Me.DataSetName = "Config"
		Me.Prefix = ""
		Me.Namespace = "http://tempuri.org/Config.xsd"
		Me.EnforceConstraints = true
		Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
		Me.dtConfig = New clsRalbetoDbConfig.clsRalbetoDtConfig
		Me.Tables.Add(Me.dtConfig)
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Function ShouldSerializeConfig() As Boolean
		Return false
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
		If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
			Me.InitVars
		End If
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
		Dim ds As clsRalbetoDsConfig = New clsRalbetoDsConfig
		Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType
		Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence
		Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny
		any.Namespace = ds.Namespace
		sequence.Items.Add(any)
		type.Particle = sequence
		Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
		If xs.Contains(dsSchema.TargetNamespace) Then
			Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream
			Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream
			Try 
				Dim schema As System.Xml.Schema.XmlSchema = Nothing
				dsSchema.Write(s1)
				Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
				Do While schemas.MoveNext
					schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
					s2.SetLength(0)
					schema.Write(s2)
					' Schemas are compared by their serialized bytes. A length mismatch skips the
					' schema at once; otherwise bytes are compared until the first difference. For
					' example, with both at 120 bytes and a mismatch at byte 40, Position ends at
					' 41, not 120, so the next schema is tried.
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
		' Reached when no identical schema was found, including when xs had no schema for this
		' namespace.
		xs.Add(dsSchema)
		Return type
	End Function
	
	Public Delegate Sub ConfigRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbConfig.clsRalbetoDtConfigRowChangeEventArgs)
End Class
