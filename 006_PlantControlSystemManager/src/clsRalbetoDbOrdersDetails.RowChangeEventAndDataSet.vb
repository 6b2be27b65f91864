' Defines a typed DataSet with a single OrdersDetails table, plus the event argument class and
' delegate used for changes to that table's rows. The constructor runs InitClass between BeginInit
' and EndInit to set the dataset name, namespace and constraint flag and add the typed table.
' Deserialization, XML reading, Clone and table removal can each rebuild the tables, so each of
' them then calls InitVars to point the dtOrdersDetails field at whichever table now has that
' name. GetTypedDataSetSchema lets XML schema tooling add this dataset's schema to a schema set,
' skipping it when an identical copy is already there.
Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsRalbetoDtOrdersDetailsRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' The row the event refers to. Only the constructor sets it, and it is exposed read-only.
        ''' </summary>
        Private eventRow As clsRalbetoDrOrdersDetails

        ''' <summary>
        ''' What happened to the row, as a DataRowAction value such as Add, Change or Delete.
        ''' </summary>
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrOrdersDetails, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub


        Public ReadOnly Property Row() As clsRalbetoDrOrdersDetails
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


Friend Class clsRalbetoDsOrdersDetails
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the table named OrdersDetails in Tables. InitVars refreshes it, and it
    ''' is Nothing if the input held no such table.
    ''' </summary>
    Private dtOrdersDetails As clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails
    ''' <summary>
    ''' Backing field for the overridden SchemaSerializationMode. It starts as IncludeSchema, and
    ''' InitClass sets the same value again.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema


    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit keep the dataset in its initialization state while InitClass adds
        ' the table.
        Me.BeginInit()
        Me.InitClass()
        ' One handler serves both collections. It re-runs InitVars when a table or relation is
        ' removed, so the cached field does not keep pointing at a table that has left the
        ' dataset.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing False keeps the base constructor from building the schema, because the steps
        ' below rebuild it.
        MyBase.New(info, context, False)
        ' For a binary payload no XmlSchema string is read. The field is re-bound with
        ' InitVars(False), which leaves the table's own InitVars uncalled, and the handlers are
        ' attached before the early return.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema text is stored under the XmlSchema key and is used in both branches below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' The schema is read into a plain DataSet first. OrdersDetails is then re-created as
            ' the typed table, so its rows come back as clsRalbetoDrOrdersDetails.
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("OrdersDetails")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails(ds.Tables("OrdersDetails")))
            End If
            ' Dataset-level settings are copied from the schema-only dataset before the merge.
            ' Merge with MissingSchemaAction.Add then brings in every table other than
            ' OrdersDetails.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Outside IncludeSchema mode, the schema text is read straight into this instance, and
            ' no table is re-wrapped as the typed class.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema exists, because it fills the tables that the
        ' steps above created.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub


    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property OrdersDetails() As clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails
        Get
            ' Returns Nothing when the deserialized or read input had no OrdersDetails table.
            Return Me.dtOrdersDetails
        End Get
    End Property


    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property


    ''' <summary>
    ''' Shadows the base members only to add the Hidden designer attribute. Both return the base
    ''' collections unchanged.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property


    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads ReadOnly Property Relations() As System.Data.DataRelationCollection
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
        ' The base Clone copies the structure. InitVars then re-binds the clone's field to the
        ' clone's own OrdersDetails table, and the mode is copied explicitly from this instance's
        ' backing field.
        Dim cln As clsRalbetoDsOrdersDetails = CType(MyBase.Clone, clsRalbetoDsOrdersDetails)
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
        ' When the XML carries its own schema, Reset clears this instance and the data is rebuilt
        ' through a plain DataSet. This follows the same steps as the deserializing constructor.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("OrdersDetails")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails(ds.Tables("OrdersDetails")))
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
            ' Without an embedded schema, the XML is read directly, and InitVars then re-binds the
            ' field to the table as read.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' The schema is written to memory, rewound to position 0 and parsed back. Without the
        ' rewind, XmlSchema.Read would start at the end of the stream and find nothing.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function


    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Finds the table by name and casts it. CType throws if a table named OrdersDetails exists
        ' but is not the typed class.
        Me.dtOrdersDetails = CType(MyBase.Tables("OrdersDetails"), clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails)
        ' With initTable False, only the field is re-bound and the table's own InitVars is
        ' skipped.
        If (initTable = True) Then
            If (Not (Me.dtOrdersDetails) Is Nothing) Then
                Me.dtOrdersDetails.InitVars()
            End If
        End If
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' These fixed values also supply the namespace that GetTypedDataSetSchema uses for the any
        ' element.
        Me.DataSetName = "OrdersDetails"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/OrdersDetails.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtOrdersDetails = New clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetails()
        MyBase.Tables.Add(Me.dtOrdersDetails)
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeOrdersDetails() As Boolean
        Return False
    End Function


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals trigger a re-bind. Additions leave the field unchanged.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' A fresh instance supplies the namespace and schema. The returned complex type is just a
        ' sequence holding one any element in that namespace.
        Dim ds As clsRalbetoDsOrdersDetails = New clsRalbetoDsOrdersDetails()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When the set already holds schemas for this target namespace, each one is written out
        ' and compared byte by byte with this dataset's schema. An identical match returns the
        ' type without adding a duplicate.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()

            Try

                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' s2 is truncated for each candidate so its length reflects only that schema.
                    ' A length that differs from s1 skips the byte loop.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' The loop stops at the first differing byte, so reaching s1's end means
                        ' every byte matched. For example, two identical 500-byte writes leave
                        ' Position at 500, and the method returns early.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                End While
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is not in the set or no stored schema matched, so this
        ' dataset's schema is added.
        xs.Add(dsSchema)
        Return type
    End Function


    ''' <summary>
    ''' Handler signature for row-change events. The event arguments carry the typed row and its
    ''' DataRowAction.
    ''' </summary>
    Public Delegate Sub OrdersDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbOrdersDetails.clsRalbetoDtOrdersDetailsRowChangeEventArgs)

End Class
