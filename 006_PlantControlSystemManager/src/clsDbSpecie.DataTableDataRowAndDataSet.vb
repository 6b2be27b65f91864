' Defines a strongly typed ADO.NET table, row and event-argument type for species records, plus a
' typed DataSet that holds one such table. The table creates its five columns in InitClass and
' keeps them in fields. Rows read and write values through those column fields, so InitVars must
' rerun after the table is cloned or deserialized, or the fields would be Nothing. Base row
' notifications are raised again as species events that carry the typed row. The DataSet creates
' the table when built, and rebinds its table field through InitVars after clone, deserialization,
' XML reads or removal of a table.
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Partial Friend NotInheritable Class clsDbSpecie


    ''' <summary>
    ''' Typed table whose rows are clsDrSpecie; the column objects are kept in fields so row
    ''' accessors never look columns up by name.
    ''' </summary>
    Friend Class clsDtSpecie
        Inherits TypedTableBase(Of clsDrSpecie)

        ''' <summary>
        ''' Set by InitClass for a freshly built table, or looked up by name in InitVars for cloned
        ''' and deserialized tables; the row properties read through these fields.
        ''' </summary>
        Private m_dcfldSpecieCode As DataColumn
        Private m_dcfldSpecieDescription As DataColumn
        Private m_dcfldSpeciesButtonsSet As DataColumn
        Private m_dcfldSpecieActive As DataColumn
        Private m_dcfldAdditionCode As DataColumn

        ''' <summary>
        ''' The name "Specie" must match the name clsDsSpecie.InitVars and its XML readers look up
        ''' with Tables("Specie"). BeginInit/EndInit bracket the column creation in InitClass.
        ''' </summary>
        Public Sub New()
            Me.TableName = "Specie"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from a table read from a schema; no columns are created
        ''' here, because Merge supplies them afterwards and InitVars binds them. The source table
        ''' must belong to a DataSet, since each setting is compared with table.DataSet's. Case
        ''' sensitivity, locale and namespace are set only when they differ, so otherwise the table
        ''' keeps following the containing DataSet's value.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the serialized columns and rows; InitVars then points the
        ''' column fields at them by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property fldSpecieCodeColumn() As DataColumn
            Get
                Return m_dcfldSpecieCode
            End Get
        End Property

        Public ReadOnly Property fldSpecieDescriptionColumn() As DataColumn
            Get
                Return m_dcfldSpecieDescription
            End Get
        End Property

        Public ReadOnly Property fldSpeciesButtonsSetColumn() As DataColumn
            Get
                Return m_dcfldSpeciesButtonsSet
            End Get
        End Property

        Public ReadOnly Property fldSpecieActiveColumn() As DataColumn
            Get
                Return m_dcfldSpecieActive
            End Get
        End Property

        Public ReadOnly Property fldAdditionCodeColumn() As DataColumn
            Get
                Return m_dcfldAdditionCode
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the index; the cast holds because NewRowFromBuilder makes every row a
        ''' clsDrSpecie, and an out-of-range index throws from Rows.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrSpecie
            Get
                Return DirectCast(Rows(index), clsDbSpecie.clsDrSpecie)
            End Get
        End Property

        ''' <summary>
        ''' The four events are raised only from the OnRow overrides below, each after the base
        ''' DataTable has handled the change.
        ''' </summary>
        Public Event SpecieRowChanging As SpecieRowChangeEventHandler

        Public Event SpecieRowChanged As SpecieRowChangeEventHandler

        Public Event SpecieRowDeleting As SpecieRowChangeEventHandler

        Public Event SpecieRowDeleted As SpecieRowChangeEventHandler

        Public Sub AddSpecieRow(ByVal row As clsDrSpecie)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values must be in the column order set by InitClass: code, description, buttons set,
        ''' active, addition code. For example, AddSpecieRow(3, "x", 2, True, "A") yields a row with
        ''' fldSpecieCode 3 and fldSpeciesButtonsSet 2. The row is added at once, so the non-null
        ''' rules on code, description and active are checked at Rows.Add.
        ''' </summary>
        Public Function AddSpecieRow(ByVal fldSpecieCode As Int16, ByVal fldSpecieDescription As String, ByVal fldSpeciesButtonsSet As Int16, ByVal fldSpecieActive As Boolean, ByVal fldAdditionCode As String) As clsDrSpecie
            Dim rowSpecie As clsDrSpecie = DirectCast(Me.NewRow(), clsDbSpecie.clsDrSpecie)
            Dim columnValuesArray() As Object = New Object() {fldSpecieCode, fldSpecieDescription, fldSpeciesButtonsSet, fldSpecieActive, fldAdditionCode}
            rowSpecie.ItemArray = columnValuesArray
            Me.Rows.Add(rowSpecie)
            Return rowSpecie
        End Function

        ''' <summary>
        ''' The base clone builds the copy through CreateInstance; InitVars then rebinds the copy's
        ''' column fields to its own Columns collection by name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtSpecie = DirectCast(MyBase.Clone(), clsDbSpecie.clsDtSpecie)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets base Clone and Copy produce a clsDtSpecie rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtSpecie()
        End Function

        ''' <summary>
        ''' A column that is not found by name leaves its field Nothing, and the row property that
        ''' uses that column then fails.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldSpecieCode = Me.Columns(FieldNamefldSpecieCode)
            m_dcfldSpecieDescription = Me.Columns(FieldNamefldSpecieDescription)
            m_dcfldSpeciesButtonsSet = Me.Columns(FieldNamefldSpeciesButtonsSet)
            m_dcfldSpecieActive = Me.Columns(FieldNamefldSpecieActive)
            m_dcfldAdditionCode = Me.Columns(FieldNamefldAdditionCode)
        End Sub
        
        ''' <summary>
        '''此节提供 Visual Studio 所需的功能。请不要使用代码编辑器修改
        ''' 此函数的内容。
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub InitClass()
            ' The order in which columns are added here sets the ItemArray order used by
            ' AddSpecieRow. Code, description and active forbid DBNull; buttons set and addition
            ' code allow it, which is why the row has Is...Null and Set...Null helpers only for
            ' those two.
            m_dcfldSpecieCode = New DataColumn(FieldNamefldSpecieCode, GetType(Int16), Nothing, MappingType.Element)
            m_dcfldSpecieCode.AllowDBNull = False
            Columns.Add(m_dcfldSpecieCode)

            m_dcfldSpecieDescription = New DataColumn(FieldNamefldSpecieDescription, GetType(String), Nothing, MappingType.Element)
            m_dcfldSpecieDescription.AllowDBNull = False
            Columns.Add(m_dcfldSpecieDescription)

            m_dcfldSpeciesButtonsSet = New DataColumn(FieldNamefldSpeciesButtonsSet, GetType(Int16), Nothing, MappingType.Element)
            m_dcfldSpeciesButtonsSet.AllowDBNull = True
            Columns.Add(m_dcfldSpeciesButtonsSet)

            m_dcfldSpecieActive = New DataColumn(FieldNamefldSpecieActive, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldSpecieActive.AllowDBNull = False
            Columns.Add(m_dcfldSpecieActive)

            m_dcfldAdditionCode = New DataColumn(FieldNamefldAdditionCode, GetType(String), Nothing, MappingType.Element)
            m_dcfldAdditionCode.AllowDBNull = True
            Columns.Add(m_dcfldAdditionCode)

        End Sub

        ''' <summary>
        ''' Returns a detached row with every column DBNull; it joins the table only through
        ''' AddSpecieRow(row).
        ''' </summary>
        Public Function NewSpecieRow() As clsDrSpecie
            Return DirectCast(NewRow(), clsDbSpecie.clsDrSpecie)
        End Function

        ''' <summary>
        ''' Every row made by NewRow comes through here, so the DirectCasts to clsDrSpecie elsewhere
        ''' hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrSpecie(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrSpecie)
        End Function

        ''' <summary>
        ''' The base runs first so plain RowChanged handlers see the change before typed
        ''' subscribers. The check on the event's backing field skips building event args when
        ''' nobody listens; the same pattern is used in the three overrides below.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (SpecieRowChangedEvent) Is Nothing) Then
                RaiseEvent SpecieRowChanged(Me, New clsDtSpecieRowChangeEventArgs(DirectCast(e.Row, clsDrSpecie), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (SpecieRowChangingEvent) Is Nothing) Then
                RaiseEvent SpecieRowChanging(Me, New clsDtSpecieRowChangeEventArgs(DirectCast(e.Row, clsDrSpecie), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (SpecieRowDeletedEvent) Is Nothing) Then
                RaiseEvent SpecieRowDeleted(Me, New clsDtSpecieRowChangeEventArgs(DirectCast(e.Row, clsDrSpecie), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (SpecieRowDeletingEvent) Is Nothing) Then
                RaiseEvent SpecieRowDeleting(Me, New clsDtSpecieRowChangeEventArgs(DirectCast(e.Row, clsDrSpecie), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove drops the row outright instead of marking it Deleted, so a later adapter
        ''' update does not see it as a deletion.
        ''' </summary>
        Public Sub RemoveSpecieRow(ByVal row As clsDrSpecie)
            Rows.Remove(row)
        End Sub

        Public Delegate Sub SpecieRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSpecie.clsDtSpecieRowChangeEventArgs)
        
    End Class
    
    ''' <summary>
    ''' Typed row; it keeps its owning table so each property can reach the column objects.
    ''' </summary>
    Friend Class clsDrSpecie
        Inherits DataRow
        
        Private m_dtSpecie As clsDtSpecie

        ''' <summary>
        ''' Called only from the table's NewRowFromBuilder, so Me.Table is always a clsDtSpecie
        ''' here.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtSpecie = DirectCast(Me.Table, clsDtSpecie)
        End Sub

        ''' <summary>
        ''' 鱼种代码
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property fldSpecieCode() As Int16
            Get
                ' On a fresh row from NewSpecieRow this column stays DBNull until assigned, and
                ' CShort then throws InvalidCastException, which is not wrapped as in the nullable
                ' properties.
                Return CShort(Me(m_dtSpecie.fldSpecieCodeColumn))
            End Get
            Set(ByVal Value As Int16)
                Me(m_dtSpecie.fldSpecieCodeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' 鱼种描述
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property fldSpecieDescription() As String
            Get
                Return CStr(Me(m_dtSpecie.fldSpecieDescriptionColumn))
            End Get
            Set(ByVal Value As String)
                Me(m_dtSpecie.fldSpecieDescriptionColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' 图标资源集选择
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property fldSpeciesButtonsSet() As Int16
            Get
                ' A DBNull value makes CShort throw InvalidCastException, which is rethrown as
                ' StrongTypingException; callers should test IsfldSpeciesButtonsSetNull first.
                Try
                    Return CShort(Me(m_dtSpecie.fldSpeciesButtonsSetColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSpeciesButtonsSet' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int16)
                Me(m_dtSpecie.fldSpeciesButtonsSetColumn) = Value
            End Set
        End Property

        Public Function IsfldSpeciesButtonsSetNull() As Boolean
            Return IsNull(m_dtSpecie.fldSpeciesButtonsSetColumn)
        End Function

        ''' <summary>
        ''' Assigning DBNull is the only way to clear this value, since the Int16 setter cannot
        ''' carry a null.
        ''' </summary>
        Public Sub SetfldSpeciesButtonsSetNull()
            Me(m_dtSpecie.fldSpeciesButtonsSetColumn) = System.Convert.DBNull
        End Sub


        ''' <summary>
        ''' 鱼种有效性，过期设置为无效
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property fldSpecieActive() As Boolean
            Get
                ' Like fldSpecieCode, this column forbids DBNull, but CBool still throws while a
                ' new row has not been assigned a value.
                Return CBool(Me(m_dtSpecie.fldSpecieActiveColumn))
            End Get
            Set(ByVal Value As Boolean)
                Me(m_dtSpecie.fldSpecieActiveColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' 附加码
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property fldAdditionCode() As String
            Get
                ' CStr throws InvalidCastException on DBNull, which is rethrown as
                ' StrongTypingException; callers should test IsfldAdditionCodeNull first.
                Try
                    Return CStr(Me(m_dtSpecie.fldAdditionCodeColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldAdditionCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtSpecie.fldAdditionCodeColumn) = Value
            End Set
        End Property

        Public Function IsfldAdditionCodeNull() As Boolean
            Return IsNull(m_dtSpecie.fldAdditionCodeColumn)
        End Function

        Public Sub SetfldAdditionCodeNull()
            Me(m_dtSpecie.fldAdditionCodeColumn) = System.Convert.DBNull
        End Sub


    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction copied from the base DataRowChangeEventArgs to
    ''' species event subscribers.
    ''' </summary>
    Friend Class clsDtSpecieRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrSpecie

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrSpecie, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrSpecie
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
''' 鱼种信息
''' </summary>
''' <remarks></remarks>
Friend Class clsDsSpecie
    Inherits DataSet

    ''' <summary>
    ''' Bound to the "Specie" table; InitVars refreshes it after clone, deserialization, XML reads
    ''' and table removal, and it is Nothing when no such table exists.
    ''' </summary>
    Private dtSpecie As clsDbSpecie.clsDtSpecie

    ''' <summary>
    ''' Decides whether serialization embeds the full schema; IncludeSchema is the default and is
    ''' also set again by InitClass.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' InitClass adds the table before the handlers are attached, and SchemaChanged acts only
        ' on removals in any case.
        BeginInit()
        InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The third argument tells the base constructor not to build the schema itself, so this
        ' constructor restores the schema and then the data.
        MyBase.New(info, context, False)
        ' In the binary form the tables are already restored with their own columns, so
        ' InitVars(False) rebinds dtSpecie without rebinding the table's columns.
        If (Me.IsBinarySerialized(info, context) = True) Then
            InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
            AddHandler Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With an embedded schema a temporary DataSet reads it, its "Specie" table settings are
        ' carried into a new clsDtSpecie, and Merge with MissingSchemaAction.Add brings in the
        ' columns; otherwise the schema is read straight into this DataSet.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Specie")) Is Nothing) Then
                Tables.Add(New clsDbSpecie.clsDtSpecie(ds.Tables("Specie")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            InitVars()
        Else
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, and the handlers are attached last
        ' so this restore does not trigger them.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Nothing when the schema held no "Specie" table.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Specie() As clsDbSpecie.clsDtSpecie
        Get
            Return Me.dtSpecie
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal Value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Tables and Relations are shadowed only to hide them from designer serialization; they return
    ''' the base collections unchanged.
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
        BeginInit()
        InitClass()
        EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        ' InitVars points the copy's dtSpecie at its own table, and the schema mode is set
        ' explicitly so the copy matches this instance.
        Dim cln As clsDsSpecie = CType(MyBase.Clone, clsDsSpecie)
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
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables first; otherwise adding a second "Specie" table
            ' would throw a duplicate-name exception.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Specie")) Is Nothing) Then
                Tables.Add(New clsDbSpecie.clsDtSpecie(ds.Tables("Specie")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            InitVars()
        Else
            Me.ReadXml(reader)
            InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written to memory and parsed back as an XmlSchema; Position must return to
        ' 0 or the reader would start at the end of the stream.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        Dim table As DataTable
        ' Tables("Specie") yields Nothing when the table is absent, which DirectCast passes
        ' through; a table of another type there makes DirectCast throw InvalidCastException.
        table = Me.Tables("Specie")
        Me.dtSpecie = DirectCast(table, clsDbSpecie.clsDtSpecie)
        If (initTable = True) Then
            If (Not (Me.dtSpecie) Is Nothing) Then
                Me.dtSpecie.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "Specie"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Specie.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        ' The table field is set before Tables.Add, so Specie is valid as soon as construction
        ' ends.
        Me.dtSpecie = New clsDbSpecie.clsDtSpecie()
        Me.Tables.Add(Me.dtSpecie)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeSpecie() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind, so dtSpecie becomes Nothing once the "Specie" table is removed;
        ' added tables are not bound here.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsSpecie = New clsDsSpecie()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable()
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator()
                Do While schemas.MoveNext()
                    schema = CType(schemas.Current, XmlSchema)
                    ' s2 is emptied and reused for each candidate schema, while s1 keeps this
                    ' DataSet's schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different byte lengths cannot match, so only equal-length
                    ' candidates get the byte-by-byte check.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' ReadByte advances both streams, so the loop stops one past the first
                        ' mismatch or at the end. For example, with two 1200-byte schemas that
                        ' differ at byte 40, Position ends at 41, not 1200, and the search moves
                        ' to the next candidate.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte() = s2.ReadByte()))


                        Loop
                        ' Reaching the end of s1 with equal lengths means every byte matched, so
                        ' the schema is already present and is not added again.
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
        ' Reached when no target namespace matched or no stored schema was identical, so the
        ' schema is added once.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Has the same signature as the table's SpecieRowChangeEventHandler and takes the same event
    ''' args type.
    ''' </summary>
    Public Delegate Sub SpecieRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSpecie.clsDtSpecieRowChangeEventArgs)

End Class
