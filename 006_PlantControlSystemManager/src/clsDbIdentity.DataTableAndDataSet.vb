' Holds identity records in memory, each pairing a table name string with a 64-bit number, inside
' a DataSet whose single built-in table is registered as "Identity". The table class keeps cached
' references to its two columns, creates typed rows through the DataRowBuilder path, and re-raises
' the standard row events with typed arguments. The DataSet keeps a cached reference to that table
' and rebinds it through InitVars after cloning, deserialization, XML reads or table removal. It
' also supplies its XML schema to schema sets, so that the schema is added only once.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Partial Friend NotInheritable Class clsDbIdentity

    Partial Friend Class clsDtIdentity
        Inherits TypedTableBase(Of clsDrIdentity)

        ''' <summary>
        ''' Rebinds the cached column fields to the clone's own columns, looked up by name, so that
        ''' typed row accessors on the clone use the clone's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtIdentity = CType(MyBase.Clone,clsDtIdentity)
            cln.InitVars
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' Lets base operations such as Clone create this typed class and not a plain
            ' DataTable.
            Return New clsDtIdentity()
        End Function

        ''' <summary>
        ''' The DataColumnCollection string indexer returns Nothing for an absent column, so a table
        ''' lacking either column name leaves a Nothing field, and the row properties then fail.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldIdentityTable = MyBase.Columns(clsDbIdentity.FieldNamefldIdentityTable)
            m_dcfldIdentityNumber = MyBase.Columns(clsDbIdentity.FieldNamefldIdentityNumber)
        End Sub

        ''' <summary>
        ''' Both columns reject DBNull, so a row must have both fields set before Rows.Add, or
        ''' adding it throws. The column types String and Int64 match the row properties String and
        ''' Long.
        ''' </summary>
        Private Sub InitClass()
            m_dcfldIdentityTable = New DataColumn(clsDbIdentity.FieldNamefldIdentityTable, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldIdentityTable.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldIdentityTable)
            m_dcfldIdentityNumber = New DataColumn(clsDbIdentity.FieldNamefldIdentityNumber, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldIdentityNumber.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldIdentityNumber)
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, so this cast holds. The row stays detached until
        ''' it is added to Rows.
        ''' </summary>
        Public Function NewIdentityRow() As clsDrIdentity
            Return CType(Me.NewRow,clsDrIdentity)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrIdentity(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row class to use when it creates row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrIdentity)
        End Function

        ''' <summary>
        ''' The base handlers run first, then the typed event. The cast on e.Row holds because every
        ''' row comes from NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent IdentityRowChanged(Me, New clsDtIdentityRowChangeEventArgs(CType(e.Row,clsDrIdentity), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent IdentityRowChanging(Me, New clsDtIdentityRowChangeEventArgs(CType(e.Row,clsDrIdentity), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent IdentityRowDeleted(Me, New clsDtIdentityRowChangeEventArgs(CType(e.Row,clsDrIdentity), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent IdentityRowDeleting(Me, New clsDtIdentityRowChangeEventArgs(CType(e.Row,clsDrIdentity), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once and does not mark it Deleted, so later change
        ''' tracking never sees this row as a deletion.
        ''' </summary>
        Public Sub RemoveIdentityRow(ByVal row As clsDrIdentity)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub IdentityRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtIdentityRowChangeEventArgs)

    End Class

    Friend Class clsDrIdentity
        Inherits DataRow

        ''' <summary>
        ''' Owning table, captured once at construction, so that the properties can reach the column
        ''' objects without name lookups.
        ''' </summary>
        Private m_dtIdentity As clsDtIdentity

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtIdentity = CType(Me.Table,clsDtIdentity)
        End Sub

        Public Property fldIdentityTable() As String
            Get
                ' A new row holds DBNull until this is set, and CType then throws
                ' InvalidCastException, so set the field before reading it.
                Return CType( Me.Item(m_dtIdentity.fldIdentityTableColumn),String)
            End Get
            Set
                Me.Item(m_dtIdentity.fldIdentityTableColumn) = value
            End Set
        End Property

        Public Property fldIdentityNumber() As Long
            Get
                ' Same as the name getter: reading before any value is set throws, because DBNull
                ' can't convert to Long.
                Return CType( Me.Item(m_dtIdentity.fldIdentityNumberColumn),Long)
            End Get
            Set
                Me.Item(m_dtIdentity.fldIdentityNumberColumn) = value
            End Set
        End Property
    End Class

    Friend Class clsDtIdentityRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Row and action captured at raise time. Both are read-only for handlers.
        ''' </summary>
        Private eventRow As clsDrIdentity
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrIdentity, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrIdentity
            Get
                Return eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property
    End Class
End Class

Friend Class clsDsIdentity
    Inherits DataSet

    Private dtIdentity As clsDbIdentity.clsDtIdentity
    ''' <summary>
    ''' Backs SchemaSerializationMode and starts as IncludeSchema, so serialized output carries its
    ''' schema unless a caller changes this.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema


    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New
        ' InitClass runs inside BeginInit/EndInit. The handlers attached afterwards rebind the
        ' cached table whenever a table or relation is removed.
        BeginInit()
        InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, false)
        If (IsBinarySerialized(info, context) = true) Then
            ' In binary form the base has already restored the tables, so only the DataSet's table
            ' field is rebound. False skips rebinding the table's column fields.
            InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            AddHandler Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema is stored as an XML string under "XmlSchema" and must be in place before the
        ' row data is loaded at the end.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)),String)
        If (DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            ' The schema is parsed into a scratch DataSet. Its "Identity" table is wrapped in the
            ' typed class, the scratch DataSet's settings are copied, and Merge with
            ' MissingSchemaAction.Add brings over any other tables or relations.
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If Not (ds.Tables("Identity") Is Nothing) Then
                Tables.Add(New clsDbIdentity.clsDtIdentity(ds.Tables("Identity")))
            End If
            DataSetName = ds.DataSetName
            Prefix = ds.Prefix
            [Namespace] = ds.Namespace
            Locale = ds.Locale
            CaseSensitive = ds.CaseSensitive
            EnforceConstraints = ds.EnforceConstraints
            Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Points Identity at the typed table just added by the lines above.
            InitVars()
        Else
            ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the serialized rows into the schema built above, so it must come after both
        ' branches.
        GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Identity() As clsDbIdentity.clsDtIdentity
        Get
            Return Me.dtIdentity
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the default schema through InitClass, bracketed by BeginInit/EndInit.
        BeginInit()
        InitClass()
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base clone copies the tables, but the cached field would not point at the clone's
        ' own table, so InitVars rebinds it. The serialization mode is copied explicitly.
        Dim cln As clsDsIdentity = CType(MyBase.Clone,clsDsIdentity)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the designer from serializing the Tables collection.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' On the IncludeSchema path, Reset discards the current tables first, then the steps
        ' follow those of the deserialization constructor. The other path reads the data into the
        ' existing schema and then rebinds.
        If (DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If Not (ds.Tables("Identity") Is Nothing) Then
                Tables.Add(New clsDbIdentity.clsDtIdentity(ds.Tables("Identity")))
            End If
            DataSetName = ds.DataSetName
            Prefix = ds.Prefix
            [Namespace] = ds.Namespace
            Locale = ds.Locale
            CaseSensitive = ds.CaseSensitive
            EnforceConstraints = ds.EnforceConstraints
            Merge(ds, False, System.Data.MissingSchemaAction.Add)
            InitVars()
        Else
            ReadXml(reader)
            InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written to memory and the stream is rewound to 0. Without the rewind, the
        ' reader would start at the end and parse nothing.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType of Nothing gives Nothing when no table has this name. The check below then skips
        ' rebinding the column fields.
        Me.dtIdentity = CType(MyBase.Tables("Identity"),clsDbIdentity.clsDtIdentity)
        If (initTable = true) Then
            If Not (Me.dtIdentity Is Nothing) Then
                Me.dtIdentity.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Fixes the DataSet name and namespace. That namespace becomes the schema's target
        ' namespace, which GetTypedDataSetSchema uses for matching.
        DataSetName = "Identity"
        Prefix = ""
        [Namespace] = "http://tempuri.org/Identity.xsd"
        EnforceConstraints = True
        SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtIdentity = New clsDbIdentity.clsDtIdentity()
        MyBase.Tables.Add(Me.dtIdentity)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeIdentity() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
        ' Only removals trigger a rebind, so Identity returns Nothing once the table has been
        ' removed. Added tables are not picked up here.
        If (e.Action = CollectionChangeAction.Remove) Then
            InitVars
        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsIdentity = New clsDsIdentity()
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
                    ' s2 is cleared and reused for each candidate schema already in the set.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first, then bytes, until the end is reached or a byte
                    ' differs. Example: both lengths are 500 and byte 120 differs, so s1.Position
                    ' stops at 120, not 500, and the next schema is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            ' A full match means the schema is already present, so the method
                            ' returns without adding a duplicate.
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
        ' Reached when the namespace is absent or no stored schema matches byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub IdentityRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbIdentity.clsDtIdentityRowChangeEventArgs)

End Class
