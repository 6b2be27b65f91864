' Defines a strongly typed ADO.NET table, row class and row-change event arguments for till count
' denominations, plus a typed DataSet that hosts that table. The table defines four non-null
' columns (integer ID, string name, decimal value, integer sort index) and hands out typed rows
' through NewRowFromBuilder, so NewRow and the Add methods yield rows whose properties read and
' write through the table's cached column references. The table re-raises the base row change and
' delete notifications as typed events wrapping the row and its action. The DataSet creates and
' registers the table, rebuilds it from binary or XML serialized data, and re-binds its cached
' table and column references through InitVars after cloning, reloading or a table removal.
Partial Class clsDbPosTillCountDenominations

	Partial Friend Class clsDtPosTillCountDenominations
		Inherits TypedTableBase(Of clsDrPosTillCountDenominations)

#Region "DataColumns"
#End Region

#Region "Events"
		''' <summary>
		''' Raised from OnRowDeleted after the base DataTable has finished the deletion, and only
		''' when at least one handler is attached.
		''' </summary>
		Public Event PosTillCountDenominationsRowDeleted As PosTillCountDenominationsRowChangeEventHandler
#End Region

#Region "Public Methods"
		''' <summary>
		''' DataRowCollection.Add rejects a row that already belongs to another table, so pass a row
		''' created by this table's NewPosTillCountDenominationsRow.
		''' </summary>
		Public Overloads Sub AddPosTillCountDenominationsRow(ByVal row As clsDrPosTillCountDenominations)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' ItemArray assigns by position, so the array order must match the order InitClass adds
		''' the columns. For example (1, "Ten", 10.00D, 3) puts 1 in the ID, "Ten" in the name,
		''' 10.00 in the value and 3 in the sort index.
		''' </summary>
		Public Overloads Function AddPosTillCountDenominationsRow(ByVal DenominationID As Integer, ByVal Name As String, ByVal Value As Decimal, ByVal SortIndex As Integer) As clsDrPosTillCountDenominations
			Dim rowPosTillCountDenominationsRow As clsDrPosTillCountDenominations = CType((Me.NewRow), clsDrPosTillCountDenominations)
			Dim columnValuesArray() As Object = New Object() {DenominationID, Name, Value, SortIndex}
			rowPosTillCountDenominationsRow.ItemArray = columnValuesArray
			Me.Rows.Add(rowPosTillCountDenominationsRow)
			Return rowPosTillCountDenominationsRow
		End Function

		''' <summary>
		''' MyBase.Clone copies the schema into an instance from CreateInstance. InitVars then
		''' points the cached column fields at the clone's own columns; otherwise they would still
		''' reference the source table's columns.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As clsDtPosTillCountDenominations = CType(MyBase.Clone(), clsDtPosTillCountDenominations)
			cln.InitVars()
			Return cln
		End Function

		''' <summary>
		''' The DataTable base calls this when it needs an empty table of the same type, so clones
		''' stay typed.
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsDtPosTillCountDenominations
		End Function

		''' <summary>
		''' Re-binds the column fields by name when the columns already exist, as after cloning. A
		''' name that is not present leaves its field Nothing.
		''' </summary>
		Friend Sub InitVars()
			Me.m_dcDenominationID = Me.Columns(clsDbPosTillCountDenominations.FieldNameDenominationID)
			Me.m_dcName = Me.Columns(clsDbPosTillCountDenominations.FieldNameName)
			Me.m_dcValue = Me.Columns(clsDbPosTillCountDenominations.FieldNameValue)
			Me.m_dcSortIndex = Me.Columns(clsDbPosTillCountDenominations.FieldNameSortIndex)
		End Sub

		''' <summary>
		''' Builds the columns from scratch, and their order here fixes the ItemArray order used
		''' above. Every column rejects DBNull, so a row missing any of the four values fails when
		''' it is added to the table.
		''' </summary>
		Private Sub InitClass()
			Me.m_dcDenominationID = New DataColumn(clsDbPosTillCountDenominations.FieldNameDenominationID, GetType(Integer), Nothing, MappingType.Element)
			Me.m_dcDenominationID.AllowDBNull = False
			Me.Columns.Add(Me.m_dcDenominationID)
			Me.m_dcName = New DataColumn(clsDbPosTillCountDenominations.FieldNameName, GetType(String), Nothing, MappingType.Element)
			Me.m_dcName.AllowDBNull = False
			Me.Columns.Add(Me.m_dcName)
			Me.m_dcValue = New DataColumn(clsDbPosTillCountDenominations.FieldNameValue, GetType(Decimal), Nothing, MappingType.Element)
			Me.m_dcValue.AllowDBNull = False
			Me.Columns.Add(Me.m_dcValue)
			Me.m_dcSortIndex = New DataColumn(clsDbPosTillCountDenominations.FieldNameSortIndex, GetType(Integer), Nothing, MappingType.Element)
			Me.m_dcSortIndex.AllowDBNull = False
			Me.Columns.Add(Me.m_dcSortIndex)
		End Sub

		''' <summary>
		''' Returns a detached typed row. Set its four properties, then pass it to
		''' AddPosTillCountDenominationsRow.
		''' </summary>
		Public Function NewPosTillCountDenominationsRow() As clsDrPosTillCountDenominations
			Return CType(Me.NewRow, clsDrPosTillCountDenominations)
		End Function

		''' <summary>
		''' The base class routes every row it creates through here, which is why the CType casts to
		''' the typed row elsewhere in this class succeed.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsDrPosTillCountDenominations(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrPosTillCountDenominations)
		End Function

		''' <summary>
		''' The base call runs first, so plain RowChanged subscribers are notified before the typed
		''' event. The check on the event's backing field skips building event args when nobody
		''' listens.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If (Not (Me.PosTillCountDenominationsRowChangedEvent) Is Nothing) Then
				RaiseEvent PosTillCountDenominationsRowChanged(Me, New clsDtPosTillCountDenominationsRowChangeEventArgs(CType(e.Row, clsDrPosTillCountDenominations), e.Action))
			End If
		End Sub

		''' <summary>
		''' Raised before the change is applied; an exception thrown by a handler aborts the change
		''' in the DataTable.
		''' </summary>
		Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.PosTillCountDenominationsRowChangingEvent) Is Nothing) Then
				RaiseEvent PosTillCountDenominationsRowChanging(Me, New clsDtPosTillCountDenominationsRowChangeEventArgs(CType(e.Row, clsDrPosTillCountDenominations), e.Action))
			End If
		End Sub

		''' <summary>
		''' By this point the row's state is Deleted, so handlers can read only its original-version
		''' values; reading current values throws.
		''' </summary>
		Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.PosTillCountDenominationsRowDeletedEvent) Is Nothing) Then
				RaiseEvent PosTillCountDenominationsRowDeleted(Me, New clsDtPosTillCountDenominationsRowChangeEventArgs(CType(e.Row, clsDrPosTillCountDenominations), e.Action))
			End If
		End Sub

		''' <summary>
		''' Raised while the row is still intact, so handlers can still read its current values
		''' here.
		''' </summary>
		Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.PosTillCountDenominationsRowDeletingEvent) Is Nothing) Then
				RaiseEvent PosTillCountDenominationsRowDeleting(Me, New clsDtPosTillCountDenominationsRowChangeEventArgs(CType(e.Row, clsDrPosTillCountDenominations), e.Action))
			End If
		End Sub

		''' <summary>
		''' Rows.Remove takes the row out of the collection entirely, unlike DataRow.Delete, which
		''' only marks it Deleted.
		''' </summary>
		Public Sub RemovePosTillCountDenominationsRow(ByVal row As clsDrPosTillCountDenominations)
			Me.Rows.Remove(row)
		End Sub
