' Defines a typed ADO.NET table, row type and row-event arguments for site records, plus a DataSet
' that holds one such table under the name "Site". The table builds its seven columns in InitClass
' and caches them in fields. InitVars rebinds those fields by column name whenever the table's
' column objects change, as they do after cloning. Each row captures its owning table once, when
' the row builder creates it, and reads and writes columns through that table. The DataSet keeps a
' cached reference to the table and refreshes it when tables are removed. When it is deserialized
' from XML or binary data, it rebuilds the typed table from a plain DataSet and then merges the
' data in.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbSite
    Partial Friend Class clsRalbetoDtSite
        Inherits TypedTableBase(Of clsRalbetoDrSite)

        ''' <summary>
        ''' InitClass assigns these fields when it first builds the schema. InitVars reassigns them
        ''' by name, which Clone needs because the copied table owns different DataColumn objects.
        ''' </summary>
        Private m_dcSiteID As DataColumn
        Private m_dcName As DataColumn
        Private m_dcSpotlessOrderUploadEndpoint As DataColumn
        Private m_dcSpotlessOrderUploadPassword As DataColumn
        Private m_dcWebOrderUploadEndpoint As DataColumn
        Private m_dcWebOrderUploadPassword As DataColumn
        Private m_dcEnabled As DataColumn

        ''' <summary>
        ''' Raised from OnRowDeleted, and only when at least one handler is attached.
        ''' </summary>
        Public Event SiteRowDeleted As SiteRowChangeEventHandler

        ''' <summary>
        ''' Handlers receive the row already cast to clsRalbetoDrSite, so they need no DirectCast of
        ''' their own.
        ''' </summary>
        Public Delegate Sub SiteRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtSiteRowChangeEventArgs)

        ''' <summary>
        ''' Meant for rows from NewSiteRow. Rows.Add throws if the row already belongs to this or
        ''' another table.
        ''' </summary>
        Public Overloads Sub AddSiteRow(ByVal row As clsRalbetoDrSite)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates a row and fills every column in one step. It raises the same changing and
        ''' changed events as adding the row by hand.
        ''' </summary>
        Public Overloads Function AddSiteRow(ByVal SiteID As Integer, ByVal Name As String, ByVal SpotlessOrderUploadEndpoint As String, ByVal SpotlessOrderUploadPassword As String, ByVal WebOrderUploadEndpoint As String, ByVal WebOrderUploadPassword As String, ByVal Enabled As Boolean) As clsRalbetoDrSite
            Dim rowSiteRow As clsRalbetoDrSite = DirectCast(NewRow, clsRalbetoDrSite)
            ' The array order must match the order in which InitClass adds columns. For example,
            ' AddSiteRow(3, "North", ...) puts 3 in SiteID only because SiteID is added first and
            ' Enabled last.
            Dim columnValuesArray() As Object = New Object() {SiteID, Name, SpotlessOrderUploadEndpoint, SpotlessOrderUploadPassword, WebOrderUploadEndpoint, WebOrderUploadPassword, Enabled}
            rowSiteRow.ItemArray = columnValuesArray
            Rows.Add(rowSiteRow)
            Return rowSiteRow
        End Function

        ''' <summary>
        ''' MyBase.Clone copies the schema into a new instance from CreateInstance. InitVars then
        ''' points the cached fields at the clone's own columns instead of this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtSite = CType(MyBase.Clone, clsRalbetoDtSite)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' DataTable's Clone and Copy call this to create the derived type, so the CType in Clone
        ''' succeeds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtSite
        End Function

        ''' <summary>
        ''' Looks columns up by name in the current Columns collection. If a name is absent, the
        ''' DataColumnCollection string indexer returns Nothing, and the field stays Nothing until a
        ''' row accessor fails on it.
        ''' </summary>
        Friend Sub InitVars()

            m_dcSiteID = Columns(FieldNameSiteID)
            m_dcName = Columns(FieldNameName)
            m_dcSpotlessOrderUploadEndpoint = Columns(FieldNameSpotlessOrderUploadEndpoint)
            m_dcSpotlessOrderUploadPassword = Columns(FieldNameSpotlessOrderUploadPassword)
            m_dcWebOrderUploadEndpoint = Columns(FieldNameWebOrderUploadEndpoint)
            m_dcWebOrderUploadPassword = Columns(FieldNameWebOrderUploadPassword)
            m_dcEnabled = Columns(FieldNameEnabled)

        End Sub

        ''' <summary>
        ''' Column order here sets ItemArray order. SiteID, Name and Enabled reject DBNull, while
        ''' the four upload endpoint and password columns accept it.
        ''' </summary>
        Private Sub InitClass()

            m_dcSiteID = New DataColumn(FieldNameSiteID, GetType(Integer), Nothing, MappingType.Element)
            m_dcSiteID.AllowDBNull = False
            Columns.Add(m_dcSiteID)

            m_dcName = New DataColumn(FieldNameName, GetType(String), Nothing, MappingType.Element)
            m_dcName.AllowDBNull = False
            Columns.Add(m_dcName)

            m_dcSpotlessOrderUploadEndpoint = New DataColumn(FieldNameSpotlessOrderUploadEndpoint, GetType(String), Nothing, MappingType.Element)
            m_dcSpotlessOrderUploadEndpoint.AllowDBNull = True
            Columns.Add(m_dcSpotlessOrderUploadEndpoint)

            m_dcSpotlessOrderUploadPassword = New DataColumn(FieldNameSpotlessOrderUploadPassword, GetType(String), Nothing, MappingType.Element)
            m_dcSpotlessOrderUploadPassword.AllowDBNull = True
            Columns.Add(m_dcSpotlessOrderUploadPassword)

            m_dcWebOrderUploadEndpoint = New DataColumn(FieldNameWebOrderUploadEndpoint, GetType(String), Nothing, MappingType.Element)
            m_dcWebOrderUploadEndpoint.AllowDBNull = True
            Columns.Add(m_dcWebOrderUploadEndpoint)

            m_dcWebOrderUploadPassword = New DataColumn(FieldNameWebOrderUploadPassword, GetType(String), Nothing, MappingType.Element)
            m_dcWebOrderUploadPassword.AllowDBNull = True
            Columns.Add(m_dcWebOrderUploadPassword)


            m_dcEnabled = New DataColumn(FieldNameEnabled, GetType(Boolean), Nothing, MappingType.Element)
            m_dcEnabled.AllowDBNull = False
            Columns.Add(m_dcEnabled)

        End Sub

        ''' <summary>
        ''' Returns a detached row. It only joins Rows, and only raises the Add events, once it is
        ''' passed to AddSiteRow.
        ''' </summary>
        Public Function NewSiteRow() As clsRalbetoDrSite

            Return DirectCast(NewRow, clsRalbetoDrSite)

        End Function

        ''' <summary>
        ''' This override makes NewRow produce clsRalbetoDrSite, which the DirectCast in NewSiteRow and
        ''' AddSiteRow depends on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrSite(builder)

        End Function

        ''' <summary>
        ''' Reports clsRalbetoDrSite as the row type to the DataTable base class, matching what
        ''' NewRowFromBuilder creates.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrSite)

        End Function

        ''' <summary>
        ''' The base handling runs first. The DirectCast then succeeds because every row in this
        ''' table comes from NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' Skips building event arguments when no handler is attached.
            If (Not SiteRowChangedEvent Is Nothing) Then
                RaiseEvent SiteRowChanged(Me, New clsRalbetoDtSiteRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrSite), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Raised before a change is applied to the row, whereas OnRowChanged runs after it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not SiteRowChangingEvent Is Nothing) Then
                RaiseEvent SiteRowChanging(Me, New clsRalbetoDtSiteRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrSite), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' By now e.Row is in the Deleted state, so a handler that reads its typed properties gets
        ''' a DeletedRowInaccessibleException.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not SiteRowDeletedEvent Is Nothing) Then
                RaiseEvent SiteRowDeleted(Me, New clsRalbetoDtSiteRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrSite), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not SiteRowDeletingEvent Is Nothing) Then
                RaiseEvent SiteRowDeleting(Me, New clsRalbetoDtSiteRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrSite), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Rows.Remove drops the row outright rather than marking it Deleted. A later DataAdapter
        ''' update therefore sends no DELETE for it.
        ''' </summary>
        Public Sub RemoveSiteRow(ByVal row As clsRalbetoDrSite)
            Rows.Remove(row)

        End Sub

    End Class

    ''' <summary>
    ''' A typed row whose properties convert column values to and from their declared types through
    ''' the owning table's columns.
    ''' </summary>
    Friend Class clsRalbetoDrSite
        Inherits DataRow
        ''' <summary>
        ''' Set once in the constructor. The property accessors below rely on it and never look the
        ''' table up again.
        ''' </summary>
        Private m_dtSite As clsRalbetoDtSite

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Me.Table is the clsRalbetoDtSite whose NewRowFromBuilder created this row, so the
            ' CType succeeds for rows built there.
            m_dtSite = CType(Me.Table, clsRalbetoDtSite)

        End Sub

        Public Property SiteID() As Integer
            Get
                ' SiteID disallows DBNull, so after a row is stored this cast sees an Integer
                ' rather than DBNull.
                Return CType(Me(m_dtSite.SiteIDColumn), Integer)

            End Get
            Set(ByVal Value As Integer)
                Me(m_dtSite.SiteIDColumn) = Value

            End Set
        End Property

        Public Property Name() As String
            Get
                Return CType(Me(m_dtSite.NameColumn), String)

            End Get
            Set(ByVal Value As String)
                Me(m_dtSite.NameColumn) = Value

            End Set
        End Property

        Public Property SpotlessOrderUploadEndpoint() As String
            Get
                Try
                    ' If the column holds DBNull, casting it to String throws
                    ' InvalidCastException, which is rethrown as StrongTypingException. Callers
                    ' should check IsSpotlessOrderUploadEndpointNull first.
                    Return CType(Me(m_dtSite.SpotlessOrderUploadEndpointColumn), String)

                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SpotlessOrderUploadEndpoint' in table 'dtDataTable' is DBNull.", e)

                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtSite.SpotlessOrderUploadEndpointColumn) = value

            End Set
        End Property

        Public Function IsSpotlessOrderUploadEndpointNull() As Boolean
            ' Returns True when the column holds DBNull, which is the one case where the getter
            ' above throws.
            Return Me.IsNull(m_dtSite.SpotlessOrderUploadEndpointColumn)

        End Function

        Public Sub SetSpotlessOrderUploadEndpointNull()
            ' Stores DBNull, so IsSpotlessOrderUploadEndpointNull returns True afterwards and the
            ' getter throws until a string is set.
            Me(m_dtSite.SpotlessOrderUploadEndpointColumn) = System.Convert.DBNull

        End Sub

        Public Property SpotlessOrderUploadPassword() As String
            Get
                Try
                    ' Follows the same DBNull rule as the endpoint getter. Test
                    ' IsSpotlessOrderUploadPasswordNull before reading.
                    Return CType(Me(m_dtSite.SpotlessOrderUploadPasswordColumn), String)

                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SpotlessOrderUploadPassword' in table 'dtDataTable' is DBNull.", e)

                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtSite.SpotlessOrderUploadPasswordColumn) = value

            End Set
        End Property

        Public Function IsSpotlessOrderUploadPasswordNull() As Boolean
            Return Me.IsNull(m_dtSite.SpotlessOrderUploadPasswordColumn)

        End Function

        Public Sub SetSpotlessOrderUploadPasswordNull()
            Me(m_dtSite.SpotlessOrderUploadPasswordColumn) = System.Convert.DBNull

        End Sub


        Public Property WebOrderUploadEndpoint() As String
            Get
                Try
                    ' A DBNull value surfaces here as StrongTypingException, not as Nothing.
                    Return CType(Me(m_dtSite.WebOrderUploadEndpointColumn), String)

                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'WebOrderUploadEndpoint' in table 'dtDataTable' is DBNull.", e)

                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtSite.WebOrderUploadEndpointColumn) = value

            End Set
        End Property

        Public Function IsWebOrderUploadEndpointNull() As Boolean
            Return Me.IsNull(m_dtSite.WebOrderUploadEndpointColumn)

        End Function

        Public Sub SetWebOrderUploadEndpointNull()
            Me(m_dtSite.WebOrderUploadEndpointColumn) = System.Convert.DBNull

        End Sub

        Public Property WebOrderUploadPassword() As String
            Get
                Try
                    ' Same DBNull handling as the other nullable string columns. Check
                    ' IsWebOrderUploadPasswordNull before reading.
                    Return CType(Me(m_dtSite.WebOrderUploadPasswordColumn), String)

                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'WebOrderUploadPassword' in table 'dtDataTable' is DBNull.", e)

                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtSite.WebOrderUploadPasswordColumn) = value

            End Set
        End Property

        Public Function IsWebOrderUploadPasswordNull() As Boolean
            Return Me.IsNull(m_dtSite.WebOrderUploadPasswordColumn)

        End Function

        Public Sub SetWebOrderUploadPasswordNull()
            Me(m_dtSite.WebOrderUploadPasswordColumn) = System.Convert.DBNull

        End Sub

        Public Property Enabled() As Boolean
            Get
                ' Enabled disallows DBNull, so it has no Is/Set Null pair, unlike the four upload
                ' columns.
                Return CType(Me(m_dtSite.EnabledColumn), Boolean)

            End Get
            Set(ByVal Value As Boolean)
                Me(m_dtSite.EnabledColumn) = Value

            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction passed to the table's row events. It is
    ''' immutable after construction.
    ''' </summary>
    Friend Class clsRalbetoDtSiteRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrSite
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrSite, ByVal action As DataRowAction)
            eventRow = row
            eventAction = action

        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrSite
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

