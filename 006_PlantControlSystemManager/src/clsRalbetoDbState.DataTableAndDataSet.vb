' Defines a typed DataSet that holds one table named "State" with an integer StateID column and a
' string StateName column. The table class makes every new row a typed clsRalbetoDrState through
' NewRowFromBuilder, and it passes each base row event on to typed events with
' clsRalbetoDtStateRowChangeEventArgs. Typed row properties read and write through column
' references that the table caches. InitVars must refresh those references whenever the columns
' are rebuilt, as after Clone. The DataSet keeps a cached reference to its State table and
' refreshes it in the same way after cloning, deserializing, reading XML or removing a table.
Partial Friend NotInheritable Class clsRalbetoDbState


    Partial Friend Class clsRalbetoDtState

        Inherits TypedTableBase(Of clsRalbetoDrState)

        ''' <summary>
        ''' The row should come from NewStateRow of this same table, because DataRowCollection.Add
        ''' throws for a row that belongs to another table.
        ''' </summary>
        Public Sub AddStateRow(ByVal row As clsRalbetoDrState)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' ItemArray assigns values by column position, so v must follow the order in which
        ''' InitClass adds the columns; AddStateRow(3, "Idle") gives StateID 3 and StateName "Idle".
        ''' </summary>
        Public Function AddStateRow(ByVal StateID As Integer, ByVal StateName As String) As clsRalbetoDrState
            Dim r As clsRalbetoDrState = CType(NewRow, clsRalbetoDrState)
            Dim v As Object()
            v = New Object() {StateID, StateName}
            r.ItemArray = v
            Rows.Add(r)
            Return r
        End Function

        ''' <summary>
        ''' Base Clone builds the copy through CreateInstance, and InitVars then points the cached
        ''' column fields at the copy's own columns; without it, typed rows of the clone would index
        ''' the source table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim dt As clsRalbetoDtState = CType(MyBase.Clone, clsRalbetoDtState)
            dt.InitVars()
            Return dt
        End Function
        ''' <summary>
        ''' Base Clone relies on this to produce the typed table, so the cast in Clone succeeds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtState
        End Function
        ''' <summary>
        ''' Columns are looked up by name, and a missing name yields Nothing, so typed property
        ''' access fails later rather than here.
        ''' </summary>
        Friend Sub InitVars()
            m_dcStateID = Columns.Item(clsRalbetoDbState.FieldNameStateID)
            m_dcStateName = Columns.Item(clsRalbetoDbState.FieldNameStateName)
        End Sub
        ''' <summary>
        ''' The order of the Columns.Add calls fixes the ItemArray positions that AddStateRow
        ''' depends on, and AllowDBNull False makes both values required.
        ''' </summary>
        Private Sub InitClass()
            m_dcStateID = New DataColumn(clsRalbetoDbState.FieldNameStateID, GetType(Integer), Nothing, MappingType.Element)
            m_dcStateID.AllowDBNull = False
            Columns.Add(m_dcStateID)
            m_dcStateName = New DataColumn(clsRalbetoDbState.FieldNameStateName, GetType(String), Nothing, MappingType.Element)
            m_dcStateName.AllowDBNull = False
            Columns.Add(m_dcStateName)
        End Sub
        ''' <summary>
        ''' The row is detached until it is passed to AddStateRow, so it has no row index and raises
        ''' no row events before then.
        ''' </summary>
        Public Function NewStateRow() As clsRalbetoDrState
            Return CType(NewRow, clsRalbetoDrState)
        End Function
        ''' <summary>
        ''' NewRow calls this, so every row of the table is a clsRalbetoDrState and the casts in
        ''' NewStateRow and the event overrides hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrState(builder)
        End Function
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrState)
        End Function

        ''' <summary>
        ''' The base call runs first, so plain RowChanged subscribers see the change before typed
        ''' ones; typed event arguments are only built when the event's backing delegate has
        ''' subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (StateRowChangedEvent) Is Nothing) Then
                RaiseEvent StateRowChanged(Me, New clsRalbetoDtStateRowChangeEventArgs(CType(e.Row, clsRalbetoDrState), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Changing fires before the change is committed, and an exception thrown by a handler
        ''' cancels the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (StateRowChangingEvent) Is Nothing) Then
                RaiseEvent StateRowChanging(Me, New clsRalbetoDtStateRowChangeEventArgs(CType(e.Row, clsRalbetoDrState), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By the time Deleted fires the row is in the Deleted state, so reading StateID or
        ''' StateName from e.Row throws.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (StateRowDeletedEvent) Is Nothing) Then
                RaiseEvent StateRowDeleted(Me, New clsRalbetoDtStateRowChangeEventArgs(CType(e.Row, clsRalbetoDrState), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (StateRowDeletingEvent) Is Nothing) Then
                RaiseEvent StateRowDeleting(Me, New clsRalbetoDtStateRowChangeEventArgs(CType(e.Row, clsRalbetoDrState), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Remove takes the row out of the collection entirely, unlike Delete, which only marks it,
        ''' so no deleted row remains to pass to a later update.
        ''' </summary>
        Public Sub RemoveStateRow(ByVal row As clsRalbetoDrState)
            Rows.Remove(row)
        End Sub

        Public Delegate Sub StateRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtStateRowChangeEventArgs)
     End Class

    Friend Class clsRalbetoDrState
        Inherits DataRow

        Private m_dtState As clsRalbetoDtState

        ''' <summary>
        ''' Rows are only built through NewRowFromBuilder of clsRalbetoDtState, so the table cast
        ''' holds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Rows are only built through NewRowFromBuilder of clsRalbetoDtState, so the table cast
            ' holds.
            Me.m_dtState = CType(Me.Table, clsRalbetoDtState)
        End Sub
        Public Property StateID() As Integer
            Get
                ' A row that is still new and unassigned holds DBNull, and CType of DBNull to
                ' Integer throws InvalidCastException.
                Return CType(Me(Me.m_dtState.StateIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtState.StateIDColumn) = value
            End Set
        End Property
        Public Property StateName() As String
            Get
                ' CType of DBNull to String throws as well, so read this only after a name has
                ' been set.
                Return CType(Me(Me.m_dtState.StateNameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtState.StateNameColumn) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds the row and action given at construction and exposes them read-only to typed event
    ''' handlers.
    ''' </summary>
    Friend Class clsRalbetoDtStateRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrState

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrState, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrState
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

Friend Class clsRalbetoDsState
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the table named "State"; InitVars refreshes it, and it can be Nothing
    ''' after that table is removed.
    ''' </summary>
    Private dtState As clsRalbetoDbState.clsRalbetoDtState

    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' The CollectionChanged handlers are attached only after InitClass has added the State
        ' table.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' On binary deserialization the base constructor restores the tables, so only the cached
        ' reference is refreshed; False skips rebinding the table's column fields here.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' For XML the schema travels as a string; it is parsed into a plain DataSet, the State
        ' table is wrapped in the typed table, and Merge with MissingSchemaAction.Add brings in
        ' any other tables and columns.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("State")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbState.clsRalbetoDtState(ds.Tables("State")))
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
            Me.ReadXmlSchema(New Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema above has been set up.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property State() As clsRalbetoDbState.clsRalbetoDtState
        Get
            Return Me.dtState
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' SchemaSerializationMode lives in a field of this class, so it is copied by hand;
        ' InitVars rebinds dtState to the clone's own table.
        Dim cln As clsRalbetoDsState = CType(MyBase.Clone, clsRalbetoDsState)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            ' Reset removes the State table, which fires SchemaChanged and sets dtState to Nothing
            ' until InitVars runs at the end.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("State")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbState.clsRalbetoDtState(ds.Tables("State")))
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


    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        ' The stream is rewound after writing so that XmlSchema.Read parses from the start rather
        ' than from the end.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' If no table is named "State", dtState becomes Nothing and column rebinding is skipped; a
        ' table of that name that is not the typed class makes CType throw.
        Me.dtState = CType(MyBase.Tables("State"), clsRalbetoDbState.clsRalbetoDtState)
        If (initTable = True) Then
            If (Not (Me.dtState) Is Nothing) Then
                Me.dtState.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "State"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/State.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtState = New clsRalbetoDbState.clsRalbetoDtState()
        MyBase.Tables.Add(Me.dtState)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeState() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter here: after the State table is removed, InitVars sets dtState to
        ' Nothing, so the State property no longer returns a detached table.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsState = New clsRalbetoDsState()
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
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first, and the byte loop then stops at the first
                    ' mismatch; with both streams 500 bytes long and all bytes equal, s1 ends at
                    ' Position 500, which equals its Length, so the schema counts as already
                    ' present.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) AndAlso (s1.ReadByte = s2.ReadByte))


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
        ' Reached when xs has no schema under the namespace or none of the registered schemas
        ' matches byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub StateRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbState.clsRalbetoDtStateRowChangeEventArgs)
End Class
