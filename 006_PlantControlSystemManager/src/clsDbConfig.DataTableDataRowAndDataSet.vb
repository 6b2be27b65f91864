' Defines a typed DataSet for key/value configuration entries. It has a table type with three
' string columns (a required key, plus an optional value and description), a row type with typed
' accessors, event args for row changes, and a DataSet that holds a single "Config" table. Each
' table caches its DataColumn objects and each row caches its table, so these references must be
' rebound through InitVars whenever the schema is rebuilt. That happens after Clone, after
' deserialization, after reading XML and after a table is removed. The DataSet handles binary and
' XML serialization, and it registers its schema with an XmlSchemaSet.
Partial Friend NotInheritable Class clsDbConfig
    Partial Friend Class clsDtConfig
        Inherits TypedTableBase(Of clsDbConfig.clsDrConfig)

        Private m_dcfldConfigKey As DataColumn

        Private m_dcfldConfigValue As DataColumn

        Private m_dcConfigDescription As DataColumn

        Public Event ConfigRowChanging As ConfigRowChangeEventHandler

        Public Event ConfigRowChanged As ConfigRowChangeEventHandler

        Public Event ConfigRowDeleting As ConfigRowChangeEventHandler

        Public Event ConfigRowDeleted As ConfigRowChangeEventHandler

        ''' <summary>
        ''' Copies the source table's name, prefix and capacity. It copies case sensitivity, locale
        ''' and namespace only when they differ from the source DataSet's, so otherwise they follow
        ''' whichever DataSet this table joins. table.DataSet must not be Nothing. No columns are
        ''' created here: the callers at 285 and 367 add them afterwards through Merge and then call
        ''' InitVars.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, so InitVars only has
        ''' to bind the cached column fields to them.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldConfigKeyColumn() As DataColumn
            Get
                Return Me.m_dcfldConfigKey
            End Get
        End Property

        Public ReadOnly Property fldConfigValueColumn() As DataColumn
            Get
                Return Me.m_dcfldConfigValue
            End Get
        End Property

        Public ReadOnly Property ConfigDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcConfigDescription
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the given position to the typed row. An index outside 0 to Count-1
        ''' throws from the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrConfig
            Get
                Return CType(Me.Rows(index), clsDrConfig)
            End Get
        End Property

        Public Overloads Sub AddConfigRow(ByVal row As clsDrConfig)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The array order must match the column order set in InitClass: key, value, description. A
        ''' row whose key ends up DBNull is rejected, because the key column disallows nulls.
        ''' </summary>
        Public Overloads Function AddConfigRow(ByVal fldConfigKey As String, ByVal fldConfigValue As String, ByVal ConfigDescription As String) As clsDrConfig
            Dim rowConfigRow As clsDrConfig = CType(Me.NewRow, clsDrConfig)
            Dim columnValuesArray() As Object = New Object() {fldConfigKey, fldConfigValue, ConfigDescription}
            rowConfigRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowConfigRow)
            Return rowConfigRow
        End Function

        ''' <summary>
        ''' The base Clone builds the copy through CreateInstance and copies the columns. InitVars
        ''' then points the cached fields at the clone's own columns, so the typed accessors on the
        ''' clone do not read from this table.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtConfig = CType(MyBase.Clone, clsDtConfig)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtConfig()
        End Function

        ''' <summary>
        ''' Columns are looked up by name. If a column is absent, its field is set to Nothing and
        ''' any typed accessor that uses it will fail.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldConfigKey = Me.Columns(FieldNamefldConfigKey)
            Me.m_dcfldConfigValue = Me.Columns(FieldNamefldConfigValue)
            Me.m_dcConfigDescription = Me.Columns(FieldNameConfigDescription)
        End Sub

        ''' <summary>
        ''' Builds the three string columns in key, value, description order. Only the key column
        ''' disallows DBNull.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldConfigKey = New DataColumn(FieldNamefldConfigKey, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldConfigKey.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldConfigKey)
            Me.m_dcfldConfigValue = New DataColumn(FieldNamefldConfigValue, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldConfigValue.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldConfigValue)
            Me.m_dcConfigDescription = New DataColumn(FieldNameConfigDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcConfigDescription.AllowDBNull = True
            Me.Columns.Add(Me.m_dcConfigDescription)
        End Sub

        Public Function NewConfigRow() As clsDrConfig
            Return CType(Me.NewRow, clsDrConfig)
        End Function

        ''' <summary>
        ''' Makes NewRow produce clsDrConfig instances, which the casts in Item, AddConfigRow and
        ''' NewConfigRow depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrConfig(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrConfig)
        End Function

        ''' <summary>
        ''' Runs the base handling first, then raises the typed event only when
        ''' ConfigRowChangedEvent (the event's backing delegate) has subscribers. This avoids
        ''' building event args for nobody. The next three overrides follow the same pattern.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ConfigRowChangedEvent) Is Nothing) Then
                RaiseEvent ConfigRowChanged(Me, New clsDtConfigRowChangeEventArgs(CType(e.Row, clsDrConfig), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ConfigRowChangingEvent) Is Nothing) Then
                RaiseEvent ConfigRowChanging(Me, New clsDtConfigRowChangeEventArgs(CType(e.Row, clsDrConfig), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ConfigRowDeletedEvent) Is Nothing) Then
                RaiseEvent ConfigRowDeleted(Me, New clsDtConfigRowChangeEventArgs(CType(e.Row, clsDrConfig), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ConfigRowDeletingEvent) Is Nothing) Then
                RaiseEvent ConfigRowDeleting(Me, New clsDtConfigRowChangeEventArgs(CType(e.Row, clsDrConfig), e.Action))
            End If
        End Sub

        Public Sub RemoveConfigRow(ByVal row As clsDrConfig)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub ConfigRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbConfig.clsDtConfigRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Row type for the Config table. It caches its owning table at construction so each accessor
    ''' can reach that table's column fields.
    ''' </summary>
    Friend Class clsDrConfig
        Inherits DataRow

        Private m_dtConfig As clsDtConfig

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtConfig = CType(Me.Table, clsDtConfig)
        End Sub

        ''' <summary>
        ''' The getter casts without a DBNull guard, because the key column is declared AllowDBNull
        ''' = False.
        ''' </summary>
        Public Property fldConfigKey() As String
            Get
                Return CType(Me(Me.m_dtConfig.fldConfigKeyColumn), String)
            End Get
            Set
                Me(Me.m_dtConfig.fldConfigKeyColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' A DBNull value makes the String cast throw InvalidCastException, which is rethrown as
        ''' StrongTypingException. Callers should test IsfldConfigValueNull before reading.
        ''' </summary>
        Public Property fldConfigValue() As String
            Get
                Try
                    Return CType(Me(Me.m_dtConfig.fldConfigValueColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldConfigValue' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtConfig.fldConfigValueColumn) = value
            End Set
        End Property

        Public Function IsfldConfigValueNull() As Boolean
            Return Me.IsNull(Me.m_dtConfig.fldConfigValueColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull. After this call IsfldConfigValueNull returns True and the getter throws
        ''' StrongTypingException.
        ''' </summary>
        Public Sub SetfldConfigValueNull()
            Me(Me.m_dtConfig.fldConfigValueColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same DBNull handling as fldConfigValue: check IsConfigDescriptionNull before reading.
        ''' </summary>
        Public Property ConfigDescription() As String
            Get
                Try
                    Return CType(Me(Me.m_dtConfig.ConfigDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ConfigDescription' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtConfig.ConfigDescriptionColumn) = value
            End Set
        End Property

        Public Function IsConfigDescriptionNull() As Boolean
            Return Me.IsNull(Me.m_dtConfig.ConfigDescriptionColumn)
        End Function

        Public Sub SetConfigDescriptionNull()
            Me(Me.m_dtConfig.ConfigDescriptionColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the affected typed row and the DataRowAction to handlers of the table's ConfigRow
    ''' events.
    ''' </summary>
    Friend Class clsDtConfigRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDbConfig.clsDrConfig

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDbConfig.clsDrConfig, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDbConfig.clsDrConfig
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
''' DataSet holding one "Config" table. It keeps dtConfig bound to that table across construction,
''' cloning, XML reads and deserialization.
''' </summary>
Friend Class clsDsConfig
    Inherits DataSet

    Private dtConfig As clsDbConfig.clsDtConfig

    ''' <summary>
    ''' Defaults to IncludeSchema, so serialized data carries its schema unless the property is
    ''' changed.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' InitClass runs between BeginInit and EndInit. The schema handlers are attached afterwards,
    ''' so later table or relation removals call InitVars.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Binary data restores tables through the base, so only dtConfig is bound here; the table's
    ''' own deserialization constructor binds its columns. XML data carries the schema as a string
    ''' under "XmlSchema", which is rebuilt in one of two ways depending on the schema mode.
    ''' GetSerializationData then loads the rows.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        Dim strSchema As String
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If

        strSchema = CStr(info.GetValue("XmlSchema", GetType(System.String)))
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            ' Parses the schema into a plain DataSet and wraps its Config table in the typed
            ' table, which copies only table properties. It copies the DataSet-level settings,
            ' then Merge with MissingSchemaAction.Add adds the columns. InitVars binds the fields
            ' last, once the columns exist.
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Config")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbConfig.clsDtConfig(ds.Tables("Config")))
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
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads row data into the schema built above.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns Nothing if the Config table was removed, or if it was missing from deserialized
    ''' data.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Config() As clsDbConfig.clsDtConfig
        Get
            Return Me.dtConfig
        End Get
    End Property

    ''' <summary>
    ''' Backed by a plain field. Clone copies it to the new instance.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed only to hide Tables from designer serialization. It returns the base collection
    ''' unchanged.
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

    ''' <summary>
    ''' Rebuilds the default schema (DataSet settings plus an empty Config table) inside a
    ''' BeginInit/EndInit pair.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' InitVars rebinds dtConfig and its column fields to the clone's own table. The schema mode is
    ''' copied explicitly.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDsConfig = CType(MyBase.Clone, clsDsConfig)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False keeps the designer from persisting Tables. ShouldSerializeRelations does the
    ''' same for Relations.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' With an embedded schema, Reset first clears the existing tables. Otherwise adding the
    ''' wrapped Config table would collide with the one InitClass created. The rest mirrors the XML
    ''' path of the deserialization constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Config")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbConfig.clsDtConfig(ds.Tables("Config")))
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
            ' Reads into the existing schema, then rebinds the cached table and column fields.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Writes the schema to memory and rewinds to position 0 before reading it back as an XmlSchema
    ''' object. Without the rewind, the reader would start at the end of the stream.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    ''' <summary>
    ''' With initTable False, only dtConfig is rebound and the table's column fields are left alone.
    ''' The binary deserialization path uses this because the table has already bound its own
    ''' columns.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' Tables("Config") yields Nothing when the table is absent, and dtConfig then becomes
        ' Nothing as well.
        Me.dtConfig = CType(MyBase.Tables("Config"), clsDbConfig.clsDtConfig)
        If (initTable = True) Then
            If (Not (Me.dtConfig) Is Nothing) Then
                Me.dtConfig.InitVars()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the DataSet name, prefix, namespace, constraint enforcement and schema mode. It then
    ''' creates the Config table and adds it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "Config"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Config.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtConfig = New clsDbConfig.clsDtConfig()
        MyBase.Tables.Add(Me.dtConfig)
    End Sub

    ''' <summary>
    ''' Keeps the designer from persisting the Config property.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeConfig() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reacts only to removals. After a table is removed, InitVars sets dtConfig to Nothing if
    ''' "Config" no longer exists, so the Config property stops returning the detached table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Describes this DataSet as a complex type whose content is xs:any in the DataSet's namespace.
    ''' The schema is added to xs unless xs already holds a schema for that namespace with identical
    ''' serialized bytes, in which case the type is returned without adding a duplicate.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsConfig = New clsDsConfig()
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
                ' s1 holds this DataSet's schema bytes once. s2 is cleared and refilled for each
                ' candidate schema in the same namespace.
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Candidates of a different byte length are skipped without a scan. For equal
                    ' lengths, both streams are rewound and compared byte by byte until a mismatch
                    ' or until s1 is exhausted.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' The type is returned without adding the schema when the scan ended with
                        ' s1 fully read.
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
        ' Reached when no matching schema was found, or when the namespace was not yet in the set.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Same signature as the table's ConfigRowChangeEventHandler, declared at DataSet level.
    ''' </summary>
    Public Delegate Sub ConfigRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbConfig.clsDtConfigRowChangeEventArgs)

End Class
