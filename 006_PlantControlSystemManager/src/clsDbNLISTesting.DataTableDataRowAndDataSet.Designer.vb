Partial Friend NotInheritable Class clsDbNLISTesting


    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Friend Class clsDtNLISTesting
        Inherits Global.System.Data.TypedTableBase(Of clsDrNLISTesting)

        Private m_dcfldNLISTestingID As Global.System.Data.DataColumn

        Private m_dcfldNLISTestingType As Global.System.Data.DataColumn

        Private m_dcfldNLISTestingProgram As Global.System.Data.DataColumn

        Private m_dcfldNLISTestingstatusCode As Global.System.Data.DataColumn

        Private m_dcfldNLISTestingStateCode As Global.System.Data.DataColumn

        Private m_dcfldNLISTestingProcessorType As Global.System.Data.DataColumn

        Private m_dcfldNLISTestingRegim As Global.System.Data.DataColumn

        Private m_dcfldNLISTestingBasis As Global.System.Data.DataColumn

        Private m_dcfldNLISTestingReportable As Global.System.Data.DataColumn

        Private m_dcfldNLISTestingCritical As Global.System.Data.DataColumn

        Private m_dcfldNLISTestingResidue As Global.System.Data.DataColumn

        Private m_dcfldNLISTestingAction As Global.System.Data.DataColumn

        Private m_dcfldNLISTestingInstructions As Global.System.Data.DataColumn

        Public Event NLISTestingRowChanging As NLISTestingRowChangeEventHandler

        Public Event NLISTestingRowChanged As NLISTestingRowChangeEventHandler

        Public Event NLISTestingRowDeleting As NLISTestingRowChangeEventHandler

        Public Event NLISTestingRowDeleted As NLISTestingRowChangeEventHandler


        Private Sub InitClass()
            Me.m_dcfldNLISTestingID = New Global.System.Data.DataColumn(FieldNamefldNLISTestingID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingID)
            Me.m_dcfldNLISTestingType = New Global.System.Data.DataColumn(FieldNamefldNLISTestingType, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingType.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingType)
            Me.m_dcfldNLISTestingProgram = New Global.System.Data.DataColumn(FieldNamefldNLISTestingProgram, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingProgram.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingProgram)
            Me.m_dcfldNLISTestingstatusCode = New Global.System.Data.DataColumn(FieldNamefldNLISTestingstatusCode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingstatusCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingstatusCode)
            Me.m_dcfldNLISTestingStateCode = New Global.System.Data.DataColumn(FieldNamefldNLISTestingStateCode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingStateCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingStateCode)
            Me.m_dcfldNLISTestingProcessorType = New Global.System.Data.DataColumn(FieldNamefldNLISTestingProcessorType, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingProcessorType.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingProcessorType)
            Me.m_dcfldNLISTestingRegim = New Global.System.Data.DataColumn(FieldNamefldNLISTestingRegim, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingRegim.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingRegim)
            Me.m_dcfldNLISTestingBasis = New Global.System.Data.DataColumn(FieldNamefldNLISTestingBasis, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingBasis.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingBasis)
            Me.m_dcfldNLISTestingReportable = New Global.System.Data.DataColumn(FieldNamefldNLISTestingReportable, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingReportable.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingReportable)
            Me.m_dcfldNLISTestingCritical = New Global.System.Data.DataColumn(FieldNamefldNLISTestingCritical, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingCritical.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingCritical)
            Me.m_dcfldNLISTestingResidue = New Global.System.Data.DataColumn(FieldNamefldNLISTestingResidue, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingResidue.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingResidue)
            Me.m_dcfldNLISTestingAction = New Global.System.Data.DataColumn(FieldNamefldNLISTestingAction, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingAction.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingAction)
            Me.m_dcfldNLISTestingInstructions = New Global.System.Data.DataColumn(FieldNamefldNLISTestingInstructions, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldNLISTestingInstructions.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldNLISTestingInstructions)

        End Sub

        Public Function NewNLISTestingRow() As clsDrNLISTesting
            Return CType(Me.NewRow, clsDrNLISTesting)

        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrNLISTesting(builder)

        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrNLISTesting)

        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.NLISTestingRowChangedEvent) Is Nothing) Then
                RaiseEvent NLISTestingRowChanged(Me, New clsDtNLISTestingRowChangeEventArgs(CType(e.Row, clsDrNLISTesting), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.NLISTestingRowChangingEvent) Is Nothing) Then
                RaiseEvent NLISTestingRowChanging(Me, New clsDtNLISTestingRowChangeEventArgs(CType(e.Row, clsDrNLISTesting), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.NLISTestingRowDeletedEvent) Is Nothing) Then
                RaiseEvent NLISTestingRowDeleted(Me, New clsDtNLISTestingRowChangeEventArgs(CType(e.Row, clsDrNLISTesting), e.Action))
            End If

        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.NLISTestingRowDeletingEvent) Is Nothing) Then
                RaiseEvent NLISTestingRowDeleting(Me, New clsDtNLISTestingRowChangeEventArgs(CType(e.Row, clsDrNLISTesting), e.Action))
            End If

        End Sub

        Public Sub RemoveNLISTestingRow(ByVal row As clsDrNLISTesting)
            Me.Rows.Remove(row)

        End Sub

        Public Delegate Sub NLISTestingRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtNLISTestingRowChangeEventArgs)

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrNLISTesting
        Inherits Global.System.Data.DataRow

        Private m_dtNLISTesting As clsDtNLISTesting

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtNLISTesting = CType(Me.Table, clsDtNLISTesting)
        End Sub

        Public Property fldNLISTestingID() As Long
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtNLISTesting.fldNLISTestingIDColumn) = value
            End Set
        End Property

        Public Property fldNLISTestingType() As String
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingTypeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISTesting.fldNLISTestingTypeColumn) = value
            End Set
        End Property

        Public Property fldNLISTestingProgram() As String
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingProgramColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISTesting.fldNLISTestingProgramColumn) = value
            End Set
        End Property

        Public Property fldNLISTestingstatusCode() As String
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingstatusCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISTesting.fldNLISTestingstatusCodeColumn) = value
            End Set
        End Property

        Public Property fldNLISTestingStateCode() As String
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingStateCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISTesting.fldNLISTestingStateCodeColumn) = value
            End Set
        End Property

        Public Property fldNLISTestingProcessorType() As String
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingProcessorTypeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISTesting.fldNLISTestingProcessorTypeColumn) = value
            End Set
        End Property

        Public Property fldNLISTestingRegim() As String
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingRegimColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISTesting.fldNLISTestingRegimColumn) = value
            End Set
        End Property

        Public Property fldNLISTestingBasis() As String
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingBasisColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISTesting.fldNLISTestingBasisColumn) = value
            End Set
        End Property

        Public Property fldNLISTestingReportable() As Boolean
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingReportableColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtNLISTesting.fldNLISTestingReportableColumn) = value
            End Set
        End Property

        Public Property fldNLISTestingCritical() As Boolean
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingCriticalColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtNLISTesting.fldNLISTestingCriticalColumn) = value
            End Set
        End Property

        Public Property fldNLISTestingResidue() As Boolean
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingResidueColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtNLISTesting.fldNLISTestingResidueColumn) = value
            End Set
        End Property

        Public Property fldNLISTestingAction() As String
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingActionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISTesting.fldNLISTestingActionColumn) = value
            End Set
        End Property

        Public Property fldNLISTestingInstructions() As String
            Get
                Return CType(Me(Me.m_dtNLISTesting.fldNLISTestingInstructionsColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISTesting.fldNLISTestingInstructionsColumn) = value
            End Set
        End Property

    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtNLISTestingRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrNLISTesting

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrNLISTesting, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrNLISTesting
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

Friend Class clsDsNLISTesting
    Inherits Global.System.Data.DataSet

    Private dtNLISTesting As clsDbNLISTesting.clsDtNLISTesting

    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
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
            If (Not (ds.Tables("NLISTesting")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbNLISTesting.clsDtNLISTesting(ds.Tables("NLISTesting")))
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

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property NLISTesting() As clsDbNLISTesting.clsDtNLISTesting
        Get
            Return Me.dtNLISTesting
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(True), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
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
        Dim cln As clsDsNLISTesting = CType(MyBase.Clone, clsDsNLISTesting)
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
            If (Not (ds.Tables("NLISTesting")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbNLISTesting.clsDtNLISTesting(ds.Tables("NLISTesting")))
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
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        Me.dtNLISTesting = CType(MyBase.Tables("NLISTesting"), clsDbNLISTesting.clsDtNLISTesting)
        If (initTable = True) Then
            If (Not (Me.dtNLISTesting) Is Nothing) Then
                Me.dtNLISTesting.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "NLISTesting"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/NLISTesting.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtNLISTesting = New clsDbNLISTesting.clsDtNLISTesting()
        MyBase.Tables.Add(Me.dtNLISTesting)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeNLISTesting() As Boolean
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
        Dim ds As clsDsNLISTesting = New clsDsNLISTesting()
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

    Public Delegate Sub NLISTestingRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbNLISTesting.clsDtNLISTestingRowChangeEventArgs)
End Class
