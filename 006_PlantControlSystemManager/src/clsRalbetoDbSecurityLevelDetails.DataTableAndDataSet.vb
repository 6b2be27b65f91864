' Typed ADO.NET classes for one table of security-level detail rows, each holding an integer ID, a
' form string and a fields-enabled string, none of which may be null. The table class builds its
' three columns, creates every row as the typed row class through NewRowFromBuilder, and passes
' each row change or delete notification on as a typed event carrying the row and its action. The
' row class reads and writes its cells through the column objects of the table that created it.
' The dataset class owns one such table named "SecurityLevelDetails", binds its field to that
' table again after cloning, deserialization, XML reading and table removal, and supplies its XML
' schema for serialization.
Partial Friend NotInheritable Class clsRalbetoDbSecurityLevelDetails

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Friend Class clsRalbetoDtSecurityLevelDetails
        Inherits TypedTableBase(Of clsRalbetoDrSecurityLevelDetails)

        ''' <summary>
        ''' The row is expected to come from NewSecurityLevelDetailsRow on this same table, because
        ''' DataRowCollection.Add rejects a row that belongs to another table or is already added.
        ''' </summary>
        Public Overloads Sub AddSecurityLevelDetailsRow(ByVal row As clsRalbetoDrSecurityLevelDetails)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are placed by position through ItemArray, so the array order must match the order
        ''' in which InitClass adds the columns: ID, form, fields-enabled. For example, (3, "Main",
        ''' "A;B") puts 3 in the ID column, "Main" in the form column and "A;B" in the
        ''' fields-enabled column.
        ''' </summary>
        Public Overloads Function AddSecurityLevelDetailsRow(ByVal SecurityLevelID As Int32, ByVal SecurityLevelForm As String, ByVal SecurityLevelFieldsEnabled As String) As clsRalbetoDrSecurityLevelDetails
            Dim rowclsRalbetoDrSecurityLevelDetails As clsRalbetoDrSecurityLevelDetails = CType(Me.NewRow, clsRalbetoDrSecurityLevelDetails)
            Dim columnValuesArray() As Object = New Object() {SecurityLevelID, SecurityLevelForm, SecurityLevelFieldsEnabled}
            rowclsRalbetoDrSecurityLevelDetails.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsRalbetoDrSecurityLevelDetails)
            Return rowclsRalbetoDrSecurityLevelDetails
        End Function

        ''' <summary>
        ''' The base clone copies the schema into a new instance from CreateInstance, but the cached
        ''' column fields would still be empty or stale. InitVars points them at the clone's own
        ''' columns, so the clone's row properties do not read columns of another table.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsRalbetoDtSecurityLevelDetails = CType(MyBase.Clone, clsRalbetoDtSecurityLevelDetails)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Base cloning and copying create their new table here, so the copies stay of this typed
        ''' class and are not plain DataTables.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsRalbetoDtSecurityLevelDetails()
        End Function

        ''' <summary>
        ''' Looks the columns up again by name in the existing collection. A name that is missing
        ''' leaves its field Nothing, and any row property that uses that column then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcSecurityLevelID = MyBase.Columns(FieldNameSecurityLevelID)
            Me.m_dcSecurityLevelForm = MyBase.Columns(FieldNameSecurityLevelForm)
            Me.m_dcSecurityLevelFieldsEnabled = MyBase.Columns(FieldNameSecurityLevelFieldsEnabled)
        End Sub

        ''' <summary>
        ''' Defines the schema: three columns, all with AllowDBNull False, added in the order that
        ''' ItemArray positions in AddSecurityLevelDetailsRow depend on.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcSecurityLevelID = New DataColumn(FieldNameSecurityLevelID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcSecurityLevelID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSecurityLevelID)
            Me.m_dcSecurityLevelForm = New DataColumn(FieldNameSecurityLevelForm, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSecurityLevelForm.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSecurityLevelForm)
            Me.m_dcSecurityLevelFieldsEnabled = New DataColumn(FieldNameSecurityLevelFieldsEnabled, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSecurityLevelFieldsEnabled.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSecurityLevelFieldsEnabled)
        End Sub

        ''' <summary>
        ''' NewRow builds the row through NewRowFromBuilder, so the cast always succeeds. The row
        ''' stays detached until it is added to Rows.
        ''' </summary>
        Public Function NewSecurityLevelDetailsRow() As clsRalbetoDrSecurityLevelDetails
            Return CType(Me.NewRow, clsRalbetoDrSecurityLevelDetails)
        End Function

        ''' <summary>
        ''' DataTable calls this for every row it creates, which is why all rows of this table are
        ''' the typed row class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrSecurityLevelDetails(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which element type to use when it creates arrays of rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsRalbetoDrSecurityLevelDetails)
        End Function

        ''' <summary>
        ''' The base handlers run first, then the typed event. Checking the backing delegate skips
        ''' building event arguments when no typed listener is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SecurityLevelDetailsRowChangedEvent) Is Nothing) Then
                RaiseEvent SecurityLevelDetailsRowChanged(Me, New clsRalbetoDtSecurityLevelDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSecurityLevelDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern before a change, so a typed Changing handler sees the row before the change
        ''' takes effect.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SecurityLevelDetailsRowChangingEvent) Is Nothing) Then
                RaiseEvent SecurityLevelDetailsRowChanging(Me, New clsRalbetoDtSecurityLevelDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSecurityLevelDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Typed form of RowDeleted, raised after the base notification.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SecurityLevelDetailsRowDeletedEvent) Is Nothing) Then
                RaiseEvent SecurityLevelDetailsRowDeleted(Me, New clsRalbetoDtSecurityLevelDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSecurityLevelDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Typed form of RowDeleting, raised after the base notification and before the row is
        ''' marked deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SecurityLevelDetailsRowDeletingEvent) Is Nothing) Then
                RaiseEvent SecurityLevelDetailsRowDeleting(Me, New clsRalbetoDtSecurityLevelDetailsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSecurityLevelDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' DataRowCollection.Remove takes the row out of the collection completely, so no pending
        ''' delete is left for later change tracking. Use Delete on the row if that is needed.
        ''' </summary>
        Public Sub RemoveSecurityLevelDetailsRow(ByVal row As clsRalbetoDrSecurityLevelDetails)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by the four typed row events of this table.
        ''' </summary>
        Public Delegate Sub SecurityLevelDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtSecurityLevelDetailsRowChangeEventArgs)

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsRalbetoDrSecurityLevelDetails
        Inherits DataRow

        ''' <summary>
        ''' Set once when the row is constructed. Every property uses it to reach the column
        ''' objects.
        ''' </summary>
        Private m_dtSecurityLevelDetails As clsRalbetoDtSecurityLevelDetails

        ''' <summary>
        ''' Called only from NewRowFromBuilder. The base constructor has already tied the row to its
        ''' table, so the cast yields the typed owning table.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtSecurityLevelDetails = CType(Me.Table, clsRalbetoDtSecurityLevelDetails)
        End Sub

        Public Property SecurityLevelID() As Int32
            Get
                ' Unboxes the stored value. The column does not accept nulls, so a row that has
                ' been added always holds an Int32 here.
                Return CType(Me(Me.m_dtSecurityLevelDetails.SecurityLevelIDColumn), System.Int32)
            End Get
            Set(ByVal value As Int32)
                Me(Me.m_dtSecurityLevelDetails.SecurityLevelIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Both the getter and the setter go through the column object, so they depend on the
        ''' column fields being set by InitClass or InitVars.
        ''' </summary>
        Public Property SecurityLevelForm() As String
            Get
                Return CType(Me(Me.m_dtSecurityLevelDetails.SecurityLevelFormColumn), System.String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSecurityLevelDetails.SecurityLevelFormColumn) = value
            End Set
        End Property

        Public Property SecurityLevelFieldsEnabled() As String
            Get
                ' Returned as the stored string with no parsing, so any format inside it is left
                ' to callers.
                Return CType(Me(Me.m_dtSecurityLevelDetails.SecurityLevelFieldsEnabledColumn), System.String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSecurityLevelDetails.SecurityLevelFieldsEnabledColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Arguments for the typed row events: an unchangeable pair of the affected row and the
    ''' DataRowAction that caused the event.
    ''' </summary>
    Friend Class clsRalbetoDtSecurityLevelDetailsRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsRalbetoDrSecurityLevelDetails

        Private eventAction As DataRowAction

        ''' <summary>
        ''' Both values are fixed here, and the class exposes no setters.
        ''' </summary>
        Public Sub New(ByVal row As clsRalbetoDrSecurityLevelDetails, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrSecurityLevelDetails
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
''' Typed DataSet wrapper whose SecurityLevelDetails property must be bound again by InitVars
''' whenever the table collection is rebuilt.
''' </summary>
Friend Class clsRalbetoDsSecurityLevelDetails
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the table named "SecurityLevelDetails". It becomes Nothing if that table
    ''' is removed.
    ''' </summary>
    Private dtSecurityLevelDetails As clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails

    ''' <summary>
    ''' Defaults to including the schema, so serialized data carries its own table definition.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = _
        Global.System.Data.SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' When the data arrives in binary form, the dataset field is only bound again from the
        ' existing tables (InitVars with False), and the table's own column fields are not
        ' refreshed.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' In the XML form, the schema text is stored in the serialization entry "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With the schema included, it is loaded into a plain DataSet first. The typed table is
        ' built from that table, the dataset settings are copied, and a merge adds anything else
        ' the schema defines. Otherwise the schema is read straight into this dataset.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("SecurityLevelDetails")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails(ds.Tables("SecurityLevelDetails")))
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
        ' Row data is loaded only after the schema exists, because it needs the tables and columns
        ' to be in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the cached field and does no lookup, so it is only current after InitVars has run.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False)> _
    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property SecurityLevelDetails() As clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails
        Get
            Return Me.dtSecurityLevelDetails
        End Get
    End Property

    ''' <summary>
    ''' Kept in a field so that Clone can copy the setting to the new dataset.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(True)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed only to change the designer attribute. It returns the base collection unchanged.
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

    ''' <summary>
    ''' Runs the same schema setup as the default constructor, wrapped in BeginInit/EndInit.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' The base clone copies the tables, so InitVars binds the field to the clone's own table and
    ''' its columns, and the serialization mode is carried over.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As clsRalbetoDsSecurityLevelDetails = CType(MyBase.Clone(), clsRalbetoDsSecurityLevelDetails)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returns False so the designer does not write the tables out separately from the typed
    ''' definition.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' With the schema included, Reset clears the current tables, and the incoming schema and
        ' data are rebuilt as in the deserialization constructor. Otherwise the XML is read into
        ' the existing schema and the fields are bound again.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("SecurityLevelDetails")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails(ds.Tables("SecurityLevelDetails")))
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
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' Writes the schema into memory and parses it back. Position must return to 0, or the read
        ' would start at the end of the stream and find nothing.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Looks the table up by name. If the table is absent, the result is Nothing. If a table
        ' with that name exists but is not the typed class, CType throws InvalidCastException.
        Me.dtSecurityLevelDetails = CType(MyBase.Tables("SecurityLevelDetails"), clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails)
        If (initTable = True) Then
            If (Not (Me.dtSecurityLevelDetails) Is Nothing) Then
                Me.dtSecurityLevelDetails.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Private Sub InitClass()
        ' Fixes the dataset name, namespace and default serialization mode, and then adds the one
        ' typed table.
        Me.DataSetName = "SecurityLevelDetails"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SecurityLevelDetails.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtSecurityLevelDetails = New clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetails()
        MyBase.Tables.Add(Me.dtSecurityLevelDetails)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Private Function ShouldSerializeSecurityLevelDetails() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsSecurityLevelDetails = New clsRalbetoDsSecurityLevelDetails()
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
                ' Each existing schema with the same target namespace is serialized and compared
                ' byte for byte with the new schema.
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    ' Empties s2 before each candidate is written, so the length check compares
                    ' only the current schema.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first byte that differs. ReadByte advances even on a
                        ' mismatch: for two 100-byte schemas that differ at byte 40, the loop ends
                        ' at Position 40, which is not 100, so the search continues.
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
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' No identical schema was found, so the dataset schema is registered in the set.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler signature for typed row events, declared at the dataset level.
    ''' </summary>
    Public Delegate Sub SecurityLevelDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbSecurityLevelDetails.clsRalbetoDtSecurityLevelDetailsRowChangeEventArgs)

End Class