#End Region

#Region "Event Handlers"
		''' <summary>
		''' One signature shared by the typed changing, changed, deleting and deleted events.
		''' </summary>
		Public Delegate Sub PosTillCountDenominationsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosTillCountDenominationsRowChangeEventArgs)
#End Region

	End Class


	''' <summary>
	'''Row class for table PosTillCountDenominations
	'''</summary>
	Friend Class clsDrPosTillCountDenominations
		Inherits DataRow

#Region "Class Variables"
		''' <summary>
		''' Set once in the constructor; every property below reads its column objects through this
		''' reference.
		''' </summary>
		Private m_dtPosTillCountDenominations As clsDtPosTillCountDenominations
#End Region

		''' <summary>
		''' Reached through NewRowFromBuilder, after the builder has already attached the row to its
		''' table, so Me.Table is the owning typed table.
		''' </summary>
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			Me.m_dtPosTillCountDenominations = CType(Me.Table, clsDtPosTillCountDenominations)
		End Sub

#Region "Public Properties"

		Public Property DenominationID() As Integer
			Get
				' A new row's columns hold DBNull until they are assigned, so reading a property
				' before setting it throws an InvalidCastException.
				Return CType(Me(Me.m_dtPosTillCountDenominations.DenominationIDColumn), Integer)
			End Get
			Set(ByVal Value As Integer)
				Me(Me.m_dtPosTillCountDenominations.DenominationIDColumn) = Value
			End Set
		End Property

		Public Property Name() As String
			Get
				Return CType(Me(Me.m_dtPosTillCountDenominations.NameColumn), String)
			End Get
			Set(ByVal Value As String)
				Me(Me.m_dtPosTillCountDenominations.NameColumn) = Value
			End Set
		End Property

		''' <summary>
		''' Decimal keeps the denomination amount exact, with no binary floating-point rounding.
		''' </summary>
		Public Property Value() As Decimal
			Get
				Return CType(Me(Me.m_dtPosTillCountDenominations.ValueColumn), Decimal)
			End Get
			Set(ByVal Value As Decimal)
				Me(Me.m_dtPosTillCountDenominations.ValueColumn) = Value
			End Set
		End Property

		Public Property SortIndex() As Integer
			Get
				Return CType(Me(Me.m_dtPosTillCountDenominations.SortIndexColumn), Integer)
			End Get
			Set(ByVal Value As Integer)
				Me(Me.m_dtPosTillCountDenominations.SortIndexColumn) = Value
			End Set
		End Property

#End Region

	End Class

	''' <summary>
	'''Row event argument class
	'''</summary>
	Friend Class clsDtPosTillCountDenominationsRowChangeEventArgs
		Inherits EventArgs

