' Provides a strongly typed view of a "Log" table. clsRalbetoDtLog is the table, clsRalbetoDrLog
' gives each row typed properties for the log ID, timestamp, type, description and employee ID,
' and clsRalbetoDtLogRowChangeEventArgs hands a typed row and its action to event handlers.
' clsRalbetoDsLog is the DataSet that owns the table under the name "Log" and keeps its dtLog
' field pointing at it through construction, deserialization, XML reading, cloning and table
' removal. Each row caches its owning table when built, so rows only work inside a
' clsRalbetoDtLog. The serialization paths add the typed table before merging incoming data, so
' that the merged rows become typed rows.
Partial Friend NotInheritable Class clsRalbetoDbLog

    Partial Friend Class clsRalbetoDtLog
        Inherits TypedTableBase(Of clsRalbetoDrLog)

        ''' <summary>
        ''' The base notification runs first, and then LogRowDeleting is raised with the row cast to
        ''' the typed row. The check on the hidden event field skips building event args when no
        ''' handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.LogRowDeletingEvent) Is Nothing) Then
                RaiseEvent LogRowDeleting(Me, New clsRalbetoDtLogRowChangeEventArgs(CType(e.Row, clsRalbetoDrLog), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once. DataRow.Delete would instead
        ''' mark it Deleted so a later update could see it.
        ''' </summary>
        Public Sub RemoveLogRow(ByVal row As clsRalbetoDrLog)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature for the typed row events. OnRowDeleting passes the table itself as
        ''' sender.
        ''' </summary>
        Public Delegate Sub LogRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtLogRowChangeEventArgs)

    End Class

    Friend Class clsRalbetoDrLog
        Inherits DataRow

        ''' <summary>
        ''' The owning table, cached once in the constructor so every property can index the row by
        ''' that table's column objects.
        ''' </summary>
        Private m_dtLog As clsRalbetoDtLog

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' MyBase.New has already attached the row to its table. If that table is not a
            ' clsRalbetoDtLog, this cast throws InvalidCastException.
            Me.m_dtLog = CType(Me.Table, clsRalbetoDtLog)
        End Sub

        Public Property fldLogID() As Long
            Get
                ' Reading goes through CType, so a DBNull cell throws InvalidCastException here
                ' and in every getter below. Callers must check for null before reading.
                Return (CType(Me(Me.m_dtLog.fldLogIDColumn), Long))
            End Get
            Set(ByVal value As Long)
                ' Writing goes through the DataRow indexer, which checks the column type and
                ' raises the table's row change events.
                Me(Me.m_dtLog.fldLogIDColumn) = value
            End Set
        End Property

        Public Property fldLogDateTime() As Date
            Get
                Return (CType(Me(Me.m_dtLog.fldLogDateTimeColumn), Date))
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtLog.fldLogDateTimeColumn) = value
            End Set
        End Property

        Public Property fldLogTypeID() As Integer
            Get
                Return (CType(Me(Me.m_dtLog.fldLogTypeIDColumn), Integer))
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtLog.fldLogTypeIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' CType of DBNull to String also throws, so an empty description must be stored as a
        ''' string and not left null if it is to be read back.
        ''' </summary>
        Public Property fldLogDescription() As String
            Get
                Return (CType(Me(Me.m_dtLog.fldLogDescriptionColumn), String))
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtLog.fldLogDescriptionColumn) = value
            End Set
        End Property

        Public Property EmployeeID() As Integer
            Get
                Return (CType(Me(Me.m_dtLog.EmployeeIDColumn), Integer))
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtLog.EmployeeIDColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction to handlers. Both are set once in the
    ''' constructor and exposed read-only.
    ''' </summary>
    Friend Class clsRalbetoDtLogRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrLog
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrLog, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrLog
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
''' A DataSet holding one typed "Log" table. Every path that replaces tables ends by calling
''' InitVars, so the Log property stays correct.
''' </summary>
Friend Class clsRalbetoDsLog
    Inherits DataSet

    ''' <summary>
    ''' Nothing until InitClass or InitVars sets it. It becomes Nothing again if the Log table is
    ''' removed.
    ''' </summary>
    Private dtLog As clsRalbetoDbLog.clsRalbetoDtLog

    ''' <summary>
    ''' Defaults to IncludeSchema, so serialized output carries the schema along with the data.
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
        ' False tells the base constructor not to build the schema itself, because one of the
        ' branches below does that.
        MyBase.New(info, context, False)
        ' For binary data the base has already rebuilt the tables. Only the dtLog field is
        ' refreshed, and False skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            Dim schemaReader As Global.System.Xml.XmlTextReader = New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema))
            ' With no resolver, the reader does not fetch external resources that the schema text
            ' refers to.
            schemaReader.XmlResolver = Nothing
            ds.ReadXmlSchema(schemaReader)
            ' The typed table is added before Merge, so rows and columns for "Log" land in
            ' clsRalbetoDtLog instead of a plain DataTable.
            If (Not (ds.Tables("Log")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbLog.clsRalbetoDtLog(ds.Tables("Log")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' With preserveChanges False and MissingSchemaAction.Add, tables and columns that are
            ' not yet present are added. Log already exists as the typed table, so its data merges
            ' into it.
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an included schema, the schema text is read straight into this set.
            Dim schemaReader As Global.System.Xml.XmlTextReader = New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema))
            schemaReader.XmlResolver = Nothing
            Me.ReadXmlSchema(schemaReader)
        End If
        ' Row data is read from the serialization info only after the schema is in place to
        ' receive it.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Log() As clsRalbetoDbLog.clsRalbetoDtLog
        Get
            ' Returns Nothing when the set holds no "Log" table.
            Return Me.dtLog
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(True), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            ' Backed by a private field, which is why Clone copies it explicitly.
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            ' Same collection as the base, hidden from designer serialization.
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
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
        ' The base Clone copies the structure without the data. InitVars then points the clone's
        ' dtLog at the clone's own Log table.
        Dim cln As clsRalbetoDsLog = CType(MyBase.Clone(), clsRalbetoDsLog)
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
        ' With an inline schema, Reset clears this set and the document is read into a scratch
        ' DataSet. The data is then moved in through the typed table, as in the deserialization
        ' constructor.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Log")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbLog.clsRalbetoDtLog(ds.Tables("Log")))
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
            ' Otherwise the existing typed Log table receives the XML directly.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        ' The stream is rewound so that XmlSchema.Read starts at the first byte that was written.
        stream.Position = 0
        ' With no validation handler, schema errors surface as exceptions.
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        ' The default form also refreshes the table's own column references.
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Yields Nothing if no "Log" table exists. It throws InvalidCastException if "Log" is a
        ' plain DataTable.
        Me.dtLog = CType(MyBase.Tables("Log"), clsRalbetoDbLog.clsRalbetoDtLog)
        If (initTable = True) AndAlso (Not (Me.dtLog) Is Nothing) Then
            Me.dtLog.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "Log"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Log.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtLog = New clsRalbetoDbLog.clsRalbetoDtLog()
        MyBase.Tables.Add(Me.dtLog)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeLog() As Boolean
        ' Returning False keeps the designer from serializing the Log property.
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter, and they leave dtLog as Nothing when Log is removed. Additions are
        ' handled by the explicit InitVars calls after each merge.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsLog = New clsRalbetoDsLog()
        Dim complexType As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim anyElement As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        anyElement.Namespace = ds.Namespace
        sequence.Items.Add(anyElement)
        complexType.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable()
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator()
                Do While schemas.MoveNext()
                    Dim schema As Global.System.Xml.Schema.XmlSchema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first, then bytes. The loop stops reading after the
                    ' first unequal byte, so reaching the end of s1 counts as a match. For
                    ' example, with two 100-byte schemas that differ at byte 40, Position ends at
                    ' 41, so the next schema is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        Do While ((s1.Position <> s1.Length) AndAlso (s1.ReadByte() = s2.ReadByte()))
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return complexType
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
        ' Reached when no registered schema matched, including when the namespace was absent.
        xs.Add(dsSchema)
        Return complexType
    End Function

    ''' <summary>
    ''' Same handler signature as the table's delegate, declared at the DataSet level.
    ''' </summary>
    Public Delegate Sub LogRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbLog.clsRalbetoDtLogRowChangeEventArgs)

End Class
