' Defines a typed ADO.NET table, row and dataset for batch file records, each row holding five
' required values: two Int64 identifiers, a name, an active flag and a description. The table
' builds its columns in InitClass and caches the DataColumn objects, and each row reads and writes
' its fields through those cached columns. After a clone or a deserialization the columns already
' exist but the cache is empty, so InitVars looks them up again by name. Row notifications from
' the base DataTable are raised again as typed events that carry the clsDrBatchFile and its
' DataRowAction. The dataset holds one table named BatchFile and rebinds its dtBatchFile reference
' through InitVars after cloning, XML reading, most deserialization paths and table removals.
Partial Friend NotInheritable Class clsDbBatchFile

    ''' <summary>
    ''' Class representing the BatchFile datatable
    ''' </summary>
    Partial Friend Class clsDtBatchFile
        Inherits System.Data.TypedTableBase(Of clsDbBatchFile.clsDrBatchFile)

        ''' <summary>
        ''' Adds a row that already exists. Rows.Add rejects a row that belongs to another table or
        ''' is already in this one, so pass a row from NewBatchFileRow that has not been added yet.
        ''' </summary>
        Public Sub AddBatchFileRow(ByVal row As clsDrBatchFile)
            Me.Rows.Add(row)
        End Sub

        Public Function AddBatchFileRow(ByVal fldBatchFileID As Long, ByVal fldBatchID As Long, ByVal fldBatchFileName As String, ByVal fldBatchFileActive As Boolean, _
                                        ByVal fldBatchFileDescription As String) As clsDrBatchFile
            ' NewRow creates rows through NewRowFromBuilder, so this cast always gets a
            ' clsDrBatchFile.
            Dim rowclsDrBatchFile As clsDrBatchFile = CType(Me.NewRow, clsDrBatchFile)
            ' ItemArray assigns values by position, so this order must match the order in which
            ' InitClass adds columns: ID, BatchID, name, active, description. If the columns are
            ' reordered, values land in the wrong fields.
            Dim columnValuesArray() As Object = New Object() {fldBatchFileID, fldBatchID, fldBatchFileName, fldBatchFileActive, fldBatchFileDescription}
            rowclsDrBatchFile.ItemArray = columnValuesArray
            ' Adding the row fires OnRowChanging and OnRowChanged with action Add, so typed
            ' handlers see the new row.
            Me.Rows.Add(rowclsDrBatchFile)
            Return rowclsDrBatchFile
        End Function

        Public Overrides Function Clone() As System.Data.DataTable
            ' Base Clone copies the columns into a new instance made by CreateInstance. The copy's
            ' cached m_dc column fields are still Nothing, and InitVars fills them by name so row
            ' properties work on the clone.
            Dim cln As clsDtBatchFile = CType(MyBase.Clone, clsDtBatchFile)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As System.Data.DataTable
            ' Without this override, base copy operations would produce a plain DataTable and the
            ' cast in Clone would fail.
            Return New clsDtBatchFile
        End Function

        Friend Sub InitVars()
            ' The indexer returns Nothing for an unknown name, so a table missing one of these
            ' columns leaves that field Nothing, and the matching row property then fails.
            m_dcfldBatchFileID = Columns(FieldNamefldBatchFileID)
            m_dcfldBatchID = Columns(FieldNamefldBatchID)
            m_dcfldBatchFileName = Columns(FieldNamefldBatchFileName)
            m_dcfldBatchFileActive = Columns(FieldNamefldBatchFileActive)
            m_dcfldBatchFileDescription = Columns(FieldNamefldBatchFileDescription)
        End Sub

        ''' <summary>
        ''' Builds the schema from nothing. InitVars instead binds to columns that already exist.
        ''' </summary>
        Private Sub InitClass()
            ' Every column is mapped as an XML element and set to AllowDBNull False, so an added
            ' row must carry all five values and none may be DBNull.
            m_dcfldBatchFileID = New System.Data.DataColumn(FieldNamefldBatchFileID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldBatchFileID.AllowDBNull = False
            Columns.Add(m_dcfldBatchFileID)

            m_dcfldBatchID = New System.Data.DataColumn(FieldNamefldBatchID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldBatchID.AllowDBNull = False
            Columns.Add(m_dcfldBatchID)

            m_dcfldBatchFileName = New System.Data.DataColumn(FieldNamefldBatchFileName, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldBatchFileName.AllowDBNull = False
            Columns.Add(m_dcfldBatchFileName)

            m_dcfldBatchFileActive = New System.Data.DataColumn(FieldNamefldBatchFileActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldBatchFileActive.AllowDBNull = False
            Columns.Add(m_dcfldBatchFileActive)

            m_dcfldBatchFileDescription = New System.Data.DataColumn(FieldNamefldBatchFileDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldBatchFileDescription.AllowDBNull = False
            Columns.Add(m_dcfldBatchFileDescription)
        End Sub

        Public Function NewBatchFileRow() As clsDrBatchFile
            ' The row is detached until it goes through AddBatchFileRow or Rows.Add, so edits to
            ' it raise no table events yet.
            Return CType(Me.NewRow, clsDrBatchFile)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            ' Base NewRow calls this, which makes it the only point where typed rows are created.
            Return New clsDrBatchFile(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            ' Tells the base class the row type, so row arrays it builds, such as Select results,
            ' hold clsDrBatchFile instances.
            Return GetType(clsDrBatchFile)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The base call runs ordinary RowChanged handlers first. The typed event args are
            ' built only when a typed handler is attached, and the cast holds because every row
            ' comes from NewRowFromBuilder.
            MyBase.OnRowChanged(e)
            If (Not (Me.BatchFileRowChangedEvent) Is Nothing) Then
                RaiseEvent BatchFileRowChanged(Me, New clsDtBatchFileRowChangeEventArgs(CType(e.Row, clsDrBatchFile), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            ' Runs before the change is committed, so an exception from a handler here propagates
            ' out of the edit or add that caused it.
            MyBase.OnRowChanging(e)
            If (Not (Me.BatchFileRowChangingEvent) Is Nothing) Then
                RaiseEvent BatchFileRowChanging(Me, New clsDtBatchFileRowChangeEventArgs(CType(e.Row, clsDrBatchFile), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            ' Raised after a row is marked Deleted. The typed args carry the same row and action.
            MyBase.OnRowDeleted(e)
            If (Not (Me.BatchFileRowDeletedEvent) Is Nothing) Then
                RaiseEvent BatchFileRowDeleted(Me, New clsDtBatchFileRowChangeEventArgs(CType(e.Row, clsDrBatchFile), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            ' Raised before the deletion takes effect.
            MyBase.OnRowDeleting(e)
            If (Not (Me.BatchFileRowDeletingEvent) Is Nothing) Then
                RaiseEvent BatchFileRowDeleting(Me, New clsDtBatchFileRowChangeEventArgs(CType(e.Row, clsDrBatchFile), e.Action))
            End If
        End Sub

        Public Sub RemoveBatchFileRow(ByVal row As clsDrBatchFile)
            ' Rows.Remove deletes the row and accepts the change at once, so the row is detached
            ' rather than left in the Deleted state.
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by the four typed row events.
        ''' </summary>
        Public Delegate Sub BatchFileRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbBatchFile.clsDtBatchFileRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Class representing each row in the BatchFile datatable
    ''' </summary>
    Friend Class clsDrBatchFile
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Cached typed owner table, so each property reaches its DataColumn without a lookup by
        ''' name.
        ''' </summary>
        Private m_dtBatchFile As clsDtBatchFile

        'rows within a datatable are based on the columns. To access each field within the datarow
        'we simply select the pertinent column.
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The base constructor has already attached the row to its table through the builder,
            ' so Me.Table is the clsDtBatchFile that created it.
            Me.m_dtBatchFile = CType(Me.Table, clsDtBatchFile)
        End Sub

        ''' <summary>
        ''' Property representing the BatchFileID field.
        ''' </summary>
        ''' <value>Long representing the BatchFileID</value>
        ''' <returns>Long representing the BatchFileID</returns>
        Public Property fldBatchFileID() As Long
            Get
                ' Indexing by the DataColumn object avoids a lookup by name. On a fresh
                ' NewBatchFileRow whose ID has not been set, the stored value is DBNull and this
                ' conversion throws.
                Return CType(Me(Me.m_dtBatchFile.fldBatchFileIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                ' On a row that has been added, this assignment raises the table's changing and
                ' changed events.
                Me(Me.m_dtBatchFile.fldBatchFileIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Property representing the BatchID field.
        ''' </summary>
        ''' <value>Long representing the BatchID</value>
        ''' <returns>Long representing the BatchID</returns>
        Public Property fldBatchID() As Long
            Get
                Return CType(Me(Me.m_dtBatchFile.fldBatchIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtBatchFile.fldBatchIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Property representing the BatchFileName field.
        ''' </summary>
        ''' <value>String representing the BatchFileName</value>
        ''' <returns>String representing the BatchFileName</returns>
        Public Property fldBatchFileName() As String
            Get
                Return CType(Me(Me.m_dtBatchFile.fldBatchFileNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtBatchFile.fldBatchFileNameColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Property representing the BatchFileActive field.
        ''' </summary>
        ''' <value>Boolean representing the BatchFileActive</value>
        ''' <returns>Boolean representing the BatchFileActive</returns>
        Public Property fldBatchFileActive() As Boolean
            Get
                Return CType(Me(Me.m_dtBatchFile.fldBatchFileActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtBatchFile.fldBatchFileActiveColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Property representing the BatchFileDescription field.
        ''' </summary>
        ''' <value>String representing the BatchFileDescription</value>
        ''' <returns>String representing the BatchFileDescription</returns>
        Public Property fldBatchFileDescription() As String
            Get
                Return CType(Me(Me.m_dtBatchFile.fldBatchFileDescriptionColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtBatchFile.fldBatchFileDescriptionColumn) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the affected row and its action to the typed row event handlers. Both are fixed at
    ''' construction.
    ''' </summary>
    Friend Class clsDtBatchFileRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrBatchFile
        Private eventAction As System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrBatchFile, ByVal action As System.Data.DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrBatchFile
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
''' Typed dataset that owns a single clsDtBatchFile named BatchFile and handles its binary and XML
''' serialization.
''' </summary>
Friend Class clsDsBatchFile
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Cached typed table. InitVars resets it after any operation that may replace the table in the
    ''' Tables collection.
    ''' </summary>
    Private dtBatchFile As clsDbBatchFile.clsDtBatchFile

    ''' <summary>
    ''' Stored locally because the property below overrides the base one. IncludeSchema makes
    ''' serialized data carry its schema.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket the schema setup so the dataset finishes initialising only
        ' after the table has been added.
        Me.BeginInit()
        Me.InitClass()
        ' One handler serves both collections. When a table or relation is removed, it rebinds
        ' dtBatchFile so the field does not keep pointing at a removed table.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False tells the base constructor not to build the schema, which leaves schema
        ' and data reading to the code below.
        MyBase.New(info, context, False)

        ' For binary data the base has already restored the tables, so only the dataset reference
        ' is bound. InitVars(False) skips rebinding the table's column fields.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The serialized schema text is stored under the key XmlSchema.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With IncludeSchema, the schema is parsed into an untyped DataSet first, and only its
        ' BatchFile table is wrapped in the typed class. If the schema has no table by that name,
        ' none is added and dtBatchFile ends up Nothing.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("BatchFile")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBatchFile.clsDtBatchFile(ds.Tables("BatchFile")))
            End If
            ' Copies the dataset-level settings from the parsed schema, because only the table was
            ' carried over.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add brings in any other tables or columns the schema defines.
            ' Passing False for preserveChanges lets the incoming values win.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data can be loaded only after the schema exists, so this must follow the schema
        ' branches above.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property BatchFile() As clsDbBatchFile.clsDtBatchFile
        Get
            ' Returns Nothing if a deserialized schema had no BatchFile table.
            Return Me.dtBatchFile
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            ' Shadowed only to hide the collection from designer serialization. It returns the
            ' base collection unchanged.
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
        ' Rebuilds the default schema through the same InitClass used by the public constructor.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        ' The clone has its own dtBatchFile field, which must be rebound. The serialization mode
        ' is copied by hand because it is kept in a local field.
        Dim cln As clsDsBatchFile = CType(MyBase.Clone, clsDsBatchFile)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the designer from writing out Tables, because InitClass recreates
        ' them.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)

        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset drops the table that InitClass created, so the typed table is rebuilt from the
            ' XML's own schema.
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("BatchFile")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBatchFile.clsDtBatchFile(ds.Tables("BatchFile")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' The merge carries the parsed rows into the typed table because both tables share the
            ' name BatchFile.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an embedded schema, the XML is read into the schema InitClass has already
            ' built.
            Me.ReadXml(reader)
            Me.InitVars()
        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' Writes the schema to memory and parses it back. The stream must be rewound to position 0
        ' first, or the reader starts at the end and finds nothing.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' Tables returns Nothing when no BatchFile table exists. If such a table exists but is not
        ' a clsDtBatchFile, this CType throws.
        Me.dtBatchFile = CType(MyBase.Tables("BatchFile"), clsDbBatchFile.clsDtBatchFile)
        If (initTable = True) Then
            If (Not (Me.dtBatchFile) Is Nothing) Then
                Me.dtBatchFile.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "BatchFile"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/BatchFile.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        ' InitVars finds this table again by the name BatchFile, so its TableName must stay
        ' BatchFile.
        Me.dtBatchFile = New clsDbBatchFile.clsDtBatchFile()
        MyBase.Tables.Add(Me.dtBatchFile)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeBatchFile() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a rebind. After the BatchFile table is removed, InitVars sets
        ' dtBatchFile to Nothing.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsBatchFile = New clsDsBatchFile()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Only schemas under the same target namespace can be duplicates, so other namespaces skip
        ' the comparison.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                ' Each schema already in the namespace is serialized again into s2. s2 is
                ' truncated first so that a previous schema's bytes do not remain.
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Equal length is a cheap first test. The byte loop then stops at the first
                    ' mismatch or at the end, and reaching the end means the schema is identical
                    ' and must not be added again.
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
        ' Reached when no byte-identical schema was found, so the dataset schema is registered.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub BatchFileRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbBatchFile.clsDtBatchFileRowChangeEventArgs)

End Class
