' Defines a typed ADO.NET data set that holds one table of delivery details. Its parts are a typed
' table, a typed row and row-change event arguments nested in an outer container class, with the
' data set class at the end. The data set builds or rebuilds its table on construction, on
' deserialization and when reading XML, and these paths call InitVars so that the cached table
' reference and the table's cached column references point at the live objects. Rows are created
' through the table's NewRowFromBuilder, and the typed row properties read and write through the
' column references the table caches. The table turns the base row events into typed events that
' carry the typed row and its action.
Option Strict Off
Option Explicit On

Imports System

Partial Friend NotInheritable Class clsRalbetoDbDeliveryDetails
	
	Partial Friend Class clsRalbetoDtDeliveryDetails
		Inherits Global.System.Data.TypedTableBase(Of clsRalbetoDrDeliveryDetails)
		
		''' <summary>
		''' Cached column references; they stay Nothing until InitClass or InitVars fills them, and
		''' every typed row property reads through them.
		''' </summary>
		Private m_dcDeliveryID As Global.System.Data.DataColumn
		
		Private m_dcOrderID As Global.System.Data.DataColumn
		
		Private m_dcDeliveryPriority As Global.System.Data.DataColumn
		
		Private m_dcDeliveryInstructions As Global.System.Data.DataColumn
		
		Private m_dcUploaded As Global.System.Data.DataColumn
		
		Private m_dcDeliveryDetailsID As Global.System.Data.DataColumn
		
		Private m_dcUpdated As Global.System.Data.DataColumn
		
		''' <summary>
		''' Copies only table-level settings from an untyped table, such as one read from an XML
		''' schema, and no columns or rows, which the data set brings in later through Merge. Case
		''' sensitivity, locale and namespace are set only when they differ from the source's data
		''' set, so otherwise this table keeps inheriting them. The source table must belong to a
		''' data set, because table.DataSet is read without a check.
		''' </summary>
		Friend Sub New(ByVal table As Global.System.Data.DataTable)
			MyBase.New
			Me.TableName = table.TableName
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub
		
		''' <summary>
		''' The base constructor restores the columns, so InitVars only has to look them up by name
		''' to refill the cached references.
		''' </summary>
		Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars
		End Sub
		
		Public ReadOnly Property DeliveryIDColumn() As Global.System.Data.DataColumn
			Get
				Return Me.m_dcDeliveryID
			End Get
		End Property
		
		Public ReadOnly Property OrderIDColumn() As Global.System.Data.DataColumn
			Get
				Return Me.m_dcOrderID
			End Get
		End Property
		
		Public ReadOnly Property DeliveryPriorityColumn() As Global.System.Data.DataColumn
			Get
				Return Me.m_dcDeliveryPriority
			End Get
		End Property
		
		Public ReadOnly Property DeliveryInstructionsColumn() As Global.System.Data.DataColumn
			Get
				Return Me.m_dcDeliveryInstructions
			End Get
		End Property
		
		Public ReadOnly Property UploadedColumn() As Global.System.Data.DataColumn
			Get
				Return Me.m_dcUploaded
			End Get
		End Property
		
		Public ReadOnly Property DeliveryDetailsIDColumn() As Global.System.Data.DataColumn
			Get
				Return Me.m_dcDeliveryDetailsID
			End Get
		End Property
		
		Public ReadOnly Property UpdatedColumn() As Global.System.Data.DataColumn
			Get
				Return Me.m_dcUpdated
			End Get
		End Property
		
		''' <summary>
		''' Counts every entry in Rows, including rows marked deleted whose deletion has not yet
		''' been accepted.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property
		
		''' <summary>
		''' Casts without a check; the cast holds because rows are built only by NewRowFromBuilder.
		''' An index out of range throws from the Rows collection.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrDeliveryDetails
			Get
				Return CType(Me.Rows(index),clsRalbetoDrDeliveryDetails)
			End Get
		End Property
		
		Public Event DeliveryDetailsRowChanging As DeliveryDetailsRowChangeEventHandler
		
		Public Event DeliveryDetailsRowChanged As DeliveryDetailsRowChangeEventHandler
		
		Public Event DeliveryDetailsRowDeleting As DeliveryDetailsRowChangeEventHandler
		
		Public Event DeliveryDetailsRowDeleted As DeliveryDetailsRowChangeEventHandler
		
		Public Overloads Sub AddDeliveryDetailsRow(ByVal row As clsRalbetoDrDeliveryDetails)
			Me.Rows.Add(row)
		End Sub
		
		''' <summary>
		''' Fills the new row in one ItemArray assignment, so the argument order must match the
		''' order in which InitClass adds columns: arguments (5, 12, 1, ...) give DeliveryID 5,
		''' OrderID 12 and DeliveryPriority 1. Adding the row raises the changing and changed events
		''' below.
		''' </summary>
		Public Overloads Function AddDeliveryDetailsRow(ByVal DeliveryID As Integer, ByVal OrderID As Integer, ByVal DeliveryPriority As Short, ByVal DeliveryInstructions As String, ByVal Uploaded As Boolean, ByVal DeliveryDetailsID As Integer, ByVal Updated As Boolean) As clsRalbetoDrDeliveryDetails
			Dim rowclsRalbetoDrDeliveryDetails As clsRalbetoDrDeliveryDetails = CType(Me.NewRow,clsRalbetoDrDeliveryDetails)
			Dim columnValuesArray() As Object = New Object() {DeliveryID, OrderID, DeliveryPriority, DeliveryInstructions, Uploaded, DeliveryDetailsID, Updated}
			rowclsRalbetoDrDeliveryDetails.ItemArray = columnValuesArray
			Me.Rows.Add(rowclsRalbetoDrDeliveryDetails)
			Return rowclsRalbetoDrDeliveryDetails
		End Function
		
		''' <summary>
		''' MyBase.Clone copies the schema into a new instance from CreateInstance, but the copy's
		''' cached column fields are still unset, so InitVars looks them up by name in the cloned
		''' columns.
		''' </summary>
		Public Overrides Function Clone() As Global.System.Data.DataTable
			Dim cln As clsRalbetoDtDeliveryDetails = CType(MyBase.Clone,clsRalbetoDtDeliveryDetails)
			cln.InitVars
			Return cln
		End Function
		
		''' <summary>
		''' The base class calls this when it needs a fresh table of this type, as in Clone, so
		''' copies keep the typed class.
		''' </summary>
		Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
			Return New clsRalbetoDtDeliveryDetails
		End Function
		
		''' <summary>
		''' Looks each column up by name in the existing collection rather than creating it; a name
		''' with no matching column leaves its field Nothing, and the typed row property using that
		''' field then fails.
		''' </summary>
		Friend Sub InitVars()
			Me.m_dcDeliveryID = MyBase.Columns(FieldNameDeliveryID)
			Me.m_dcOrderID = MyBase.Columns(FieldNameOrderID)
			Me.m_dcDeliveryPriority = MyBase.Columns(FieldNameDeliveryPriority)
			Me.m_dcDeliveryInstructions = MyBase.Columns(FieldNameDeliveryInstructions)
			Me.m_dcUploaded = MyBase.Columns(FieldNameUploaded)
			Me.m_dcDeliveryDetailsID = MyBase.Columns(FieldNameDeliveryDetailsID)
			Me.m_dcUpdated = MyBase.Columns(FieldNameUpdated)
		End Sub
		
		''' <summary>
		''' Creates the seven columns, none allowing DBNull, in the order that AddDeliveryDetailsRow
		''' relies on for its ItemArray; changing the order here means changing that array too.
		''' </summary>
		Private Sub InitClass()
			Me.m_dcDeliveryID = New Global.System.Data.DataColumn(FieldNameDeliveryID,GetType(Integer),Nothing,Global.System.Data.MappingType.Element)
			Me.m_dcDeliveryID.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcDeliveryID)
			Me.m_dcOrderID = New Global.System.Data.DataColumn(FieldNameOrderID,GetType(Integer),Nothing,Global.System.Data.MappingType.Element)
			Me.m_dcOrderID.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcOrderID)
			Me.m_dcDeliveryPriority = New Global.System.Data.DataColumn(FieldNameDeliveryPriority,GetType(Short),Nothing,Global.System.Data.MappingType.Element)
			Me.m_dcDeliveryPriority.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcDeliveryPriority)
			Me.m_dcDeliveryInstructions = New Global.System.Data.DataColumn(FieldNameDeliveryInstructions,GetType(String),Nothing,Global.System.Data.MappingType.Element)
			Me.m_dcDeliveryInstructions.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcDeliveryInstructions)
			Me.m_dcUploaded = New Global.System.Data.DataColumn(FieldNameUploaded,GetType(Boolean),Nothing,Global.System.Data.MappingType.Element)
			Me.m_dcUploaded.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcUploaded)
			Me.m_dcDeliveryDetailsID = New Global.System.Data.DataColumn(FieldNameDeliveryDetailsID,GetType(Integer),Nothing,Global.System.Data.MappingType.Element)
			Me.m_dcDeliveryDetailsID.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcDeliveryDetailsID)
			Me.m_dcUpdated = New Global.System.Data.DataColumn(FieldNameUpdated,GetType(Boolean),Nothing,Global.System.Data.MappingType.Element)
			Me.m_dcUpdated.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcUpdated)
		End Sub
		
		''' <summary>
		''' Returns a detached row with the table's schema; it joins the table only after
		''' AddDeliveryDetailsRow or Rows.Add.
		''' </summary>
		Public Function NewDeliveryDetailsRow() As clsRalbetoDrDeliveryDetails
			Return CType(Me.NewRow,clsRalbetoDrDeliveryDetails)
		End Function
		
		''' <summary>
		''' Every row the table creates passes through here, which is what lets the casts to the
		''' typed row class succeed.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
			Return New clsRalbetoDrDeliveryDetails(builder)
		End Function
		
		Protected Overrides Function GetRowType() As Global.System.Type
			Return GetType(clsRalbetoDrDeliveryDetails)
		End Function
		
		Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			' e.Row is always a clsRalbetoDrDeliveryDetails because NewRowFromBuilder creates only
			' that type.
			RaiseEvent DeliveryDetailsRowChanged(Me, New clsRalbetoDtDeliveryDetailsRowChangeEventArgs(CType(e.Row,clsRalbetoDrDeliveryDetails), e.Action))
		End Sub
		
		''' <summary>
		''' Each override calls the base first, so handlers of the base event see the change before
		''' the typed event is raised.
		''' </summary>
		Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			RaiseEvent DeliveryDetailsRowChanging(Me, New clsRalbetoDtDeliveryDetailsRowChangeEventArgs(CType(e.Row,clsRalbetoDrDeliveryDetails), e.Action))
		End Sub
		
		Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			RaiseEvent DeliveryDetailsRowDeleted(Me, New clsRalbetoDtDeliveryDetailsRowChangeEventArgs(CType(e.Row,clsRalbetoDrDeliveryDetails), e.Action))
		End Sub
		
		Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			RaiseEvent DeliveryDetailsRowDeleting(Me, New clsRalbetoDtDeliveryDetailsRowChangeEventArgs(CType(e.Row,clsRalbetoDrDeliveryDetails), e.Action))
		End Sub
		
		''' <summary>
		''' Rows.Remove takes the row out at once instead of marking it deleted, so it is no longer
		''' tracked as a pending deletion.
		''' </summary>
		Public Sub RemoveDeliveryDetailsRow(ByVal row As clsRalbetoDrDeliveryDetails)
			Me.Rows.Remove(row)
		End Sub
		
		''' <summary>
		''' Signature of the four typed row events above; handlers receive the table as sender.
		''' </summary>
		Public Delegate Sub DeliveryDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtDeliveryDetailsRowChangeEventArgs)
		
	End Class
	
	''' <summary>
	''' Typed row; each getter converts the stored object with CType, so reading a property of a
	''' fresh row before its value is set throws, since new cells start as DBNull.
	''' </summary>
	Friend Class clsRalbetoDrDeliveryDetails
		Inherits Global.System.Data.DataRow
		
		Private m_dtDeliveryDetails As clsRalbetoDtDeliveryDetails
		
		''' <summary>
		''' The row's table is fixed once the builder creates it, so caching the typed table here
		''' lets each property reach the column references without casting on every access.
		''' </summary>
		Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
			MyBase.New(rb)
			Me.m_dtDeliveryDetails = CType(Me.Table,clsRalbetoDtDeliveryDetails)
		End Sub
		
		Public Property DeliveryID() As Integer
			Get
				Return CType(Me(Me.m_dtDeliveryDetails.DeliveryIDColumn),Integer)
			End Get
			Set
				Me(Me.m_dtDeliveryDetails.DeliveryIDColumn) = value
			End Set
		End Property
		
		Public Property OrderID() As Integer
			Get
				Return CType(Me(Me.m_dtDeliveryDetails.OrderIDColumn),Integer)
			End Get
			Set
				Me(Me.m_dtDeliveryDetails.OrderIDColumn) = value
			End Set
		End Property
		
		Public Property DeliveryPriority() As Short
			Get
				Return CType(Me(Me.m_dtDeliveryDetails.DeliveryPriorityColumn),Short)
			End Get
			Set
				Me(Me.m_dtDeliveryDetails.DeliveryPriorityColumn) = value
			End Set
		End Property
		
		Public Property DeliveryInstructions() As String
			Get
				Return CType(Me(Me.m_dtDeliveryDetails.DeliveryInstructionsColumn),String)
			End Get
			Set
				Me(Me.m_dtDeliveryDetails.DeliveryInstructionsColumn) = value
			End Set
		End Property
		
		Public Property Uploaded() As Boolean
			Get
				Return CType(Me(Me.m_dtDeliveryDetails.UploadedColumn),Boolean)
			End Get
			Set
				Me(Me.m_dtDeliveryDetails.UploadedColumn) = value
			End Set
		End Property
		
		Public Property DeliveryDetailsID() As Integer
			Get
				Return CType(Me(Me.m_dtDeliveryDetails.DeliveryDetailsIDColumn),Integer)
			End Get
			Set
				Me(Me.m_dtDeliveryDetails.DeliveryDetailsIDColumn) = value
			End Set
		End Property
		
		Public Property Updated() As Boolean
			Get
				Return CType(Me(Me.m_dtDeliveryDetails.UpdatedColumn),Boolean)
			End Get
			Set
				Me(Me.m_dtDeliveryDetails.UpdatedColumn) = value
			End Set
		End Property
		
	End Class
	
	''' <summary>
	''' Carries the typed row and its DataRowAction, such as Add, Change or Delete, from the base
	''' event arguments to typed handlers.
	''' </summary>
	Friend Class clsRalbetoDtDeliveryDetailsRowChangeEventArgs
		Inherits Global.System.EventArgs
		
		Private eventRow As clsRalbetoDrDeliveryDetails
		
		Private eventAction As Global.System.Data.DataRowAction
		
		Public Sub New(ByVal row As clsRalbetoDrDeliveryDetails, ByVal action As Global.System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		Public ReadOnly Property Row() As clsRalbetoDrDeliveryDetails
			Get
				Return Me.eventRow
			End Get
		End Property
		
		Public ReadOnly Property Action() As Global.System.Data.DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
		
	End Class
	
End Class

''' <summary>
''' Typed data set owning the delivery details table; the dtDeliveryDetails field has to be
''' refreshed through InitVars whenever the Tables collection is rebuilt.
''' </summary>
Friend Class clsRalbetoDsDeliveryDetails
	Inherits Global.System.Data.DataSet
	
	Private dtDeliveryDetails As clsRalbetoDbDeliveryDetails.clsRalbetoDtDeliveryDetails
	
	''' <summary>
	''' Starts at IncludeSchema and is set to the same value again by InitClass; Clone copies it to
	''' the copy.
	''' </summary>
	Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Public Sub New()
		MyBase.New
		Me.BeginInit
		Me.InitClass
		Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
		AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
		Me.EndInit
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context, false)
		If (Me.IsBinarySerialized(info, context) = true) Then
			Me.InitVars(false)
			Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
			AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
			AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
			Return
		End If
		' With IncludeSchema, the schema string is read into a scratch data set, its
		' DeliveryDetails table is wrapped in the typed table, the data set settings are copied,
		' and Merge with MissingSchemaAction.Add brings in any remaining schema; otherwise the
		' schema is read straight into this data set. On both paths GetSerializationData then
		' loads the data.
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
		If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
			Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
			ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
			If (Not (ds.Tables("DeliveryDetails")) Is Nothing) Then
				MyBase.Tables.Add(New clsRalbetoDbDeliveryDetails.clsRalbetoDtDeliveryDetails(ds.Tables("DeliveryDetails")))
			End If
			Me.DataSetName = ds.DataSetName
			Me.Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Me.Locale = ds.Locale
			Me.CaseSensitive = ds.CaseSensitive
			Me.EnforceConstraints = ds.EnforceConstraints
			Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
			Me.InitVars
		Else
			Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
		End If
		Me.GetSerializationData(info, context)
		Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
	End Sub
	
	''' <summary>
	''' Returns the cached field, so it gives Nothing if InitVars last ran when no table named
	''' DeliveryDetails was present.
	''' </summary>
	<Global.System.ComponentModel.Browsable(false),  _
	 Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
	Public ReadOnly Property DeliveryDetails() As clsRalbetoDbDeliveryDetails.clsRalbetoDtDeliveryDetails
		Get
			Return Me.dtDeliveryDetails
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
	
	''' <summary>
	''' Shadowed only to hide Tables from designer serialization; it returns the base collection
	''' unchanged.
	''' </summary>
	<Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
		Get
			Return MyBase.Tables
		End Get
	End Property
	
	<Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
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
	Public Overrides Function Clone() As Global.System.Data.DataSet
		Dim cln As clsRalbetoDsDeliveryDetails = CType(MyBase.Clone,clsRalbetoDsDeliveryDetails)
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
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
		If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
			Me.Reset
			Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
			ds.ReadXml(reader)
			If (Not (ds.Tables("DeliveryDetails")) Is Nothing) Then
				MyBase.Tables.Add(New clsRalbetoDbDeliveryDetails.clsRalbetoDtDeliveryDetails(ds.Tables("DeliveryDetails")))
			End If
			Me.DataSetName = ds.DataSetName
			Me.Prefix = ds.Prefix
			Me.Namespace = ds.Namespace
			Me.Locale = ds.Locale
			Me.CaseSensitive = ds.CaseSensitive
			Me.EnforceConstraints = ds.EnforceConstraints
			Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
			Me.InitVars
		Else
			Me.ReadXml(reader)
			Me.InitVars
		End If
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
		Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
		Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
		stream.Position = 0
		Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Friend Overloads Sub InitVars()
		Me.InitVars(true)
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Friend Overloads Sub InitVars(ByVal initTable As Boolean)
		Me.dtDeliveryDetails = CType(MyBase.Tables("DeliveryDetails"),clsRalbetoDbDeliveryDetails.clsRalbetoDtDeliveryDetails)
		If (initTable = true) Then
			If (Not (Me.dtDeliveryDetails) Is Nothing) Then
				Me.dtDeliveryDetails.InitVars
			End If
		End If
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Private Sub InitClass()
		Me.DataSetName = "DeliveryDetails"
		Me.Prefix = ""
		Me.Namespace = "http://tempuri.org/DeliveryDetails.xsd"
		Me.EnforceConstraints = true
		Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
		Me.dtDeliveryDetails = New clsRalbetoDbDeliveryDetails.clsRalbetoDtDeliveryDetails()
		MyBase.Tables.Add(Me.dtDeliveryDetails)
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Private Function ShouldSerializeDeliveryDetails() As Boolean
		Return false
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
		If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
			Me.InitVars
		End If
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
		Dim ds As clsRalbetoDsDeliveryDetails = New clsRalbetoDsDeliveryDetails()
		Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
		Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
		Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
		any.Namespace = ds.Namespace
		sequence.Items.Add(any)
		type.Particle = sequence
		Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
		If xs.Contains(dsSchema.TargetNamespace) Then
			Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
			Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
			Try 
				Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
				dsSchema.Write(s1)
				Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
				Do While schemas.MoveNext
					schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
					s2.SetLength(0)
					schema.Write(s2)
					If (s1.Length = s2.Length) Then
						s1.Position = 0
						s2.Position = 0
						
						' The loop body is empty; each check of the condition advances both
						' streams by one byte, and the loop stops at the first mismatch or at the
						' end of s1.
						Do While ((s1.Position <> s1.Length)  _
									AndAlso (s1.ReadByte = s2.ReadByte))
							
							
						Loop
						If (s1.Position = s1.Length) Then
							Return type
						End If
					End If
					
				Loop
			Finally
				' Both streams are closed on every exit, including the early return from inside
				' the loop.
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
	
	''' <summary>
	''' Same shape as the table's nested delegate, but declared on the data set; the table's events
	''' are typed with their own nested delegate.
	''' </summary>
	Public Delegate Sub DeliveryDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbDeliveryDetails.clsRalbetoDtDeliveryDetailsRowChangeEventArgs)
End Class
