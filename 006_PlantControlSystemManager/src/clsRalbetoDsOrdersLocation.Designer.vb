Partial Friend NotInheritable Class clsRalbetoDbOrdersLocation
    Partial Friend Class clsRalbetoDtOrdersLocation
        Inherits TypedTableBase(Of clsRalbetoDrOrdersLocation)

        Private m_dcOrdersLocationID As DataColumn
        Private m_dcOrdersLocationDescription As DataColumn
        Private m_dcOrdersLocationActive As DataColumn

        Public Event OrdersLocationRowChanging As OrdersLocationRowChangeEventHandler
        Public Event OrdersLocationRowChanged As OrdersLocationRowChangeEventHandler
        Public Event OrdersLocationRowDeleting As OrdersLocationRowChangeEventHandler
        Public Event OrdersLocationRowDeleted As OrdersLocationRowChangeEventHandler

        Private Sub InitClass()

            m_dcOrdersLocationID = New DataColumn(FieldNameOrdersLocationID, GetType(Int32), Nothing, MappingType.Element)
            m_dcOrdersLocationID.AllowDBNull = False
            Columns.Add(m_dcOrdersLocationID)

            m_dcOrdersLocationDescription = New DataColumn(FieldNameOrdersLocationDescription, GetType(String), Nothing, MappingType.Element)
            m_dcOrdersLocationDescription.AllowDBNull = False
            Columns.Add(m_dcOrdersLocationDescription)

            m_dcOrdersLocationActive = New DataColumn(FieldNameOrdersLocationActive, GetType(Boolean), Nothing, MappingType.Element)
            m_dcOrdersLocationActive.AllowDBNull = False
            Columns.Add(m_dcOrdersLocationActive)

        End Sub
        Public Function NewOrdersLocationRow() As clsRalbetoDrOrdersLocation
            Return DirectCast(NewRow, clsRalbetoDrOrdersLocation)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrOrdersLocation(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrOrdersLocation)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (OrdersLocationRowChangedEvent) Is Nothing) Then
                RaiseEvent OrdersLocationRowChanged(Me, New clsRalbetoDtOrdersLocationRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersLocation), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (OrdersLocationRowChangingEvent) Is Nothing) Then
                RaiseEvent OrdersLocationRowChanging(Me, New clsRalbetoDtOrdersLocationRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersLocation), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (OrdersLocationRowDeletedEvent) Is Nothing) Then
                RaiseEvent OrdersLocationRowDeleted(Me, New clsRalbetoDtOrdersLocationRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersLocation), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (OrdersLocationRowDeletingEvent) Is Nothing) Then
                RaiseEvent OrdersLocationRowDeleting(Me, New clsRalbetoDtOrdersLocationRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersLocation), e.Action))
            End If
        End Sub

        Public Sub RemoveOrdersLocationRow(ByVal row As clsRalbetoDrOrdersLocation)
            Rows.Remove(row)
        End Sub

        Public Delegate Sub OrdersLocationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbOrdersLocation.clsRalbetoDtOrdersLocationRowChangeEventArgs)

    End Class

    Friend Class clsRalbetoDrOrdersLocation
        Inherits DataRow

        Private m_dtOrdersLocation As clsRalbetoDtOrdersLocation

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtOrdersLocation = CType(Me.Table, clsRalbetoDtOrdersLocation)

        End Sub

        Public Property OrdersLocationID() As Integer
            Get
                Return CType(Me(Me.m_dtOrdersLocation.OrdersLocationIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtOrdersLocation.OrdersLocationIDColumn) = value
            End Set
        End Property

        Public Property OrdersLocationDescription() As String
            Get
                Return CType(Me(Me.m_dtOrdersLocation.OrdersLocationDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtOrdersLocation.OrdersLocationDescriptionColumn) = value
            End Set
        End Property

        Public Property OrdersLocationActive() As Boolean
            Get
                Return CType(Me(Me.m_dtOrdersLocation.OrdersLocationActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtOrdersLocation.OrdersLocationActiveColumn) = value
            End Set
        End Property

    End Class

    Friend Class clsRalbetoDtOrdersLocationRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrOrdersLocation
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrOrdersLocation, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrOrdersLocation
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

Friend Class clsRalbetoDsOrdersLocation
    Inherits DataSet

    Private dtOrdersLocation As clsRalbetoDbOrdersLocation.clsRalbetoDtOrdersLocation
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        If Me.IsBinarySerialized(info, context) = True Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("OrdersLocation")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbOrdersLocation.clsRalbetoDtOrdersLocation(ds.Tables("OrdersLocation")))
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
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersLocation() As clsRalbetoDbOrdersLocation.clsRalbetoDtOrdersLocation
        Get
            Return Me.dtOrdersLocation
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As System.Data.SchemaSerializationMode)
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As clsRalbetoDsOrdersLocation = CType(MyBase.Clone(), clsRalbetoDsOrdersLocation)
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
        If Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema Then
            Me.Reset()
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("OrdersLocation")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbOrdersLocation.clsRalbetoDtOrdersLocation(ds.Tables("OrdersLocation")))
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
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        Me.dtOrdersLocation = CType(MyBase.Tables("OrdersLocation"), clsRalbetoDbOrdersLocation.clsRalbetoDtOrdersLocation)
        If initTable = True Then
            If (Not (Me.dtOrdersLocation) Is Nothing) Then
                Me.dtOrdersLocation.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "OrdersLocation"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/OrdersLocation.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtOrdersLocation = New clsRalbetoDbOrdersLocation.clsRalbetoDtOrdersLocation()
        MyBase.Tables.Add(Me.dtOrdersLocation)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeOrdersLocation() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsOrdersLocation = New clsRalbetoDsOrdersLocation()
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

    Public Delegate Sub OrdersLocationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbOrdersLocation.clsRalbetoDtOrdersLocationRowChangeEventArgs)
End Class
