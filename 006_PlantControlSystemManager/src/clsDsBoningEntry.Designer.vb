Partial Friend NotInheritable Class clsDbBoningEntry
    Inherits Global.System.Object

    Partial Friend Class clsDtBoningEntry
        Inherits Global.System.Data.TypedTableBase(Of clsDrBoningEntry)

        Private m_dcfldBoningEntryID As Global.System.Data.DataColumn

        Private m_dcfldBoningEntryDate As Global.System.Data.DataColumn

        Private m_dcfldOperatorCode As Global.System.Data.DataColumn

        Private m_dcfldBoningEntryWeight As Global.System.Data.DataColumn

        Private m_dcfldBoningEntryBodyNumber As Global.System.Data.DataColumn

        Private m_dcfldBoningEntryStatusID As Global.System.Data.DataColumn

        Private m_dcfldBoningEntrySize As Global.System.Data.DataColumn

        Public Event BoningEntryRowChanged As BoningEntryRowChangeEventHandler

        Public Event BoningEntryRowDeleting As BoningEntryRowChangeEventHandler

        Public Event BoningEntryRowDeleted As BoningEntryRowChangeEventHandler

        Public Overloads Sub AddBoningEntryRow(ByVal row As clsDrBoningEntry)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddBoningEntryRow(ByVal fldBoningEntryID As Long, ByVal fldBoningEntryDate As Date, ByVal fldOperatorCode As Short, ByVal fldBoningEntryWeight As Decimal, ByVal fldBoningEntryBodyNumber As String, ByVal fldBoningEntryStatusID As Long, ByVal fldBoningEntrySize As Decimal) As clsDrBoningEntry
            Dim rowclsDrBoningEntry As clsDrBoningEntry = CType(Me.NewRow, clsDrBoningEntry)
            Dim columnValuesArray() As Object = New Object() {fldBoningEntryID, fldBoningEntryDate, fldOperatorCode, fldBoningEntryWeight, fldBoningEntryBodyNumber, fldBoningEntryStatusID, fldBoningEntrySize}
            rowclsDrBoningEntry.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrBoningEntry)
            Return rowclsDrBoningEntry
        End Function

        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsDtBoningEntry = CType(MyBase.Clone, clsDtBoningEntry)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDtBoningEntry()
        End Function

        Friend Sub InitVars()
            Me.m_dcfldBoningEntryID = MyBase.Columns(clsDbBoningEntry.FieldNamefldBoningEntryID)
            Me.m_dcfldBoningEntryDate = MyBase.Columns(clsDbBoningEntry.FieldNamefldBoningEntryDate)
            Me.m_dcfldOperatorCode = MyBase.Columns(clsDbBoningEntry.FieldNamefldOperatorCode)
            Me.m_dcfldBoningEntryWeight = MyBase.Columns(clsDbBoningEntry.FieldNamefldBoningEntryWeight)
            Me.m_dcfldBoningEntryBodyNumber = MyBase.Columns(clsDbBoningEntry.FieldNamefldBoningEntryBodyNumber)
            Me.m_dcfldBoningEntryStatusID = MyBase.Columns(clsDbBoningEntry.FieldNamefldBoningEntryStatusID)
            Me.m_dcfldBoningEntrySize = MyBase.Columns(clsDbBoningEntry.FieldNamefldBoningEntrySize)
        End Sub

        Private Sub InitClass()
            Me.m_dcfldBoningEntryID = New Global.System.Data.DataColumn(clsDbBoningEntry.FieldNamefldBoningEntryID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldBoningEntryID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBoningEntryID)
            Me.m_dcfldBoningEntryDate = New Global.System.Data.DataColumn(clsDbBoningEntry.FieldNamefldBoningEntryDate, GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldBoningEntryDate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBoningEntryDate)
            Me.m_dcfldOperatorCode = New Global.System.Data.DataColumn(clsDbBoningEntry.FieldNamefldOperatorCode, GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldOperatorCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldOperatorCode)
            Me.m_dcfldBoningEntryWeight = New Global.System.Data.DataColumn(clsDbBoningEntry.FieldNamefldBoningEntryWeight, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldBoningEntryWeight.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBoningEntryWeight)
            Me.m_dcfldBoningEntryBodyNumber = New Global.System.Data.DataColumn(clsDbBoningEntry.FieldNamefldBoningEntryBodyNumber, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldBoningEntryBodyNumber.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldBoningEntryBodyNumber)
            Me.m_dcfldBoningEntryStatusID = New Global.System.Data.DataColumn(clsDbBoningEntry.FieldNamefldBoningEntryStatusID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldBoningEntryStatusID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldBoningEntryStatusID)
            Me.m_dcfldBoningEntrySize = New Global.System.Data.DataColumn(clsDbBoningEntry.FieldNamefldBoningEntrySize, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldBoningEntrySize.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldBoningEntrySize)
        End Sub

        Public Function NewBoningEntryRow() As clsDrBoningEntry
            Return CType(Me.NewRow, clsDrBoningEntry)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrBoningEntry(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrBoningEntry)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.BoningEntryRowChangedEvent) Is Nothing) Then
                RaiseEvent BoningEntryRowChanged(Me, New clsDtBoningEntryRowChangeEventArgs(CType(e.Row, clsDrBoningEntry), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.BoningEntryRowChangingEvent) Is Nothing) Then
                RaiseEvent BoningEntryRowChanging(Me, New clsDtBoningEntryRowChangeEventArgs(CType(e.Row, clsDrBoningEntry), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.BoningEntryRowDeletedEvent) Is Nothing) Then
                RaiseEvent BoningEntryRowDeleted(Me, New clsDtBoningEntryRowChangeEventArgs(CType(e.Row, clsDrBoningEntry), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.BoningEntryRowDeletingEvent) Is Nothing) Then
                RaiseEvent BoningEntryRowDeleting(Me, New clsDtBoningEntryRowChangeEventArgs(CType(e.Row, clsDrBoningEntry), e.Action))
            End If
        End Sub

        Public Sub RemoveBoningEntryRow(ByVal row As clsDrBoningEntry)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub BoningEntryRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtBoningEntryRowChangeEventArgs)

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrBoningEntry
        Inherits Global.System.Data.DataRow

        Private m_dtBoningEntry As clsDtBoningEntry

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtBoningEntry = CType(Me.Table, clsDtBoningEntry)
        End Sub

        Public Property fldBoningEntryID() As Long
            Get
                Return CType(Me(Me.m_dtBoningEntry.fldBoningEntryIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtBoningEntry.fldBoningEntryIDColumn) = value
            End Set
        End Property

        Public Property fldBoningEntryDate() As Date
            Get
                Return CType(Me(Me.m_dtBoningEntry.fldBoningEntryDateColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtBoningEntry.fldBoningEntryDateColumn) = value
            End Set
        End Property

        Public Property fldOperatorCode() As Short
            Get
                Return CType(Me(Me.m_dtBoningEntry.fldOperatorCodeColumn), Short)
            End Get
            Set(ByVal value As Short)
                Me(Me.m_dtBoningEntry.fldOperatorCodeColumn) = value
            End Set
        End Property

        Public Property fldBoningEntryWeight() As Decimal
            Get
                Return CType(Me(Me.m_dtBoningEntry.fldBoningEntryWeightColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtBoningEntry.fldBoningEntryWeightColumn) = value
            End Set
        End Property

        Public Property fldBoningEntryBodyNumber() As String
            Get
                Try
                    Return CType(Me(Me.m_dtBoningEntry.fldBoningEntryBodyNumberColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldBoningEntryBodyNumber' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtBoningEntry.fldBoningEntryBodyNumberColumn) = value
            End Set
        End Property

        Public Function IsfldBoningEntryBodyNumberNull() As Boolean
            Return Me.IsNull(Me.m_dtBoningEntry.fldBoningEntryBodyNumberColumn)
        End Function

        Public Sub SetfldBoningEntryBodyNumberNull()
            Me(Me.m_dtBoningEntry.fldBoningEntryBodyNumberColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property fldBoningEntryStatusID() As Long
            Get
                Try
                    Return CType(Me(Me.m_dtBoningEntry.fldBoningEntryStatusIDColumn), Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldBoningEntryStatusID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtBoningEntry.fldBoningEntryStatusIDColumn) = value
            End Set
        End Property

        Public Function IsfldBoningEntryStatusIDNull() As Boolean
            Return Me.IsNull(Me.m_dtBoningEntry.fldBoningEntryStatusIDColumn)
        End Function

        Public Sub SetfldBoningEntryStatusIDNull()
            Me(Me.m_dtBoningEntry.fldBoningEntryStatusIDColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property fldBoningEntrySize() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtBoningEntry.fldBoningEntrySizeColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldBoningEntrySize' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtBoningEntry.fldBoningEntrySizeColumn) = value
            End Set
        End Property

        Public Function IsfldBoningEntrySizeNull() As Boolean
            Return Me.IsNull(Me.m_dtBoningEntry.fldBoningEntrySizeColumn)
        End Function

        Public Sub SetfldBoningEntrySizeNull()
            Me(Me.m_dtBoningEntry.fldBoningEntrySizeColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtBoningEntryRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrBoningEntry

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrBoningEntry, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrBoningEntry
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

Friend Class clsDsBoningEntry
    Inherits Global.System.Data.DataSet

    Private dtBoningEntry As clsDbBoningEntry.clsDtBoningEntry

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
            If (Not (ds.Tables("BoningEntry")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBoningEntry.clsDtBoningEntry(ds.Tables("BoningEntry")))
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

    <Global.System.ComponentModel.Browsable(False)> _
    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property BoningEntry() As clsDbBoningEntry.clsDtBoningEntry
        Get
            Return Me.dtBoningEntry
        End Get
    End Property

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
        Dim cln As clsDsBoningEntry = CType(MyBase.Clone, clsDsBoningEntry)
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
            If (Not (ds.Tables("BoningEntry")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBoningEntry.clsDtBoningEntry(ds.Tables("BoningEntry")))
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
        Me.dtBoningEntry = CType(MyBase.Tables("BoningEntry"), clsDbBoningEntry.clsDtBoningEntry)
        If (initTable = True) Then
            If (Not (Me.dtBoningEntry) Is Nothing) Then
                Me.dtBoningEntry.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "BoningEntry"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/BoningEntry.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtBoningEntry = New clsDbBoningEntry.clsDtBoningEntry()
        MyBase.Tables.Add(Me.dtBoningEntry)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeBoningEntry() As Boolean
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
        Dim ds As clsDsBoningEntry = New clsDsBoningEntry()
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

    Public Delegate Sub BoningEntryRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbBoningEntry.clsDtBoningEntryRowChangeEventArgs)

End Class
