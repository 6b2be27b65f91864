' Provides an in-memory table of freight companies, where each row holds an integer ID, a
' description and an active flag, and a DataSet that owns exactly one such table named
' "FreightCompany". Rows read and write their cells through the typed table they cache at
' construction. The table raises a typed deleting event that wraps each row and its action. The
' DataSet creates its table in InitClass and uses InitVars to point its dtFreightCompany field
' back at the table after deserialization, XML reading, cloning or a table removal.
' GetTypedDataSetSchema publishes the DataSet's schema into an XmlSchemaSet, but only when no
' identical schema is already registered there.
Partial Friend NotInheritable Class clsRalbetoDbFreightCompany

    Friend Partial Class clsRalbetoDtFreightCompany
        Inherits Global.System.Data.TypedTableBase(Of clsRalbetoDrFreightCompany)

        ''' <summary>
        ''' The base handler runs first, and then the typed event is raised with the row cast to the
        ''' typed row and the original DataRowAction passed through unchanged.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            ' The backing delegate field is tested so that no event-args object is built when
            ' nobody is subscribed.
            If (Not (Me.FreightCompanyRowDeletingEvent) Is Nothing) Then
                RaiseEvent FreightCompanyRowDeleting(Me, New clsRalbetoDtFreightCompanyRowChangeEventArgs(CType(e.Row, clsRalbetoDrFreightCompany), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once instead of leaving it in the
        ''' Deleted state, so a later adapter update will not see it as a pending deletion.
        ''' </summary>
        Public Sub RemoveFreightCompanyRow(ByVal row As clsRalbetoDrFreightCompany)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handlers for the typed deleting event receive the sender and the typed event args
        ''' defined below.
        ''' </summary>
        Public Delegate Sub FreightCompanyRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtFreightCompanyRowChangeEventArgs)

    End Class

    Friend Class clsRalbetoDrFreightCompany
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' This field is set once in the constructor, and every property accessor reads its column
        ''' objects from it.
        ''' </summary>
        Private m_dtFreightCompany As clsRalbetoDtFreightCompany

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The typed table is cached once. The accessors below rely on this row belonging to a
            ' clsRalbetoDtFreightCompany.
            Me.m_dtFreightCompany = CType(Me.Table, clsRalbetoDtFreightCompany)
        End Sub

        Public Property FreightCompanyID() As Integer
            Get
                ' No DBNull check is made here, so reading a cell that holds DBNull throws
                ' InvalidCastException from CInt. The same holds for CStr and CBool in the
                ' accessors below.
                Return CInt(Me(Me.m_dtFreightCompany.FreightCompanyIDColumn))
            End Get
            Set(ByVal value As Integer)
                ' Writing through the row indexer raises the table's column-change events and
                ' applies the column's type and constraint checks.
                Me(Me.m_dtFreightCompany.FreightCompanyIDColumn) = value
            End Set
        End Property

        Public Property FreightCompanyDescription() As String
            Get
                Return CStr(Me(Me.m_dtFreightCompany.FreightCompanyDescriptionColumn))
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtFreightCompany.FreightCompanyDescriptionColumn) = value
            End Set
        End Property

        Public Property FreightCompanyActive() As Boolean
            Get
                Return CBool(Me(Me.m_dtFreightCompany.FreightCompanyActiveColumn))
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtFreightCompany.FreightCompanyActiveColumn) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds an immutable pair of the affected row and its DataRowAction, captured when the event
    ''' is raised.
    ''' </summary>
    Friend Class clsRalbetoDtFreightCompanyRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsRalbetoDrFreightCompany
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrFreightCompany, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrFreightCompany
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

Friend Class clsRalbetoDsFreightCompany
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' This field must always match MyBase.Tables("FreightCompany"). InitVars keeps it in step
    ''' after any operation that replaces or removes the table.
    ''' </summary>
    Private dtFreightCompany As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany

    ''' <summary>
    ''' IncludeSchema is the starting value, and InitClass sets it again during construction.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The serialized schema arrives as XML text under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With IncludeSchema, the schema is first loaded into a scratch DataSet. Its
        ' FreightCompany table is rewrapped as the typed table, and Merge with
        ' MissingSchemaAction.Add brings in any other tables or relations. In the other branch the
        ' schema is read straight into this DataSet.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("FreightCompany")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany(ds.Tables("FreightCompany")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, so the values find their columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
 Public ReadOnly Property FreightCompany() As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany
        Get
            Return Me.dtFreightCompany
        End Get
    End Property

    <Global.System.ComponentModel.BrowsableAttribute(True), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
 Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows only hides the collections from designer serialization; the same base collections
    ''' are returned.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
 Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
 Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The base copies the schema into a new instance of this type. InitVars then points the
        ' copy's field at its own table, and the serialization mode is copied by hand because it
        ' lives in a private field.
        Dim cln As clsRalbetoDsFreightCompany = CType(MyBase.Clone, clsRalbetoDsFreightCompany)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' Reset clears the whole schema before the incoming XML is read. Without it, the typed
        ' table added next could clash with the existing table of the same name.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("FreightCompany")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany(ds.Tables("FreightCompany")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an included schema the existing typed table receives the data, and InitVars
            ' then rebinds the field in case reading changed the tables.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' The schema is written to memory and the stream is rewound to position 0 before parsing;
        ' otherwise the reader would start at the end and find nothing.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' If no table has this name, the lookup returns Nothing and the field becomes Nothing. If
        ' the table under this name is a plain DataTable, the cast throws InvalidCastException.
        Me.dtFreightCompany = CType(MyBase.Tables("FreightCompany"), clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany)
        ' InitVars(False) is used when only the field needs rebinding and the table's own InitVars
        ' must not run.
        If (initTable = True) Then
            If (Not (Me.dtFreightCompany) Is Nothing) Then
                Me.dtFreightCompany.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "FreightCompany"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/FreightCompany.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        ' The typed table is stored in the field before it is added, so the field and the
        ' collection start out pointing at the same object.
        Me.dtFreightCompany = New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
        MyBase.Tables.Add(Me.dtFreightCompany)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeFreightCompany() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter here. For example, after Tables.Remove("FreightCompany"), InitVars
        ' finds no table by that name, so the field and the FreightCompany property both become
        ' Nothing.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsFreightCompany = New clsRalbetoDsFreightCompany()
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
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different lengths are skipped at once. For equal lengths the
                    ' bytes are compared one by one. For example, with two 500-byte schemas
                    ' differing at byte 10, the loop stops with s1 at position 11, not 500, so the
                    ' next schema is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched, so the existing schema
                        ' is reused and nothing is added.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' The Finally block closes both streams even on the early Return above.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' This is reached when the namespace is absent from xs or when no registered schema
        ' matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' This delegate has the same shape as the table-level handler but is declared on the DataSet
    ''' type.
    ''' </summary>
    Public Delegate Sub FreightCompanyRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompanyRowChangeEventArgs)

End Class