''' <summary>
''' A DataSet whose schema holds one typed site table, kept in dtSite and exposed through the Site
''' property.
''' </summary>
Friend Class clsRalbetoDsSite
    Inherits DataSet

    Private dtSite As clsRalbetoDbSite.clsRalbetoDtSite
    ''' <summary>
    ''' Starts as IncludeSchema. Clone copies the current value into the new instance.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' InitClass runs inside BeginInit/EndInit. The handlers are attached afterwards, so adding
        ' the Site table does not reach SchemaChanged.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        ' Changes to both Tables and Relations go to SchemaChanged, which only reacts to removals.
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False stops the base from building the schema, leaving that to the branches
        ' below.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            ' In the binary case the tables are already restored, so InitVars(False) only
            ' refreshes dtSite and skips the table's column rebinding.
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema arrives as an XML string under the "XmlSchema" entry.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            ' The schema is loaded into a plain DataSet first. Its "Site" table is then wrapped in
            ' the typed table, so rows come back as clsRalbetoDrSite.
            Dim ds As New DataSet()
            ds.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
            ' If the schema has no "Site" table, no typed table is added. Merge then adds whatever
            ' tables exist as plain DataTables.
            If (Not (ds.Tables("Site")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbSite.clsRalbetoDtSite(ds.Tables("Site")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add copies any remaining schema from ds. InitVars
            ' then picks up the typed table that was added above.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New Xml.XmlTextReader(New IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, so values land in the typed
        ' columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler

    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Site() As clsRalbetoDbSite.clsRalbetoDtSite
        Get
            ' Returns Nothing after the Site table has been removed, or if deserialization found
            ' no such table.
            Return dtSite

        End Get
    End Property
    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal Value As SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property
    ''' <summary>
    ''' Shadows only change the designer serialization attributes and return the base collections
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsRalbetoDsSite = CType(MyBase.Clone(), clsRalbetoDsSite)
        ' InitVars points the clone's dtSite and its column fields at the clone's own objects.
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
            ' Reset clears the existing tables first. This fires SchemaChanged with Remove, which
            ' sets dtSite to Nothing until InitVars runs below.
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            ' A "Site" table read from XML is wrapped in the typed table so its rows come back as
            ' clsRalbetoDrSite.
            If (Not (ds.Tables("Site")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbSite.clsRalbetoDtSite(ds.Tables("Site")))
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
            ' Without an embedded schema, the XML is read into the existing typed table and
            ' InitVars rebinds its columns.
            Me.ReadXml(reader)
            Me.InitVars()
        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New IO.MemoryStream()
        Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        ' The stream must be rewound after writing, or XmlSchema.Read would start at the end and
        ' find nothing.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)

    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        ' The default form also rebinds the table's column fields.
        Me.InitVars(True)

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' If "Site" is missing, dtSite becomes Nothing. If it is a plain DataTable, the CType
        ' throws InvalidCastException.
        dtSite = CType(MyBase.Tables("Site"), clsRalbetoDbSite.clsRalbetoDtSite)
        If (initTable = True) Then
            If (Not dtSite Is Nothing) Then
                dtSite.InitVars()
            End If
        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' GetTypedDataSetSchema later uses the Namespace set here as the target of its xs:any
        ' element.
        Me.DataSetName = "Site"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Site.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        dtSite = New clsRalbetoDbSite.clsRalbetoDtSite
        MyBase.Tables.Add(dtSite)

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeSite() As Boolean
        Return False

    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a refresh. The paths that add tables call InitVars themselves.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As New clsRalbetoDsSite()
        Dim type As New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As New System.Xml.Schema.XmlSchemaSequence()
        Dim any As New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Comparison is needed only when the set already has schemas for this namespace. Otherwise
        ' the schema is added directly.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New IO.MemoryStream()
            Dim s2 As New IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' s2 is truncated and reused for each candidate schema, while s1 keeps the
                    ' serialized schema of this DataSet.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different lengths cannot match, so bytes are compared only when
                    ' the lengths are equal.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte. Reaching the end of s1 means every
                        ' byte matched.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            ' An identical schema is already present, so the type is returned
                            ' without adding a duplicate.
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
        ' Reached when the namespace is new or no registered schema matched byte for byte.
        xs.Add(dsSchema)
        Return type

    End Function

    Public Delegate Sub SiteRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbSite.clsRalbetoDtSiteRowChangeEventArgs)
End Class
