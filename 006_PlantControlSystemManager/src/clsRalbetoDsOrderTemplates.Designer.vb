Partial Friend NotInheritable Class clsRalbetoDbOrderTemplates

    Partial Friend Class clsRalbetoDtOrderTemplates
        Inherits Global.System.Data.TypedTableBase(Of clsRalbetoDrOrderTemplates)

        Private m_dcOrderTemplateID As Global.System.Data.DataColumn

        Private m_dcOrderTemplateActive As Global.System.Data.DataColumn

        Private m_dcOrderTemplateDescription As Global.System.Data.DataColumn

        Private m_dcCompanyID As Global.System.Data.DataColumn

        Public Event OrderTemplatesRowChanged As OrderTemplatesRowChangeEventHandler

        Public Event OrderTemplatesRowDeleting As OrderTemplatesRowChangeEventHandler

        Public Event OrderTemplatesRowDeleted As OrderTemplatesRowChangeEventHandler

        Public Overloads Sub AddOrderTemplatesRow(ByVal row As clsRalbetoDrOrderTemplates)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddOrderTemplatesRow(ByVal OrderTemplateID As Integer, ByVal OrderTemplateActive As Boolean, ByVal OrderTemplateDescription As String, ByVal CompanyID As Integer) As clsRalbetoDrOrderTemplates
            Dim rowclsRalbetoDrOrderTemplates As clsRalbetoDrOrderTemplates = CType(Me.NewRow, clsRalbetoDrOrderTemplates)
            Dim columnValuesArray() As Object = New Object() {OrderTemplateID, OrderTemplateActive, OrderTemplateDescription, CompanyID}
            rowclsRalbetoDrOrderTemplates.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsRalbetoDrOrderTemplates)
            Return rowclsRalbetoDrOrderTemplates
        End Function

        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsRalbetoDtOrderTemplates = CType(MyBase.Clone, clsRalbetoDtOrderTemplates)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsRalbetoDtOrderTemplates
        End Function

        Friend Sub InitVars()
            Me.m_dcOrderTemplateID = MyBase.Columns(FieldNameOrderTemplateID)
            Me.m_dcOrderTemplateActive = MyBase.Columns(FieldNameOrderTemplateActive)
            Me.m_dcOrderTemplateDescription = MyBase.Columns(FieldNameOrderTemplateDescription)
            Me.m_dcCompanyID = MyBase.Columns(FieldNameCompanyID)
        End Sub

        Private Sub InitClass()
            Me.m_dcOrderTemplateID = New Global.System.Data.DataColumn(FieldNameOrderTemplateID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcOrderTemplateID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcOrderTemplateID)
            Me.m_dcOrderTemplateActive = New Global.System.Data.DataColumn(FieldNameOrderTemplateActive, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcOrderTemplateActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcOrderTemplateActive)
            Me.m_dcOrderTemplateDescription = New Global.System.Data.DataColumn(FieldNameOrderTemplateDescription, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcOrderTemplateDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcOrderTemplateDescription)
            Me.m_dcCompanyID = New Global.System.Data.DataColumn(FieldNameCompanyID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcCompanyID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyID)
        End Sub

        Public Function NewOrderTemplatesRow() As clsRalbetoDrOrderTemplates
            Return CType(Me.NewRow, clsRalbetoDrOrderTemplates)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsRalbetoDrOrderTemplates(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsRalbetoDrOrderTemplates)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.OrderTemplatesRowChangedEvent) Is Nothing) Then
                RaiseEvent OrderTemplatesRowChanged(Me, New clsRalbetoDtOrderTemplatesRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrderTemplates), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.OrderTemplatesRowChangingEvent) Is Nothing) Then
                RaiseEvent OrderTemplatesRowChanging(Me, New clsRalbetoDtOrderTemplatesRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrderTemplates), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.OrderTemplatesRowDeletedEvent) Is Nothing) Then
                RaiseEvent OrderTemplatesRowDeleted(Me, New clsRalbetoDtOrderTemplatesRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrderTemplates), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.OrderTemplatesRowDeletingEvent) Is Nothing) Then
                RaiseEvent OrderTemplatesRowDeleting(Me, New clsRalbetoDtOrderTemplatesRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrderTemplates), e.Action))
            End If
        End Sub

        Public Sub RemoveOrderTemplatesRow(ByVal row As clsRalbetoDrOrderTemplates)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub OrderTemplatesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtOrderTemplatesRowChangeEventArgs)
    End Class

    Friend Class clsRalbetoDrOrderTemplates
        Inherits Global.System.Data.DataRow

        Private m_dtOrderTemplates As clsRalbetoDtOrderTemplates

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtOrderTemplates = CType(Me.Table, clsRalbetoDtOrderTemplates)
        End Sub

        Public Property OrderTemplateID() As Integer
            Get
                Return CType(Me(Me.m_dtOrderTemplates.OrderTemplateIDColumn), Integer)
            End Get
            Set(value As Integer)
                Me(Me.m_dtOrderTemplates.OrderTemplateIDColumn) = value
            End Set
        End Property

        Public Property OrderTemplateActive() As Boolean
            Get
                Return CType(Me(Me.m_dtOrderTemplates.OrderTemplateActiveColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(Me.m_dtOrderTemplates.OrderTemplateActiveColumn) = value
            End Set
        End Property

        Public Property OrderTemplateDescription() As String
            Get
                Return CType(Me(Me.m_dtOrderTemplates.OrderTemplateDescriptionColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtOrderTemplates.OrderTemplateDescriptionColumn) = value
            End Set
        End Property

        Public Property CompanyID() As Integer
            Get
                Return CType(Me(Me.m_dtOrderTemplates.CompanyIDColumn), Integer)
            End Get
            Set(value As Integer)
                Me(Me.m_dtOrderTemplates.CompanyIDColumn) = value
            End Set
        End Property
    End Class

    Friend Class clsRalbetoDtOrderTemplatesRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsRalbetoDrOrderTemplates

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrOrderTemplates, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrOrderTemplates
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

Friend Class clsRalbetoDsOrderTemplates
    Inherits Global.System.Data.DataSet

    Private dtOrderTemplates As clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates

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
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("OrderTemplates")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates(ds.Tables("OrderTemplates")))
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
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.ComponentModel.Browsable(False), Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrderTemplates() As clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates
        Get
            Return Me.dtOrderTemplates
        End Get
    End Property

    <Global.System.ComponentModel.BrowsableAttribute(True), Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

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
        Dim cln As clsRalbetoDsOrderTemplates = CType(MyBase.Clone(), clsRalbetoDsOrderTemplates)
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
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("OrderTemplates")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates(ds.Tables("OrderTemplates")))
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

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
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
        Me.dtOrderTemplates = CType(MyBase.Tables("OrderTemplates"), clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates)
        If (initTable = True) Then
            If (Not (Me.dtOrderTemplates) Is Nothing) Then
                Me.dtOrderTemplates.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "OrderTemplates"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/OrderTemplates.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtOrderTemplates = New clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates()
        MyBase.Tables.Add(Me.dtOrderTemplates)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeOrderTemplates() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsOrderTemplates = New clsRalbetoDsOrderTemplates()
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
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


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
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub OrderTemplatesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplatesRowChangeEventArgs)
End Class