#Region "Class Variables"
		''' <summary>
		''' Both fields are fixed at construction; the event args expose them read-only.
		''' </summary>
		Private eventRow As clsDrPosTillCountDenominations
		Private eventAction As DataRowAction
#End Region

		Public Sub New(ByVal row As clsDrPosTillCountDenominations, ByVal action As DataRowAction)
			MyBase.New()
			Me.eventRow = row
			Me.eventAction = action
		End Sub

#Region "Public Properties"

		Public ReadOnly Property Row() As clsDrPosTillCountDenominations
			Get
				Return (Me.eventRow)
			End Get
		End Property

		Public ReadOnly Property Action() As DataRowAction
			Get
				Return (Me.eventAction)
			End Get
		End Property

#End Region
	End Class
End Class

''' <summary>
'''Represents strongly typed DataSet class
'''</summary>
Friend Class clsDsPosTillCountDenominations
    Inherits DataSet

#Region "Class Variables"
    ''' <summary>
    ''' Cached typed-table reference. InitVars refreshes it by table name, and it stays Nothing when
    ''' no such table exists.
    ''' </summary>
    Private dtPosTillCountDenominations As clsDbPosTillCountDenominations.clsDtPosTillCountDenominations
    ''' <summary>
    ''' Defaults to IncludeSchema, so serialized output carries the schema along with the data.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
#End Region

#Region "Constructors"
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' The schema is built between BeginInit and EndInit. The collection handlers are attached
        ' afterwards, so adding the table in InitClass does not trigger SchemaChanged.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False stops the base constructor from building a schema, because this
        ' constructor builds it below.
        MyBase.New(info, context, False)
        ' The binary path only re-reads the cached table reference. Passing False skips re-binding
        ' the table's column fields.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The XML path stores the schema as a string under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            ' The schema is read into a plain DataSet first, and its table is wrapped in a new
            ' typed table before the settings are copied across.
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("PosTillCountDenominations")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations(ds.Tables("PosTillCountDenominations")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add brings in any extra tables or columns from the serialized
            ' schema that the typed set does not define.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the row data only once the schema is in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub
#End Region

#Region "Public Properties"
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property PosTillCountDenominations() As clsDbPosTillCountDenominations.clsDtPosTillCountDenominations
        Get
            Return Me.dtPosTillCountDenominations
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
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
#End Region

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The mode lives in the private field, so it is copied onto the clone explicitly after
        ' InitVars re-binds the clone's table references.
        Dim cln As clsDsPosTillCountDenominations = CType(MyBase.Clone, clsDsPosTillCountDenominations)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the designer from writing Tables and Relations; the schema is
        ' carried separately.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Reset clears the current tables first, so reading again does not add a second copy of
        ' the table.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("PosTillCountDenominations")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations(ds.Tables("PosTillCountDenominations")))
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
            ' Reads straight into the existing typed schema, then refreshes the cached references.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' The writer leaves the stream at its end, so it is rewound before XmlSchema.Read parses
        ' it.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        ' Defaults to also re-binding the table's column fields.
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The lookup is by name; CType throws if a table with that name exists but is not the
        ' typed table class.
        Me.dtPosTillCountDenominations = CType(MyBase.Tables("PosTillCountDenominations"), clsDbPosTillCountDenominations.clsDtPosTillCountDenominations)
        If (initTable = True) Then
            If (Not (Me.dtPosTillCountDenominations) Is Nothing) Then
                Me.dtPosTillCountDenominations.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' The DataSet name matches the table name that InitVars and the readers look up.
        Me.DataSetName = "PosTillCountDenominations"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PosTillCountDenominations.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtPosTillCountDenominations = New clsDbPosTillCountDenominations.clsDtPosTillCountDenominations
        MyBase.Tables.Add(Me.dtPosTillCountDenominations)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializePosTillCountDenominations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals refresh the cache. Adding a table does not re-run InitVars here.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsPosTillCountDenominations = New clsDsPosTillCountDenominations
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
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different lengths cannot match, so the byte comparison runs only
                    ' when the two serialized streams are the same length.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte. Reaching the end of s1 means every
                        ' byte matched, and the type is returned without adding a duplicate
                        ' schema.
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
        ' Reached when the namespace is absent or no stored schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Same signature as the table's nested delegate, declared at DataSet level against the nested
    ''' event args class.
    ''' </summary>
    Public Delegate Sub PosTillCountDenominationsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbPosTillCountDenominations.clsDtPosTillCountDenominationsRowChangeEventArgs)
End Class
