' Defines a strongly typed DataSet holding one sales-shift table, plus the typed table, row and
' row-event-argument classes it uses. The table creates clsDrSalesShift rows through
' NewRowFromBuilder and re-raises each DataTable row event with the row already cast.
' clsDsSalesShift owns the table and caches it in dtSalesShift. Every path that rebuilds or
' replaces tables (construction, binary or XML deserialization, ReadXmlSerializable, Clone, table
' removal) must end with InitVars, or that cached reference goes stale. The dataset also writes
' and reads its own XML schema for XML serialization and for schema registration in an
' XmlSchemaSet.
Imports System.Runtime.Serialization
Imports System.Xml
Partial Friend NotInheritable Class clsDbSalesShift
    
    Partial Friend Class clsDtSalesShift
        Inherits Global.System.Data.TypedTableBase(Of clsDrSalesShift)
        
        ''' <summary>
        ''' Raised from OnRowChanging after the base handling, with the row cast to clsDrSalesShift,
        ''' so handlers need no cast of their own.
        ''' </summary>
        Public Event SalesShiftRowChanging As SalesShiftRowChangeEventHandler
        
        Public Event SalesShiftRowChanged As SalesShiftRowChangeEventHandler
        
        Public Event SalesShiftRowDeleting As SalesShiftRowChangeEventHandler
        
        Public Event SalesShiftRowDeleted As SalesShiftRowChangeEventHandler
        
        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder below, so this cast cannot fail. The returned row
        ''' stays detached until it is added to Rows.
        ''' </summary>
        Public Overloads Function NewSalesShiftRow() As clsDrSalesShift
            Return CType(Me.NewRow,clsDrSalesShift)
        End Function
        
        ''' <summary>
        ''' DataTable calls this whenever it materializes a row, so each row in this table is a
        ''' clsDrSalesShift. The casts in the On* overrides rely on that.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrSalesShift(builder)
        End Function
        
        ''' <summary>
        ''' Tells the base table which row type to use when it builds typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrSalesShift)
        End Function
        
        ''' <summary>
        ''' The base call runs first, so the standard RowChanged event fires before the typed one.
        ''' Checking the hidden backing delegate skips building event args when no handler is
        ''' attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SalesShiftRowChangedEvent) Is Nothing) Then
                RaiseEvent SalesShiftRowChanged(Me, New clsDtSalesShiftRowChangeEventArgs(CType(e.Row,clsDrSalesShift), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern as OnRowChanged, but for the changing phase.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SalesShiftRowChangingEvent) Is Nothing) Then
                RaiseEvent SalesShiftRowChanging(Me, New clsDtSalesShiftRowChangeEventArgs(CType(e.Row,clsDrSalesShift), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern for a delete that has already completed. The row passed along is in the
        ''' Deleted state, so reading its fields can fail.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SalesShiftRowDeletedEvent) Is Nothing) Then
                RaiseEvent SalesShiftRowDeleted(Me, New clsDtSalesShiftRowChangeEventArgs(CType(e.Row,clsDrSalesShift), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern before a delete, while the row still holds its current values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SalesShiftRowDeletingEvent) Is Nothing) Then
                RaiseEvent SalesShiftRowDeleting(Me, New clsDtSalesShiftRowChangeEventArgs(CType(e.Row,clsDrSalesShift), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Rows.Remove takes the row out of the collection entirely instead of marking it Deleted,
        ''' so no pending delete is left for a later update.
        ''' </summary>
        Public Sub RemoveSalesShiftRow(ByVal row As clsDrSalesShift)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' The handler type for the four typed row events above.
        ''' </summary>
        Public Delegate Sub SalesShiftRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtSalesShiftRowChangeEventArgs)
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrSalesShift
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Cached once in the constructor, so each property access can reach the table's column
        ''' objects without recasting Me.Table.
        ''' </summary>
        Private m_dtSalesShift As clsDtSalesShift
        
        ''' <summary>
        ''' The builder comes from NewRowFromBuilder. The base constructor has already attached
        ''' Me.Table, which is why the cast on the next lines succeeds.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtSalesShift = CType(Me.Table,clsDtSalesShift)
        End Sub
        
        ''' <summary>
        ''' The getter casts the stored object directly. A DBNull in this column raises
        ''' InvalidCastException, because no null helper exists for it.
        ''' </summary>
        Public Property fldSalesShiftID() As Long
            Get
                Return CType(Me(Me.m_dtSalesShift.fldSalesShiftIDColumn),Long)
            End Get
            Set
                Me(Me.m_dtSalesShift.fldSalesShiftIDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same direct cast as the ID property, so a DBNull value throws on read.
        ''' </summary>
        Public Property fldSalesShiftOpenDate() As Date
            Get
                Return CType(Me(Me.m_dtSalesShift.fldSalesShiftOpenDateColumn),Date)
            End Get
            Set
                Me(Me.m_dtSalesShift.fldSalesShiftOpenDateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same direct cast. A shift whose close date was never set throws here if the column holds
        ''' DBNull.
        ''' </summary>
        Public Property fldSalesShiftCloseDate() As Date
            Get
                Return CType(Me(Me.m_dtSalesShift.fldSalesShiftCloseDateColumn),Date)
            End Get
            Set
                Me(Me.m_dtSalesShift.fldSalesShiftCloseDateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same direct cast, so DBNull throws rather than reading as False.
        ''' </summary>
        Public Property fldSalesShiftClosed() As Boolean
            Get
                Return CType(Me(Me.m_dtSalesShift.fldSalesShiftClosedColumn),Boolean)
            End Get
            Set
                Me(Me.m_dtSalesShift.fldSalesShiftClosedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' CType of DBNull to String throws InvalidCastException, so this column must hold a value
        ''' before it is read.
        ''' </summary>
        Public Property fldSalesShiftComputerName() As String
            Get
                Return CType(Me(Me.m_dtSalesShift.fldSalesShiftComputerNameColumn),String)
            End Get
            Set
                Me(Me.m_dtSalesShift.fldSalesShiftComputerNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The note is the only column with Is/Set null helpers. Its getter wraps the cast failure
        ''' in StrongTypingException, so callers should test IsfldSalesShiftNoteNull before reading.
        ''' </summary>
        Public Property fldSalesShiftNote() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtSalesShift.fldSalesShiftNoteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldSalesShiftNote' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSalesShift.fldSalesShiftNoteColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Use this before reading fldSalesShiftNote to avoid the StrongTypingException.
        ''' </summary>
        Public Function IsfldSalesShiftNoteNull() As Boolean
            Return Me.IsNull(Me.m_dtSalesShift.fldSalesShiftNoteColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull, not Nothing or an empty string, so IsfldSalesShiftNoteNull returns True
        ''' afterwards.
        ''' </summary>
        Public Sub SetfldSalesShiftNoteNull()
            Me(Me.m_dtSalesShift.fldSalesShiftNoteColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtSalesShiftRowChangeEventArgs
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Set only in the constructor and exposed read-only, so the args are immutable once
        ''' raised.
        ''' </summary>
        Private eventRow As clsDrSalesShift
        
        ''' <summary>
        ''' The action reported by the underlying DataRowChangeEventArgs, such as Add, Change or
        ''' Delete.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Built by the table's On* overrides from the base event's row and action.
        ''' </summary>
        Public Sub New(ByVal row As clsDrSalesShift, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrSalesShift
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

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
Friend Class clsDsSalesShift
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' The typed table inside Tables, refreshed by InitVars. It is Nothing when Tables holds no
    ''' table named "SalesShift".
    ''' </summary>
    Private dtSalesShift As clsDbSalesShift.clsDtSalesShift
    
    ''' <summary>
    ''' Defaults to IncludeSchema, so serialized payloads carry the schema that the deserialization
    ''' paths below rebuild from.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    ''' <summary>
    ''' BeginInit/EndInit bracket InitClass. The handlers are attached afterwards, so a later
    ''' removal from Tables or Relations refreshes the cached table through SchemaChanged.
    ''' </summary>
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
    
    ''' <summary>
    ''' Deserialization constructor. The base is called with False, so it does not rebuild the
    ''' schema itself; this constructor decides how.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        ' For a binary payload the base has already restored the tables, so only the cached
        ' reference is refreshed, without re-initializing the table.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema text saved under the "XmlSchema" entry drives both branches below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema, the schema is parsed into a plain DataSet and the typed table is
        ' built from its "SalesShift" table. Dataset settings are copied, and Merge with
        ' MissingSchemaAction.Add brings across any other tables. Otherwise the schema is read
        ' directly into this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("SalesShift")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSalesShift.clsDtSalesShift(ds.Tables("SalesShift")))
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
        ' Loads the row data only after the schema exists, so the rows land in the typed table.
        Me.GetSerializationData(info, context)
        ' Handlers are attached last, so the schema rebuild above does not trigger SchemaChanged.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    ''' <summary>
    ''' Can return Nothing if the table was removed or was absent from a deserialized schema.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property SalesShift() As clsDbSalesShift.clsDtSalesShift
        Get
            Return Me.dtSalesShift
        End Get
    End Property
    
    ''' <summary>
    ''' Backed by a private field, so Clone must copy it explicitly.
    ''' </summary>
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
    ''' Hidden from designer serialization. The typed SalesShift property and InitClass define the
    ''' table instead.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    ''' <summary>
    ''' Hidden for the same reason as Tables.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    ''' <summary>
    ''' Rebuilds the schema the same way as the public constructor, but attaches no schema-change
    ''' handlers.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' The base Clone copies the schema into a new instance. The clone then needs InitVars to point
    ''' its cached field at its own table, and gets the serialization mode copied.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As clsDsSalesShift = CType(MyBase.Clone,clsDsSalesShift)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    ''' <summary>
    ''' False keeps designer code generation from persisting the table collection.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' False for the same reason, applied to relations.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' With IncludeSchema, Reset clears this instance and the data is read into a plain DataSet.
    ''' The typed table is then rebuilt and the rest merged in, mirroring the deserialization
    ''' constructor. Otherwise ReadXml fills this instance directly. Both branches end with
    ''' InitVars.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("SalesShift")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbSalesShift.clsDtSalesShift(ds.Tables("SalesShift")))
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
    
    ''' <summary>
    ''' Writes the schema into memory and rewinds to 0, because without the rewind the reader would
    ''' start at the end and read nothing. The text is then parsed back into an XmlSchema object.
    ''' </summary>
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
    
    ''' <summary>
    ''' Finds the table by name. If a table named "SalesShift" exists but is not a clsDtSalesShift,
    ''' the CType throws InvalidCastException.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtSalesShift = CType(MyBase.Tables("SalesShift"),clsDbSalesShift.clsDtSalesShift)
        If (initTable = true) Then
            If (Not (Me.dtSalesShift) Is Nothing) Then
                Me.dtSalesShift.InitVars
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' InitVars and both deserialization paths look up "SalesShift" by name, so the table created
    ''' here must carry that name.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "SalesShift"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SalesShift.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtSalesShift = New clsDbSalesShift.clsDtSalesShift()
        MyBase.Tables.Add(Me.dtSalesShift)
    End Sub
    
    ''' <summary>
    ''' Returning False keeps the designer from persisting the SalesShift property.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeSalesShift() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Only removals matter. After one, InitVars resets the cached field, to Nothing if the table
    ''' itself was removed.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Builds a complex type whose sequence is one xs:any in this dataset's namespace. It registers
    ''' the dataset schema in xs unless a matching schema is already there.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsSalesShift = New clsDsSalesShift()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Compares against the schemas already registered for the same target namespace.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    ' s2 is truncated and reused for each candidate schema, while s1 keeps this
                    ' dataset's schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Bytes are compared only when both lengths agree. For example, two 500-byte
                    ' schemas are read in step until the bytes differ or s1 reaches position 500.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        ' Reaching the end of s1 counts as a match, so the type is returned
                        ' without adding dsSchema a second time.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' Both memory streams are closed, even when the loop returns early.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached only when no registered schema matched, so dsSchema is added before returning.
        xs.Add(dsSchema)
        Return type
    End Function
    
    ''' <summary>
    ''' Same signature as the table-level handler delegate, here declared on the dataset.
    ''' </summary>
    Public Delegate Sub SalesShiftRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSalesShift.clsDtSalesShiftRowChangeEventArgs)
    
End Class
