' Builds a typed DataSet around one table named Suburb, with typed row access and typed row
' events. The nested table class turns the standard DataTable row notifications into
' Suburb-specific events, and the nested row class reads and writes columns through that table.
' The DataSet keeps a cached reference to the Suburb table in dtSuburb. Every construction, clone,
' XML read and table removal has to rerun InitVars so that this reference matches what is actually
' in Tables.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Partial Friend NotInheritable Class clsRalbetoDbSuburb

    Partial Friend Class clsRalbetoDtSuburb
        Inherits TypedTableBase(Of clsRalbetoDrSuburb)

        ''' <summary>
        ''' The base handler runs first, then the typed event is raised; the CType throws
        ''' InvalidCastException if the changing row is not a clsRalbetoDrSuburb.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            ' A VB event's hidden backing delegate is Nothing while no handler is attached, so the
            ' event args are only built when someone is listening.
            If (Not (Me.SuburbRowChangingEvent) Is Nothing) Then
                RaiseEvent SuburbRowChanging(Me, New clsRalbetoDtSuburbRowChangeEventArgs(CType(e.Row, clsRalbetoDrSuburb), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Deleted fires after the row has been marked deleted, whereas the Deleting override below
        ''' fires before; both pass e.Action through unchanged.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SuburbRowDeletedEvent) Is Nothing) Then
                RaiseEvent SuburbRowDeleted(Me, New clsRalbetoDtSuburbRowChangeEventArgs(CType(e.Row, clsRalbetoDrSuburb), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SuburbRowDeletingEvent) Is Nothing) Then
                RaiseEvent SuburbRowDeleting(Me, New clsRalbetoDtSuburbRowChangeEventArgs(CType(e.Row, clsRalbetoDrSuburb), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection outright instead of marking it Deleted,
        ''' so no pending deletion remains for a later update.
        ''' </summary>
        Public Sub RemoveSuburbRow(ByVal row As clsRalbetoDrSuburb)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub SuburbRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtSuburbRowChangeEventArgs)
    End Class

    Friend Class clsRalbetoDrSuburb
        Inherits DataRow

        ''' <summary>
        ''' The typed parent table, cached once at construction so each property can reach its
        ''' column object directly.
        ''' </summary>
        Private m_dtSuburb As clsRalbetoDtSuburb

        ''' <summary>
        ''' The cast throws InvalidCastException unless the row is built by a clsRalbetoDtSuburb, so
        ''' rows must come from this table's NewRow.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtSuburb = CType(Me.Table, clsRalbetoDtSuburb)
        End Sub

        ''' <summary>
        ''' These three getters have no Try, so a DBNull in SuburbID, SuburbName or SuburbPostcode
        ''' throws InvalidCastException from CType.
        ''' </summary>
        Public Property SuburbID() As Integer
            Get
                Return CType(Me(Me.m_dtSuburb.SuburbIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtSuburb.SuburbIDColumn) = value
            End Set
        End Property

        Public Property SuburbName() As String
            Get
                Return CType(Me(Me.m_dtSuburb.SuburbNameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSuburb.SuburbNameColumn) = value
            End Set
        End Property

        Public Property SuburbPostcode() As String
            Get
                Return CType(Me(Me.m_dtSuburb.SuburbPostcodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSuburb.SuburbPostcodeColumn) = value
            End Set
        End Property

        Public Property SuburbState() As String
            Get
                ' Only SuburbState converts the cast failure on DBNull into a
                ' StrongTypingException; callers should check IsSuburbStateNull before reading it.
                Try
                    Return CType(Me(Me.m_dtSuburb.SuburbStateColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SuburbState' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSuburb.SuburbStateColumn) = value
            End Set
        End Property

        Public Function IsSuburbStateNull() As Boolean
            Return Me.IsNull(Me.m_dtSuburb.SuburbStateColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull, after which IsSuburbStateNull returns True and the SuburbState getter
        ''' throws.
        ''' </summary>
        Public Sub SetSuburbStateNull()
            Me(Me.m_dtSuburb.SuburbStateColumn) = System.Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction to Suburb event handlers; both are fixed at
    ''' construction and exposed read-only.
    ''' </summary>
    Friend Class clsRalbetoDtSuburbRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrSuburb
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrSuburb, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrSuburb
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
''' Typed DataSet holding the Suburb table, with its own handling of binary, XML and designer
''' serialization.
''' </summary>
Friend Class clsRalbetoDsSuburb
    Inherits DataSet

    ''' <summary>
    ''' Cached pointer to Tables("Suburb"); it becomes stale whenever tables are added, removed or
    ''' reloaded unless InitVars runs.
    ''' </summary>
    Private dtSuburb As clsRalbetoDbSuburb.clsRalbetoDtSuburb
    Private _schemaSerializationMode As SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket InitClass, and the handlers are attached afterwards so
        ' that a later removal of the table makes SchemaChanged refresh dtSuburb.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False tells the base constructor not to build the schema itself, because the
        ' branches below do that.
        MyBase.New(info, context, False)
        ' For binary data the base has already restored the tables, so the field is only rebound,
        ' without calling the table's InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The XML path rebuilds the schema from the string stored under "XmlSchema" before
        ' GetSerializationData loads the rows.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ' Prohibit makes the reader reject any DTD inside the schema text.
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)) With {.DtdProcessing = DtdProcessing.Prohibit})
            If (Not (ds.Tables("Suburb")) Is Nothing) Then
                ' The plain Suburb table read from the schema is handed to the typed table's
                ' constructor, so Tables ends up holding the typed class.
                MyBase.Tables.Add(New clsRalbetoDbSuburb.clsRalbetoDtSuburb(ds.Tables("Suburb")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add brings in any further tables or columns in the schema that
            ' this class does not declare.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an embedded schema, the schema string is applied directly to this instance.
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)) With {.DtdProcessing = DtdProcessing.Prohibit})
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = New CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Suburb() As clsRalbetoDbSuburb.clsRalbetoDtSuburb
        Get
            Return Me.dtSuburb
        End Get
    End Property

    ''' <summary>
    ''' The value is stored in a field of this class, so Clone has to copy it explicitly.
    ''' </summary>
    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden keeps the designer from serializing Tables and Relations; the Suburb property exposes
    ''' the table instead.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Repeats the same BeginInit, InitClass, EndInit setup that the parameterless constructor
    ''' performs.
    ''' </summary>
    <DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsRalbetoDsSuburb = CType(MyBase.Clone, clsRalbetoDsSuburb)
        ' The clone's cached field is pointed at the clone's own Suburb table, and the mode is
        ' then copied across by hand.
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables and data first, so the XML replaces the content
            ' rather than being merged into it.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ' Schema and data are read into a plain DataSet first, then rewrapped and merged in
            ' the same way as the serialization constructor does.
            ds.ReadXml(reader)
            If (Not (ds.Tables("Suburb")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbSuburb.clsRalbetoDtSuburb(ds.Tables("Suburb")))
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
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        ' The schema is written to memory and read back as an XmlSchema object; resetting Position
        ' to 0 is needed, otherwise the reader would start at the end of the stream.
        Dim stream As MemoryStream = New MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' Tables("Suburb") must be either absent or a clsRalbetoDtSuburb; a plain DataTable under that
        ' name makes the cast throw.
        Me.dtSuburb = CType(Tables("Suburb"), clsRalbetoDbSuburb.clsRalbetoDtSuburb)
        ' With initTable False, only the DataSet field is rebound; the table's InitVars is
        ' skipped.
        If (initTable = True) Then
            If (Not (Me.dtSuburb) Is Nothing) Then
                Me.dtSuburb.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Fixes the DataSet name, namespace and constraint settings, then creates the Suburb table
        ' and adds it; the constructor's handlers are not yet attached when this runs.
        Me.DataSetName = "Suburb"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Suburb.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtSuburb = New clsRalbetoDbSuburb.clsRalbetoDtSuburb()
        Tables.Add(Me.dtSuburb)
    End Sub

    <DebuggerStepThrough()> _
    Private Function ShouldSerializeSuburb() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter here: after the Suburb table is removed, InitVars sets dtSuburb to
        ' Nothing, and the table's InitVars is skipped in that case.
        If (e.Action = ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsRalbetoDsSuburb = New clsRalbetoDsSuburb()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            ' The new schema goes into s1 once, and each existing schema for the namespace is
            ' written into s2 in turn, so their serialized bytes can be compared.
            Dim s1 As MemoryStream = New MemoryStream()
            Dim s2 As MemoryStream = New MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' SetLength(0) empties s2 so each candidate schema is written into the same
                    ' stream from the start.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the end of s1 or at the first differing byte; a mismatch at
                        ' byte 40 of 120 leaves s1.Position at 41, short of 120.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means the schemas match byte for byte, so the
                        ' type is returned without adding a duplicate.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                End While
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' This point is reached when the namespace is new or every schema already registered under
        ' it differs, so the schema is added alongside the existing ones.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub SuburbRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbSuburb.clsRalbetoDtSuburbRowChangeEventArgs)

End Class
