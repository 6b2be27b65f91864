' A typed ADO.NET DataSet holding one table of pricing rows, each with a code, integer minimum and
' maximum fat, and decimal minimum weight, maximum weight and penalty. The table class builds its
' columns, caches references to them, creates typed rows and re-raises row events with typed
' arguments; the row class reads and writes its values through the table it was built for. The
' DataSet class creates and registers that table and keeps a cached reference to it. After
' cloning, deserializing, reading XML or removing a table or relation, InitVars must run again so
' the cached table and column references point at the current objects.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbPricingOtherData
	Partial Friend Class clsDtPricingOtherData
		Inherits System.Data.TypedTableBase(Of clsDrPricingOtherData)
		
        ''' <summary>
        ''' Cached column references, first set by InitClass when the columns are created and set
        ''' again by InitVars, which looks them up by name in the Columns collection.
        ''' </summary>
        Private m_dcfldPricingOtherCode As DataColumn
		
        Private m_dcfldPricingOtherMinFat As DataColumn
		
        Private m_dcfldPricingOtherMaxFat As DataColumn
		
        Private m_dcfldPricingOtherMinWeight As DataColumn
		
        Private m_dcfldPricingOtherMaxWeight As DataColumn
		
        Private m_dcfldPricingOtherPenalty As DataColumn
		
		''' <summary>
		''' The index is a zero-based position in Rows, so an out-of-range value throws from the row
		''' collection. The cast holds because every row of this table is created by
		''' NewRowFromBuilder.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPricingOtherData
			Get
				Return CType(Me.Rows(index), clsDrPricingOtherData)
			End Get
		End Property
		
		''' <summary>
		''' These four events are raised from the On* overrides below, after the base DataTable
		''' events, and only when at least one handler is attached.
		''' </summary>
		Public Event PricingOtherDataRowChanging As PricingOtherDataRowChangeEventHandler
		
		Public Event PricingOtherDataRowChanged As PricingOtherDataRowChangeEventHandler
		
		Public Event PricingOtherDataRowDeleting As PricingOtherDataRowChangeEventHandler
		
		Public Event PricingOtherDataRowDeleted As PricingOtherDataRowChangeEventHandler
		
		''' <summary>
		''' The row must have been made by NewPricingOtherDataRow on this table and not yet added;
		''' the row collection rejects a row that belongs to another table or is already present.
		''' </summary>
		Public Overloads Sub AddPricingOtherDataRow(ByVal row As clsDrPricingOtherData)
			Me.Rows.Add(row)
		End Sub
		
        Public Overloads Function AddPricingOtherDataRow(ByVal fldPricingOtherCode As String, ByVal fldPricingOtherMinFat As Integer, ByVal fldPricingOtherMaxFat As Integer, ByVal fldPricingOtherMinWeight As Decimal, ByVal fldPricingOtherMaxWeight As Decimal, ByVal fldPricingOtherPenalty As Decimal) As clsDrPricingOtherData
            Dim rowclsDrPricingOtherData As clsDrPricingOtherData = CType(Me.NewRow, clsDrPricingOtherData)
            ' The array order must match the column order set in InitClass. For example, ("A", 3,
            ' 5, 10.5D, 20D, 1.25D) gives code "A", min fat 3, max fat 5, min weight 10.5, max
            ' weight 20 and penalty 1.25.
            Dim columnValuesArray() As Object = New Object() {fldPricingOtherCode, fldPricingOtherMinFat, fldPricingOtherMaxFat, fldPricingOtherMinWeight, fldPricingOtherMaxWeight, fldPricingOtherPenalty}
            rowclsDrPricingOtherData.ItemArray = columnValuesArray
            ' Adding the row runs the table's checks and raises RowChanging and RowChanged with
            ' action Add, which also fires the typed events.
            Me.Rows.Add(rowclsDrPricingOtherData)
            Return rowclsDrPricingOtherData
        End Function
		
		''' <summary>
		''' The base Clone copies the schema but not the rows. InitVars then points the clone's
		''' cached column fields at the clone's own columns rather than at this table's columns.
		''' </summary>
		Public Overrides Function Clone() As System.Data.DataTable
			Dim cln As clsDtPricingOtherData = CType(MyBase.Clone, clsDtPricingOtherData)
			cln.InitVars
			Return cln
		End Function
		
		Protected Overrides Function CreateInstance() As System.Data.DataTable
			Return New clsDtPricingOtherData
		End Function
		
		''' <summary>
		''' A column name that is not found yields Nothing from the name lookup, so the matching
		''' field is left Nothing instead of raising an error here.
		''' </summary>
		Friend Sub InitVars()
			Me.m_dcfldPricingOtherCode = MyBase.Columns(FieldNamefldPricingOtherCode)
			Me.m_dcfldPricingOtherMinFat = MyBase.Columns(FieldNamefldPricingOtherMinFat)
			Me.m_dcfldPricingOtherMaxFat = MyBase.Columns(FieldNamefldPricingOtherMaxFat)
			Me.m_dcfldPricingOtherMinWeight = MyBase.Columns(FieldNamefldPricingOtherMinWeight)
			Me.m_dcfldPricingOtherMaxWeight = MyBase.Columns(FieldNamefldPricingOtherMaxWeight)
			Me.m_dcfldPricingOtherPenalty = MyBase.Columns(FieldNamefldPricingOtherPenalty)
		End Sub
		
		''' <summary>
		''' The order of the Add calls sets each column's ordinal position, and the ItemArray in
		''' AddPricingOtherDataRow depends on it. No column allows DBNull, and MappingType.Element
		''' writes each value as a child element in XML.
		''' </summary>
		Private Sub InitClass()
            Me.m_dcfldPricingOtherCode = New DataColumn(FieldNamefldPricingOtherCode, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPricingOtherCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPricingOtherCode)
            Me.m_dcfldPricingOtherMinFat = New DataColumn(FieldNamefldPricingOtherMinFat, GetType(Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPricingOtherMinFat.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPricingOtherMinFat)
            Me.m_dcfldPricingOtherMaxFat = New DataColumn(FieldNamefldPricingOtherMaxFat, GetType(Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPricingOtherMaxFat.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPricingOtherMaxFat)
            Me.m_dcfldPricingOtherMinWeight = New DataColumn(FieldNamefldPricingOtherMinWeight, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPricingOtherMinWeight.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPricingOtherMinWeight)
            Me.m_dcfldPricingOtherMaxWeight = New DataColumn(FieldNamefldPricingOtherMaxWeight, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPricingOtherMaxWeight.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPricingOtherMaxWeight)
            Me.m_dcfldPricingOtherPenalty = New DataColumn(FieldNamefldPricingOtherPenalty, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldPricingOtherPenalty.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldPricingOtherPenalty)
		End Sub
		
		''' <summary>
		''' Returns a detached row that is not yet in Rows; it takes part in the table only after
		''' AddPricingOtherDataRow.
		''' </summary>
		Public Function NewPricingOtherDataRow() As clsDrPricingOtherData
			Return CType(Me.NewRow, clsDrPricingOtherData)
		End Function
		
        ''' <summary>
        ''' Every NewRow call on this table goes through here, which is why the casts to
        ''' clsDrPricingOtherData elsewhere in the class succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New clsDrPricingOtherData(builder)
        End Function
		
		''' <summary>
		''' Tells the base DataTable which row type to use when it creates arrays of rows, so those
		''' arrays are typed as well.
		''' </summary>
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(Global.PlantControlSystemManager.clsDbPricingOtherData.clsDrPricingOtherData)
		End Function
		
		''' <summary>
		''' The base call comes first, so untyped RowChanged handlers run before the typed event.
		''' e.Action is passed on unchanged, for example Add, Change or Commit.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If (Not (Me.PricingOtherDataRowChangedEvent) Is Nothing) Then
                RaiseEvent PricingOtherDataRowChanged(Me, New clsDtPricingOtherDataRowChangeEventArgs(CType(e.Row, clsDrPricingOtherData), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.PricingOtherDataRowChangingEvent) Is Nothing) Then
                RaiseEvent PricingOtherDataRowChanging(Me, New clsDtPricingOtherDataRowChangeEventArgs(CType(e.Row, clsDrPricingOtherData), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Runs after the row is marked Deleted. A handler reading the row's current values at this
		''' point gets an exception from DataRow; it has to ask for the Original version.
		''' </summary>
		Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.PricingOtherDataRowDeletedEvent) Is Nothing) Then
                RaiseEvent PricingOtherDataRowDeleted(Me, New clsDtPricingOtherDataRowChangeEventArgs(CType(e.Row, clsDrPricingOtherData), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Runs before the deletion takes effect, so handlers can still read the row's current
		''' values.
		''' </summary>
		Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.PricingOtherDataRowDeletingEvent) Is Nothing) Then
                RaiseEvent PricingOtherDataRowDeleting(Me, New clsDtPricingOtherDataRowChangeEventArgs(CType(e.Row, clsDrPricingOtherData), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Removes the row from the collection outright instead of marking it Deleted with Delete,
		''' so no pending deletion is left in the table.
		''' </summary>
		Public Sub RemovePricingOtherDataRow(ByVal row As clsDrPricingOtherData)
			Me.Rows.Remove(row)
		End Sub
		
		Public Delegate Sub PricingOtherDataRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPricingOtherDataRowChangeEventArgs)
		
	End Class
	
    Friend Class clsDrPricingOtherData
        Inherits System.Data.DataRow
        ''' <summary>
        ''' Set once in the constructor from the table that created the row; every property accessor
        ''' reads its column through it.
        ''' </summary>
        Private m_dtPricingOtherData As clsDtPricingOtherData
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPricingOtherData = CType(Me.Table, clsDtPricingOtherData)
        End Sub
        ''' <summary>
        ''' Each setter goes through the DataRow indexer. For a row that is already in the table and
        ''' not inside BeginEdit, that raises RowChanging and RowChanged with action Change. Each
        ''' getter casts the stored object to the property type.
        ''' </summary>
        Public Property fldPricingOtherCode() As String
            Get
                Return CType(Me(Me.m_dtPricingOtherData.fldPricingOtherCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPricingOtherData.fldPricingOtherCodeColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' Stored in an Int32 column, so values are whole numbers from Integer.MinValue to
        ''' Integer.MaxValue.
        ''' </summary>
        Public Property fldPricingOtherMinFat() As Integer
            Get
                Return CType(Me(Me.m_dtPricingOtherData.fldPricingOtherMinFatColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricingOtherData.fldPricingOtherMinFatColumn) = value
            End Set
        End Property
        Public Property fldPricingOtherMaxFat() As Integer
            Get
                Return CType(Me(Me.m_dtPricingOtherData.fldPricingOtherMaxFatColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricingOtherData.fldPricingOtherMaxFatColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' The weight and penalty properties use Decimal columns, so fractional values such as 10.5
        ''' are kept exactly.
        ''' </summary>
        Public Property fldPricingOtherMinWeight() As Decimal
            Get
                Return CType(Me(Me.m_dtPricingOtherData.fldPricingOtherMinWeightColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricingOtherData.fldPricingOtherMinWeightColumn) = value
            End Set
        End Property
        Public Property fldPricingOtherMaxWeight() As Decimal
            Get
                Return CType(Me(Me.m_dtPricingOtherData.fldPricingOtherMaxWeightColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricingOtherData.fldPricingOtherMaxWeightColumn) = value
            End Set
        End Property
        Public Property fldPricingOtherPenalty() As Decimal
            Get
                Return CType(Me(Me.m_dtPricingOtherData.fldPricingOtherPenaltyColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricingOtherData.fldPricingOtherPenaltyColumn) = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Carries the typed row and the DataRowAction into the typed row events; both values are set
    ''' once in the constructor and exposed read-only.
    ''' </summary>
    Friend Class clsDtPricingOtherDataRowChangeEventArgs
        Inherits System.EventArgs
        Private eventRow As clsDrPricingOtherData
		
		Private eventAction As System.Data.DataRowAction
		
        Public Sub New(ByVal row As clsDrPricingOtherData, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        Public ReadOnly Property Row() As clsDrPricingOtherData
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
''' The DataSet wrapper that owns the single PricingOtherData table and rebinds its cached reference
''' whenever the table set may have changed.
''' </summary>
Friend Class clsDsPricingOtherData
	Inherits System.Data.DataSet
	
    ''' <summary>
    ''' Cached table reference behind the PricingOtherData property; InitVars sets it again by
    ''' looking up the table name.
    ''' </summary>
    Private dtPricingOtherData As clsDbPricingOtherData.clsDtPricingOtherData
	
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
	
    <System.Diagnostics.DebuggerStepThrough()> _
	Public Sub New()
		MyBase.New
		Me.BeginInit
		Me.InitClass
		Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
		AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
		Me.EndInit
	End Sub
	
    <System.Diagnostics.DebuggerStepThrough()> _
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		' When the payload is binary, the base constructor has already restored the content, so
		' only the table reference is rebound (without refreshing columns) and the handlers are
		' attached before returning early.
		MyBase.New(info, context, false)
		If (Me.IsBinarySerialized(info, context) = true) Then
			Me.InitVars(false)
			Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
			AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
			AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
			Return
		End If
		' Otherwise the schema text comes from the "XmlSchema" entry. With IncludeSchema it is
		' read into a scratch DataSet, the PricingOtherData table is wrapped in the typed class,
		' DataSet settings are copied, and Merge with MissingSchemaAction.Add brings in any other
		' tables.
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)),String)
		If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
			Dim ds As System.Data.DataSet = New System.Data.DataSet
			Dim schemaReader As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema))
			' Setting XmlResolver to Nothing stops the reader from fetching external resources
			' named in the schema text.
			schemaReader.XmlResolver = Nothing
			ds.ReadXmlSchema(schemaReader)
			If (Not (ds.Tables("PricingOtherData")) Is Nothing) Then
			    MyBase.Tables.Add(New clsDbPricingOtherData.clsDtPricingOtherData(ds.Tables("PricingOtherData")))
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
			' With ExcludeSchema the schema is read straight into this instance instead of going
			' through a scratch DataSet.
			Dim schemaReader As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema))
			schemaReader.XmlResolver = Nothing
			Me.ReadXmlSchema(schemaReader)
		End If
		' Row data is loaded only after the schema is in place; the schema-change handlers are
		' attached after that.
		Me.GetSerializationData(info, context)
		Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
	End Sub
	
    ''' <summary>
    ''' Returns Nothing when no table named PricingOtherData was bound, for example after reading
    ''' data that lacked it.
    ''' </summary>
    <System.ComponentModel.Browsable(false), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property PricingOtherData() As clsDbPricingOtherData.clsDtPricingOtherData
		Get
			Return Me.dtPricingOtherData
		End Get
	End Property
	
    ''' <summary>
    ''' Backed by a field that starts as IncludeSchema; InitClass sets the same value again and
    ''' Clone copies it to the clone.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(true), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property
	
    ''' <summary>
    ''' Tables and Relations are shadowed only to hide them from designer serialization; both return
    ''' the base collections.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
	
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
	
    <System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Sub InitializeDerivedDataSet()
		Me.BeginInit
		Me.InitClass
		Me.EndInit
	End Sub
	
    <System.Diagnostics.DebuggerStepThrough()> _
	Public Overrides Function Clone() As System.Data.DataSet
		Dim cln As clsDsPricingOtherData = CType(MyBase.Clone, clsDsPricingOtherData)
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
			If (Not (ds.Tables("PricingOtherData")) Is Nothing) Then
			    MyBase.Tables.Add(New clsDbPricingOtherData.clsDtPricingOtherData(ds.Tables("PricingOtherData")))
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
			' Without an inline schema, the XML is read into the existing typed schema, and
			' InitVars then refreshes the cached references.
			Me.ReadXml(reader)
			Me.InitVars
		End If
	End Sub
	
    <System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
		' The schema is written into memory, and the stream is rewound to position 0 so the reader
		' parses from the start rather than from the end of what was written.
		Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
		Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
		stream.Position = 0
		Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
	End Function
	
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        ' The parameterless form also refreshes the table's cached columns. Only the binary
        ' deserialization path passes False to skip that step.
        Me.InitVars(True)
    End Sub
	
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' A table that has this name but is not the typed class makes the CType throw
        ' InvalidCastException. If no table has this name, the field becomes Nothing and the
        ' column refresh is skipped.
        Me.dtPricingOtherData = CType(MyBase.Tables("PricingOtherData"), clsDbPricingOtherData.clsDtPricingOtherData)
        If (initTable = true) Then
            If (Not (Me.dtPricingOtherData) Is Nothing) Then
                Me.dtPricingOtherData.InitVars
            End If
        End If
    End Sub
	
    <System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitClass()
		' Sets the DataSet name, prefix and namespace, turns on constraint checking, then creates
		' the typed table and registers it in Tables.
		Me.DataSetName = "PricingOtherData"
		Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PricingOtherData.xsd"
		Me.EnforceConstraints = true
		Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
		Me.dtPricingOtherData = New clsDbPricingOtherData.clsDtPricingOtherData
		MyBase.Tables.Add(Me.dtPricingOtherData)
	End Sub
	
    <System.Diagnostics.DebuggerStepThrough()> _
	Private Function ShouldSerializePricingOtherData() As Boolean
		Return false
	End Function
	
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger rebinding, so removing the PricingOtherData table leaves the
        ' cached field Nothing; additions leave the field unchanged.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
	
    <System.Diagnostics.DebuggerStepThrough()> _
	Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
		Dim ds As clsDsPricingOtherData = New clsDsPricingOtherData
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
				' The candidate's bytes are compared only when the two lengths match. For example,
				' with two 500-byte streams that first differ at byte 120, the loop stops with
				' s1.Position at 121, so the next schema is tried.
				dsSchema.Write(s1)
				Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
				Do While schemas.MoveNext
					schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
					' s2 is truncated before each candidate is written, so leftover bytes from an
					' earlier schema never affect the comparison.
					s2.SetLength(0)
					schema.Write(s2)
					If (s1.Length = s2.Length) Then
						s1.Position = 0
						s2.Position = 0
						
						Do While ((s1.Position <> s1.Length)  _
									AndAlso (s1.ReadByte = s2.ReadByte))
							
							
						Loop
						' Reaching the end of s1 counts as a match, and the type is returned
						' without adding the schema again.
						If (s1.Position = s1.Length) Then
							Return type
						End If
					End If
					
				Loop
			Finally
				' Runs on every exit, including the early Return from inside the loop, so both
				' memory streams are always closed.
				If (Not (s1) Is Nothing) Then
					s1.Close
				End If
				If (Not (s2) Is Nothing) Then
					s2.Close
				End If
			End Try
		End If
		' Reached when xs holds no schema for the namespace or when none of the ones it holds
		' matched byte for byte.
		xs.Add(dsSchema)
		Return type
	End Function
	
    Public Delegate Sub PricingOtherDataRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbPricingOtherData.clsDtPricingOtherDataRowChangeEventArgs)
	
End Class
