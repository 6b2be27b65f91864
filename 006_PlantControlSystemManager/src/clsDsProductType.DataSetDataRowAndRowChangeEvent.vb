' Defines a typed DataSet that holds a single table named "ProductType", along with parts of that
' table's nested row type and row-change argument type. Construction, deserialization, XML reading
' and Clone all end by calling InitVars, which looks the table up again in the Tables collection
' and stores it in dtProductType, so the ProductType property stays in step with the collection.
' SchemaChanged does the same whenever a table or relation is removed. GetSchemaSerializable
' produces the schema, and GetTypedDataSetSchema uses it to register that schema in an
' XmlSchemaSet. Row accessors reach their columns through m_dtProductType and turn a failed
' conversion of DBNull into StrongTypingException.
Imports System.Xml
Imports System.Xml.Schema
Imports System.Runtime.Serialization

Friend Class clsDsProductType
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the ProductType table, rebound by InitVars; after deserialization it is
    ''' Nothing if the incoming schema had no table of that name.
    ''' </summary>
    Private dtProductType As clsDbProductType.clsDtProductType

    ''' <summary>
    ''' Backing value for SchemaSerializationMode; it lives outside the schema, so Clone has to copy
    ''' it by hand.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket the creation of the table. The collection handlers are
        ' attached only after InitClass has added the table, and they react only to removals
        ' anyway.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False stops the base constructor from loading anything, so this constructor
        ' decides itself how the schema and the data are restored.
        MyBase.New(info, context, False)
        ' In binary form the base has already rebuilt the tables, so only the field is rebound;
        ' InitVars(False) skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema text stored under "XmlSchema" is parsed in both branches below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With IncludeSchema, the schema is parsed into a scratch DataSet and a typed table is
        ' built from its ProductType table. The dataset-level settings are then copied across, and
        ' a merge with MissingSchemaAction.Add brings in any further tables the schema defines.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("ProductType")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbProductType.clsDtProductType(ds.Tables("ProductType")))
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
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is read only after the schema is in place, because it needs the tables to
        ' exist.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property ProductType() As clsDbProductType.clsDtProductType
        Get
            Return Me.dtProductType
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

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
        ' MyBase.Clone copies the schema but not this class's fields, so the copy's table
        ' reference is rebound and its serialization mode is copied explicitly.
        Dim cln As clsDsProductType = CType(MyBase.Clone, clsDsProductType)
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
        ' Mirrors the deserialization constructor but reads from an XmlReader. Reset clears the
        ' current tables first, so the typed table built from the scratch DataSet replaces the old
        ' one rather than clashing with it.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("ProductType")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbProductType.clsDtProductType(ds.Tables("ProductType")))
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
            ' Without an included schema the XML is read straight into this instance, and
            ' afterwards the field is rebound in case the tables changed.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        ' The schema is written to memory, rewound to position 0 so reading starts at its
        ' beginning, and parsed back into an XmlSchema object.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The table is fetched by name on every call: the result is Nothing if the table is
        ' absent, and CType throws if a table of that name is not of the typed class.
        Me.dtProductType = CType(MyBase.Tables("ProductType"), clsDbProductType.clsDtProductType)
        ' InitVars() passes True, which also lets the table refresh its own column references; the
        ' binary path passes False.
        If (initTable = True) Then
            If (Not (Me.dtProductType) Is Nothing) Then
                Me.dtProductType.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' The namespace set here becomes the target namespace of the schema that
        ' GetTypedDataSetSchema looks up, and also the namespace of its xs:any wildcard.
        Me.DataSetName = "ProductType"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/ProductType.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtProductType = New clsDbProductType.clsDtProductType()
        MyBase.Tables.Add(Me.dtProductType)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeProductType() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsProductType = New clsDsProductType()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim [any] As XmlSchemaAny = New XmlSchemaAny()
        [any].Namespace = ds.Namespace
        sequence.Items.Add([any])
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' Each schema already registered under the namespace is written to s2 and compared with s1
        ' byte by byte. For example, with lengths of 100 and 100 and every byte matching,
        ' s1.Position reaches 100, which equals Length, so the type is returned without adding a
        ' duplicate.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' s2 is emptied before each candidate, so bytes left from an earlier candidate
                    ' cannot affect the length check.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Each ReadByte advances both streams. The loop stops at the first
                        ' differing byte and leaves s1.Position short of Length, and that is how a
                        ' mismatch is detected.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' The Finally block closes both streams, including on the early Return.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace has no schemas or none of them matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Signature for handlers of row-change events that receive the typed event arguments defined
    ''' below.
    ''' </summary>
    Public Delegate Sub ProductTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbProductType.clsDtProductTypeRowChangeEventArgs)

End Class



Partial Friend NotInheritable Class clsDbProductType

    ''' <summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Friend Class clsDrProductType
        Inherits DataRow

        Public Sub SetfldProductTypeIsSubOpNull()
            ' Writes DBNull into the column, so IsNull reports True for it afterwards.
            Me(Me.m_dtProductType.fldProductTypeIsSubOpColumn) = System.Convert.DBNull
        End Sub

        Public Property ProductExoGroupID() As Integer
            Get
                Try
                    ' A DBNull value fails the Integer conversion, and the catch rethrows it as
                    ' StrongTypingException; callers should test IsProductExoGroupIDNull before
                    ' reading.
                    Return CType(Me(Me.m_dtProductType.ProductExoGroupIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'ProductExoGroupID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(Me.m_dtProductType.ProductExoGroupIDColumn) = value
            End Set
        End Property

        Public Function IsProductExoGroupIDNull() As Boolean
            Return Me.IsNull(Me.m_dtProductType.ProductExoGroupIDColumn)
        End Function

        Public Sub SetProductExoGroupIDNull()
            Me(Me.m_dtProductType.ProductExoGroupIDColumn) = System.Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtProductTypeRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrProductType
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Captures the row and the action when the event is raised; the two read-only properties
        ''' hand them back unchanged.
        ''' </summary>
        Public Sub New(ByVal row As clsDrProductType, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrProductType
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
