' Defines a typed table of six non-null columns (an integer ID, a description, start and end
' dates, and two flags) and a DataSet that holds one such table under the name "Specials". The
' table's NewRowFromBuilder makes every row the typed row class, which is why Item, the row events
' and the typed row accessors can cast rows freely. A new table creates its columns in InitClass.
' A cloned or deserialized table instead gets its columns from elsewhere, and InitVars then binds
' the column fields by name. The DataSet follows the same split: its constructors and
' ReadXmlSerializable rebuild the typed table from a schema, merge the data in, and then call
' InitVars to re-cache dtSpecials.
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsRalbetoDbSpecials
    Partial Friend Class clsRalbetoDtSpecials
        Inherits TypedTableBase(Of clsRalbetoDrSpecials)

        'EVENTS.
        Public Event SpecialsRowChanging As SpecialsRowChangeEventHandler
        Public Event SpecialsRowChanged As SpecialsRowChangeEventHandler
        Public Event SpecialsRowDeleting As SpecialsRowChangeEventHandler
        Public Event SpecialsRowDeleted As SpecialsRowChangeEventHandler

#Region "constructors"
        ''' <summary>
        ''' Builds a standalone table named "Specials" whose six columns come from InitClass, run
        ''' between BeginInit and EndInit.
        ''' </summary>
        Public Sub New()
            MyBase.new()
            Me.TableName = "Specials"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from an untyped table, not its columns or rows; the
        ''' DataSet later fills those in with Merge and binds them with InitVars. CaseSensitive,
        ''' Locale and Namespace are copied only when they differ from the owning DataSet, so values
        ''' that match keep following the DataSet. The source table must belong to a DataSet, since
        ''' every comparison reads table.DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.new()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base restores columns and rows; InitClass does not run on this path, so InitVars
        ''' must look the columns up by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.new(info, context)
            Me.InitVars()
        End Sub
#End Region

#Region "properties"
        Public ReadOnly Property SpecialIDColumn() As DataColumn
            Get
                Return m_dcSpecialID
            End Get
        End Property

        Public ReadOnly Property SpecialDescriptionColumn() As DataColumn
            Get
                Return m_dcSpecialDescription
            End Get
        End Property

        Public ReadOnly Property SpecialStartDateColumn() As DataColumn
            Get
                Return m_dcSpecialStartDate
            End Get
        End Property

        Public ReadOnly Property SpecialEndDateColumn() As DataColumn
            Get
                Return m_dcSpecialEndDate
            End Get
        End Property

        Public ReadOnly Property SpecialActiveColumn() As DataColumn
            Get
                Return m_dcSpecialActive
            End Get
        End Property

        Public ReadOnly Property SpecialAllLevelsColumn() As DataColumn
            Get
                Return m_dcSpecialAllLevels
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, which includes rows marked deleted until their changes are
        ''' accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast relies on NewRowFromBuilder making every row a clsRalbetoDrSpecials. An index
        ''' outside 0 to Count - 1 throws.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrSpecials
            Get
                Return CType(Me.Rows(index), clsRalbetoDrSpecials)
            End Get
        End Property
#End Region

#Region "public methods"
        ''' <summary>
        ''' The row must have come from this table's NewSpecialsRow; DataRowCollection.Add rejects a
        ''' row that already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddSpecialsRow(ByVal row As clsRalbetoDrSpecials)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The array order must match the column order InitClass creates. For example,
        ''' AddSpecialsRow(7, "x", d1, d2, True, False) sets SpecialID 7, SpecialActive True and
        ''' SpecialAllLevels False. Rows.Add raises the changing and changed events with Action Add.
        ''' </summary>
        Public Overloads Function AddSpecialsRow(ByVal SpecialID As Integer, ByVal SpecialDescription As String, ByVal SpecialStartDate As Date, ByVal SpecialEndDate As Date, ByVal SpecialActive As Boolean, ByVal SpecialAllLevels As Boolean) As clsRalbetoDrSpecials
            Dim rowclsRalbetoDrSpecials As clsRalbetoDrSpecials = CType(Me.NewRow, clsRalbetoDrSpecials)
            Dim columnValuesArray() As Object = New Object() {SpecialID, SpecialDescription, SpecialStartDate, SpecialEndDate, SpecialActive, SpecialAllLevels}
            rowclsRalbetoDrSpecials.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsRalbetoDrSpecials)
            Return rowclsRalbetoDrSpecials
        End Function

        ''' <summary>
        ''' MyBase.Clone builds the copy through CreateInstance and copies the schema, but the
        ''' copy's column fields stay unset until InitVars binds them by name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtSpecials = CType(MyBase.Clone, clsRalbetoDtSpecials)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Clone and the base copy logic depend on this returning the typed class; otherwise the
        ''' CType in Clone would fail.
        ''' </summary>
        Protected Overloads Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtSpecials
        End Function
#End Region

