Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbServiceTasksType
	
	Partial Friend Class clsDtServiceTasksType
		Inherits System.Data.TypedTableBase(Of clsDrServiceTasksType)
		
		Private m_dcfldServiceTasksTypeID As DataColumn
		
		Private m_dcfldServiceTasksTypeDescription As DataColumn
		
		Private m_dcfldServiceTasksTypeActive As DataColumn
		
		Public Event ServiceTasksTypeRowChanged As ServiceTasksTypeRowChangeEventHandler
		
		Public Event ServiceTasksTypeRowDeleting As ServiceTasksTypeRowChangeEventHandler
		
		Public Event ServiceTasksTypeRowDeleted As ServiceTasksTypeRowChangeEventHandler
		
		Public Overloads Sub AddServiceTasksTypeRow(ByVal row As clsDrServiceTasksType)
			Me.Rows.Add(row)
		End Sub
		
		Public Overloads Function AddServiceTasksTypeRow(ByVal fldServiceTasksTypeID As Long, ByVal fldServiceTasksTypeDescription As String, ByVal fldServiceTasksTypeActive As Boolean) As clsDrServiceTasksType
			Dim rowclsDrServiceTasksType As clsDrServiceTasksType = CType(Me.NewRow,clsDrServiceTasksType)
			Dim columnValuesArray() As Object = New Object() {fldServiceTasksTypeID, fldServiceTasksTypeDescription, fldServiceTasksTypeActive}
			rowclsDrServiceTasksType.ItemArray = columnValuesArray
			Me.Rows.Add(rowclsDrServiceTasksType)
			Return rowclsDrServiceTasksType
		End Function
		
		Public Overrides Function Clone() As System.Data.DataTable
			Dim cln As clsDtServiceTasksType = CType(MyBase.Clone,clsDtServiceTasksType)
			cln.InitVars
			Return cln
		End Function
		
		Protected Overrides Function CreateInstance() As System.Data.DataTable
			Return New clsDtServiceTasksType
		End Function
		
		Friend Sub InitVars()
			Me.m_dcfldServiceTasksTypeID = MyBase.Columns(clsDbServiceTasksType.FieldNamefldServiceTasksTypeID)
			Me.m_dcfldServiceTasksTypeDescription = MyBase.Columns(clsDbServiceTasksType.FieldNamefldServiceTasksTypeDescription)
			Me.m_dcfldServiceTasksTypeActive = MyBase.Columns(clsDbServiceTasksType.FieldNamefldServiceTasksTypeActive)
		End Sub
		
		Private Sub InitClass()
			Me.m_dcfldServiceTasksTypeID = New DataColumn(clsDbServiceTasksType.FieldNamefldServiceTasksTypeID, GetType(Long), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldServiceTasksTypeID.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcfldServiceTasksTypeID)
			Me.m_dcfldServiceTasksTypeDescription = New DataColumn(clsDbServiceTasksType.FieldNamefldServiceTasksTypeDescription, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldServiceTasksTypeDescription.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcfldServiceTasksTypeDescription)
			Me.m_dcfldServiceTasksTypeActive = New DataColumn(clsDbServiceTasksType.FieldNamefldServiceTasksTypeActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldServiceTasksTypeActive.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcfldServiceTasksTypeActive)
		End Sub
		
		Public Function NewServiceTasksTypeRow() As clsDrServiceTasksType
			Return CType(Me.NewRow,clsDrServiceTasksType)
		End Function
		
		Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As DataRow
			Return New clsDrServiceTasksType(builder)
		End Function
		
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrServiceTasksType)
		End Function
		
		Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If (Not (Me.ServiceTasksTypeRowChangedEvent) Is Nothing) Then
				RaiseEvent ServiceTasksTypeRowChanged(Me, New clsDtServiceTasksTypeRowChangeEventArgs(CType(e.Row,clsDrServiceTasksType), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.ServiceTasksTypeRowChangingEvent) Is Nothing) Then
				RaiseEvent ServiceTasksTypeRowChanging(Me, New clsDtServiceTasksTypeRowChangeEventArgs(CType(e.Row,clsDrServiceTasksType), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.ServiceTasksTypeRowDeletedEvent) Is Nothing) Then
				RaiseEvent ServiceTasksTypeRowDeleted(Me, New clsDtServiceTasksTypeRowChangeEventArgs(CType(e.Row,clsDrServiceTasksType), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.ServiceTasksTypeRowDeletingEvent) Is Nothing) Then
				RaiseEvent ServiceTasksTypeRowDeleting(Me, New clsDtServiceTasksTypeRowChangeEventArgs(CType(e.Row,clsDrServiceTasksType), e.Action))
			End If
		End Sub
		
		Public Sub RemoveServiceTasksTypeRow(ByVal row As clsDrServiceTasksType)
			Me.Rows.Remove(row)
		End Sub
		
		Public Delegate Sub ServiceTasksTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtServiceTasksTypeRowChangeEventArgs)
		
	End Class
	
	Friend Class clsDrServiceTasksType
		Inherits System.Data.DataRow
		
		Private m_dtServiceTasksType As clsDtServiceTasksType
		
		Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
			MyBase.New(rb)
			Me.m_dtServiceTasksType = CType(Me.Table,clsDtServiceTasksType)
		End Sub
		
		Public Property fldServiceTasksTypeID() As Long
			Get
				Return CType(Me(Me.m_dtServiceTasksType.fldServiceTasksTypeIDColumn),Long)
			End Get
			Set
				Me(Me.m_dtServiceTasksType.fldServiceTasksTypeIDColumn) = value
			End Set
		End Property
		
		Public Property fldServiceTasksTypeDescription() As String
			Get
				Return CType(Me(Me.m_dtServiceTasksType.fldServiceTasksTypeDescriptionColumn),String)
			End Get
			Set
				Me(Me.m_dtServiceTasksType.fldServiceTasksTypeDescriptionColumn) = value
			End Set
		End Property
		
		Public Property fldServiceTasksTypeActive() As Boolean
			Get
				Return CType(Me(Me.m_dtServiceTasksType.fldServiceTasksTypeActiveColumn),Boolean)
			End Get
			Set
				Me(Me.m_dtServiceTasksType.fldServiceTasksTypeActiveColumn) = value
			End Set
		End Property
		
	End Class
	
	Friend Class clsDtServiceTasksTypeRowChangeEventArgs
		Inherits System.EventArgs
		
		Private eventRow As clsDrServiceTasksType
		
		Private eventAction As System.Data.DataRowAction
		
		Public Sub New(ByVal row As clsDrServiceTasksType, ByVal action As System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		Public ReadOnly Property Row() As clsDrServiceTasksType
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

Friend Class clsDsServiceTasksType
	Inherits System.Data.DataSet
	
	Private dtServiceTasksType As clsDbServiceTasksType.clsDtServiceTasksType
	
	Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Public Sub New()
		MyBase.New
		Me.BeginInit
		Me.InitClass
		Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
		AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
		Me.EndInit
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context, false)
		If (Me.IsBinarySerialized(info, context) = true) Then
			Me.InitVars(false)
			Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
			AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
			AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
			Return
		End If
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
		If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
			Dim ds As System.Data.DataSet = New System.Data.DataSet()
			ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
			If (Not (ds.Tables("ServiceTasksType")) Is Nothing) Then
				MyBase.Tables.Add(New clsDbServiceTasksType.clsDtServiceTasksType(ds.Tables("ServiceTasksType")))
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
		Me.GetSerializationData(info, context)
		Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
	End Sub
	
	<System.ComponentModel.Browsable(false),  _
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
	Public ReadOnly Property ServiceTasksType() As clsDbServiceTasksType.clsDtServiceTasksType
		Get
			Return Me.dtServiceTasksType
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
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Sub InitializeDerivedDataSet()
		Me.BeginInit
		Me.InitClass
		Me.EndInit
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Public Overrides Function Clone() As System.Data.DataSet
		Dim cln As clsDsServiceTasksType = CType(MyBase.Clone,clsDsServiceTasksType)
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
		If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
			Me.Reset
			Dim ds As System.Data.DataSet = New System.Data.DataSet()
			ds.ReadXml(reader)
			If (Not (ds.Tables("ServiceTasksType")) Is Nothing) Then
				MyBase.Tables.Add(New clsDbServiceTasksType.clsDtServiceTasksType(ds.Tables("ServiceTasksType")))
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
		Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
		Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
	End Function
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Friend Overloads Sub InitVars()
		Me.InitVars(true)
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Friend Overloads Sub InitVars(ByVal initTable As Boolean)
		Me.dtServiceTasksType = CType(MyBase.Tables("ServiceTasksType"),clsDbServiceTasksType.clsDtServiceTasksType)
		If (initTable = true) Then
			If (Not (Me.dtServiceTasksType) Is Nothing) Then
				Me.dtServiceTasksType.InitVars
			End If
		End If
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Private Sub InitClass()
		Me.DataSetName = "ServiceTasksType"
		Me.Prefix = ""
		Me.Namespace = "http://tempuri.org/ServiceTasksType.xsd"
		Me.EnforceConstraints = true
		Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
		Me.dtServiceTasksType = New clsDbServiceTasksType.clsDtServiceTasksType()
		MyBase.Tables.Add(Me.dtServiceTasksType)
	End Sub
	
	<System.Diagnostics.DebuggerStepThrough()>  _
	Private Function ShouldSerializeServiceTasksType() As Boolean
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
		Dim ds As clsDsServiceTasksType = New clsDsServiceTasksType()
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
		xs.Add(dsSchema)
		Return type
	End Function
	
	Public Delegate Sub ServiceTasksTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbServiceTasksType.clsDtServiceTasksTypeRowChangeEventArgs)
	
End Class