#Region "internal methods"
        ''' <summary>
        ''' Used after columns arrive from a clone, from deserialization or from a DataSet merge.
        ''' The name indexer returns Nothing for a missing column, so that field stays Nothing and
        ''' the typed accessors for it then fail.
        ''' </summary>
        Friend Sub InitVars()
            m_dcSpecialID = MyBase.Columns(FieldNameSpecialID)
            m_dcSpecialDescription = MyBase.Columns(FieldNameSpecialDescription)
            m_dcSpecialStartDate = MyBase.Columns(FieldNameSpecialStartDate)
            m_dcSpecialEndDate = MyBase.Columns(FieldNameSpecialEndDate)
            m_dcSpecialActive = MyBase.Columns(FieldNameSpecialActive)
            m_dcSpecialAllLevels = MyBase.Columns(FieldNameSpecialAllLevels)
        End Sub
#End Region

#Region "private methods"
        ''' <summary>
        ''' The order of the Add calls sets the ItemArray positions that AddSpecialsRow relies on.
        ''' Because all six columns reject DBNull, adding a row that leaves any field unset throws
        ''' NoNullAllowedException.
        ''' </summary>
        Private Sub InitClass()
            m_dcSpecialID = New DataColumn(FieldNameSpecialID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcSpecialID.AllowDBNull = False
            MyBase.Columns.Add(m_dcSpecialID)
            'maintain sequence
            m_dcSpecialDescription = New DataColumn(FieldNameSpecialDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcSpecialDescription.AllowDBNull = False
            MyBase.Columns.Add(m_dcSpecialDescription)
            'maintain sequence
            m_dcSpecialStartDate = New DataColumn(FieldNameSpecialStartDate, GetType(DateTime), Nothing, System.Data.MappingType.Element)
            m_dcSpecialStartDate.AllowDBNull = False
            MyBase.Columns.Add(m_dcSpecialStartDate)
            'maintain sequence
            m_dcSpecialEndDate = New DataColumn(FieldNameSpecialEndDate, GetType(DateTime), Nothing, System.Data.MappingType.Element)
            m_dcSpecialEndDate.AllowDBNull = False
            MyBase.Columns.Add(m_dcSpecialEndDate)
            'maintain sequence
            m_dcSpecialActive = New DataColumn(FieldNameSpecialActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            m_dcSpecialActive.AllowDBNull = False
            MyBase.Columns.Add(m_dcSpecialActive)
            'maintain sequence
            m_dcSpecialAllLevels = New DataColumn(FieldNameSpecialAllLevels, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            m_dcSpecialAllLevels.AllowDBNull = False
            MyBase.Columns.Add(m_dcSpecialAllLevels)
            'maintain sequence
        End Sub

        ''' <summary>
        ''' The row starts detached, with every field DBNull, so a typed getter throws until a value
        ''' is assigned; attach the row with AddSpecialsRow(row).
        ''' </summary>
        Public Function NewSpecialsRow() As clsRalbetoDrSpecials
            Return CType(Me.NewRow, clsRalbetoDrSpecials)
        End Function

        ''' <summary>
        ''' DataTable calls this for every new row. This is what lets Item, the row events and
        ''' clsRalbetoDrSpecials cast rows to the typed class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrSpecials(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row class to use when it builds arrays of rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrSpecials)
        End Function

        ''' <summary>
        ''' The base raises the untyped RowChanged first. The typed args are built only when a
        ''' handler is attached, and the cast of e.Row holds because NewRowFromBuilder creates every
        ''' row.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SpecialsRowChangedEvent) Is Nothing) Then
                RaiseEvent SpecialsRowChanged(Me, New clsRalbetoDtSpecialsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpecials), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before the change takes effect, so a handler sees the row as the change begins; an
        ''' exception from a handler propagates out of the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SpecialsRowChangingEvent) Is Nothing) Then
                RaiseEvent SpecialsRowChanging(Me, New clsRalbetoDtSpecialsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpecials), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same forwarding for deletions. The row passed on is already in the deleted state, so
        ''' reading its current values through the typed properties fails.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SpecialsRowDeletedEvent) Is Nothing) Then
                RaiseEvent SpecialsRowDeleted(Me, New clsRalbetoDtSpecialsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpecials), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the row is marked deleted, so handlers can still read its values here.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SpecialsRowDeletingEvent) Is Nothing) Then
                RaiseEvent SpecialsRowDeleting(Me, New clsRalbetoDtSpecialsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpecials), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts that change at once, so no Deleted row is left
        ''' behind; call Delete on the row instead to keep the deletion pending.
        ''' </summary>
        Public Sub RemoveSpecialsRow(ByVal row As clsRalbetoDrSpecials)
            Me.Rows.Remove(row)
        End Sub
#End Region

        Public Delegate Sub SpecialsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtSpecialsRowChangeEventArgs)

    End Class
End Class

''' <summary>
''' DataSet wrapper around a single typed Specials table. The cached dtSpecials must be re-bound
''' through InitVars whenever the Tables collection changes.
''' </summary>
Friend Class clsRalbetoDsSpecials
    Inherits DataSet

    ''' <summary>
    ''' Cached reference returned by Specials; it is Nothing whenever Tables holds no table named
    ''' "Specials".
    ''' </summary>
    Private dtSpecials As clsRalbetoDbSpecials.clsRalbetoDtSpecials
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

#Region "constructors"
    ''' <summary>
    ''' InitClass creates the typed table. The SchemaChanged handlers are attached only afterwards,
    ''' and they react only to removals anyway.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Takes one of three paths. With binary serialization the base has already restored the typed
    ''' table, so InitVars(False) only picks up the reference. With XML plus schema, the schema is
    ''' rebuilt in a scratch DataSet and merged in. Otherwise the schema string is read straight
    ''' into this DataSet.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema text is stored under the "XmlSchema" entry of the serialization info.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet
            Dim schemaReader As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema))
            ' With no resolver, the schema reader follows no external references.
            schemaReader.XmlResolver = Nothing
            ds.ReadXmlSchema(schemaReader)
            ' If the schema has no "Specials" table, no typed table is added and dtSpecials ends
            ' up Nothing after InitVars.
            If (Not (ds.Tables("Specials")) Is Nothing) Then
                Me.Tables.Add(New clsRalbetoDbSpecials.clsRalbetoDtSpecials(ds.Tables("Specials")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add lets the merge create the columns on the typed table, which
            ' the constructor left empty; InitVars can only bind them after this.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Dim schemaReader As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema))
            schemaReader.XmlResolver = Nothing
            Me.ReadXmlSchema(schemaReader)
        End If
        ' Loads the row data only now, once the schema is in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        AddHandler Relations.CollectionChanged, schemaChangedHandler
    End Sub
#End Region

#Region "properties"
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Specials() As clsRalbetoDbSpecials.clsRalbetoDtSpecials
        Get
            Return Me.dtSpecials
        End Get
    End Property

    ''' <summary>
    ''' Kept in a local field; Clone copies it to the new DataSet explicitly.
    ''' </summary>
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
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
#End Region

#Region "public methods"
    ''' <summary>
    ''' The base calls this to build the typed schema. It runs the same InitClass as the public
    ''' constructor but attaches no handlers.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' The cloned DataSet holds a cloned typed table, so InitVars re-binds both dtSpecials and that
    ''' table's column fields.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsRalbetoDsSpecials = CType(MyBase.Clone, clsRalbetoDsSpecials)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False here and in ShouldSerializeRelations keeps the collections out of designer
    ''' output, because InitClass recreates the table.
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
    ''' Reset clears the existing tables before rebuilding. In the include-schema path the scratch
    ''' DataSet reads both schema and data, and the Merge then copies the rows as well.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("Specials")) Is Nothing) Then
                Me.Tables.Add(New clsRalbetoDbSpecials.clsRalbetoDtSpecials(ds.Tables("Specials")))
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
            ' Without an embedded schema the XML is read into the current typed schema, and
            ' InitVars then refreshes the cached references.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinds the stream so the reader starts at the schema just written rather than at its
        ' end.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
#End Region

#Region "internal methods"
    ''' <summary>
    ''' Shorthand for re-binding both the table reference and its column fields.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    ''' <summary>
    ''' With initTable False, only dtSpecials is refreshed; the binary-deserialization path uses
    ''' this because the table has already bound its own columns.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        Me.dtSpecials = CType(MyBase.Tables("Specials"), clsRalbetoDbSpecials.clsRalbetoDtSpecials)
        If (initTable = True) Then
            If (Not (Me.dtSpecials) Is Nothing) Then
                Me.dtSpecials.InitVars()
            End If
        End If
    End Sub
#End Region

#Region "private methods"
    ''' <summary>
    ''' EnforceConstraints True makes the columns' non-null rules apply when rows are added inside
    ''' this DataSet.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "Specials"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Specials.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtSpecials = New clsRalbetoDbSpecials.clsRalbetoDtSpecials
        MyBase.Tables.Add(Me.dtSpecials)
    End Sub

    ''' <summary>
    ''' Returning False keeps the Specials table out of designer serialization, since InitClass
    ''' recreates it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeSpecials() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Only removals matter. After the Specials table is removed, InitVars sets dtSpecials to
    ''' Nothing, so the cache no longer points at a table outside the set.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returns a complex type made of a single any element in this DataSet's namespace. The DataSet
    ''' schema is added to xs unless a byte-identical schema with the same target namespace is
    ''' already there.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsSpecials = New clsRalbetoDsSpecials
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If (xs.Contains(dsSchema.TargetNamespace) = True) Then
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
                    ' Schemas of different lengths cannot be identical, so the byte compare runs
                    ' only when the lengths match.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Each test reads one byte from each stream and stops at the first
                        ' mismatch. For example, with two 500-byte schemas that differ at byte
                        ' 120, the loop exits at Position 121, not 500, and the next schema is
                        ' tried.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched, so the schema is
                        ' already present and is not added again.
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
        ' Reached when no schema with that namespace exists or none matches byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub SpecialsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbSpecials.clsRalbetoDtSpecialsRowChangeEventArgs)
#End Region

End Class
