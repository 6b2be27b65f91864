' Defines a typed ADO.NET DataSet with a single table of processed order records, and nests the
' typed row class and the row-change event arguments in a separate container class. Each row
' property reads or writes its cell through a column object of the row's typed table, and the
' paired Is...Null and Set...Null methods test for or store DBNull because the getters throw on
' DBNull. The DataSet builds its table in InitClass and caches it in a field. InitVars rebinds
' that field after deserialization, XML reading, cloning or removal of a table. Serialization
' follows SchemaSerializationMode, and the shared schema method registers the dataset's schema
' only once per schema set.
Imports System.Runtime.Serialization
Imports System.Xml

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

    Partial Friend Class clsRalbetoDrSpotlessProcessedOrders
        Inherits DataRow

        ''' <summary>
        ''' Typed table this row belongs to. Every accessor indexes the row with one of its column
        ''' objects, so this must be set before any property or null method is used.
        ''' </summary>
        Private m_dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        ''' <summary>
        ''' Reading a DBNull cell makes the String cast fail with InvalidCastException, which is
        ''' rethrown as StrongTypingException with the original as the inner exception. Call
        ''' IsFrom_SupplierCustNoNull first when the column may be empty. Every property below
        ''' follows the same pattern.
        ''' </summary>
        Public Property From_SupplierCustNo() As String
            Get
                Try
                    Return CType(Me(Me.m_dtSpotlessProcessedOrders.From_SupplierCustNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'From_SupplierCustNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtSpotlessProcessedOrders.From_SupplierCustNoColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Tests the cell for DBNull without casting, so it never throws the typing exception that
        ''' the getter raises.
        ''' </summary>
        Public Function IsFrom_SupplierCustNoNull() As Boolean
            Return Me.IsNull(Me.m_dtSpotlessProcessedOrders.From_SupplierCustNoColumn)
        End Function

        Public Sub SetFrom_SupplierCustNoNull()
            ' Stores DBNull, not an empty string, so IsFrom_SupplierCustNoNull then returns True
            ' and the getter throws until a value is assigned again.
            Me(Me.m_dtSpotlessProcessedOrders.From_SupplierCustNoColumn) = System.Convert.DBNull
        End Sub

        Public Property From_MincomAxis() As String
            Get
                Try
                    Return CType(Me(Me.m_dtSpotlessProcessedOrders.From_MincomAxisColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'From_MincomAxis' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtSpotlessProcessedOrders.From_MincomAxisColumn) = Value
            End Set
        End Property

        Public Function IsFrom_MincomAxisNull() As Boolean
            Return Me.IsNull(Me.m_dtSpotlessProcessedOrders.From_MincomAxisColumn)
        End Function

        Public Sub SetFrom_MincomAxisNull()
            Me(Me.m_dtSpotlessProcessedOrders.From_MincomAxisColumn) = System.Convert.DBNull
        End Sub

        Public Property To_SpotlessSAPSupplierID() As String
            Get
                Try
                    Return CType(Me(Me.m_dtSpotlessProcessedOrders.To_SpotlessSAPSupplierIDColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'To_SpotlessSAPSupplierID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtSpotlessProcessedOrders.To_SpotlessSAPSupplierIDColumn) = Value
            End Set
        End Property

        Public Function IsTo_SpotlessSAPSupplierIDNull() As Boolean
            Return Me.IsNull(Me.m_dtSpotlessProcessedOrders.To_SpotlessSAPSupplierIDColumn)
        End Function

        Public Sub SetTo_SpotlessSAPSupplierIDNull()
            Me(Me.m_dtSpotlessProcessedOrders.To_SpotlessSAPSupplierIDColumn) = System.Convert.DBNull
        End Sub

        Public Property To_SpotlessSupplierID() As String
            Get
                Try
                    Return CType(Me(Me.m_dtSpotlessProcessedOrders.To_SpotlessSupplierIDColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'To_SpotlessSupplierID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtSpotlessProcessedOrders.To_SpotlessSupplierIDColumn) = Value
            End Set
        End Property

        Public Function IsTo_SpotlessSupplierIDNull() As Boolean
            Return Me.IsNull(Me.m_dtSpotlessProcessedOrders.To_SpotlessSupplierIDColumn)
        End Function

        Public Sub SetTo_SpotlessSupplierIDNull()
            Me(Me.m_dtSpotlessProcessedOrders.To_SpotlessSupplierIDColumn) = System.Convert.DBNull
        End Sub

        Public Property To_MincomAxis() As String
            Get
                Try
                    Return CType(Me(Me.m_dtSpotlessProcessedOrders.To_MincomAxisColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'To_MincomAxis' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtSpotlessProcessedOrders.To_MincomAxisColumn) = Value
            End Set
        End Property

        Public Function IsTo_MincomAxisNull() As Boolean
            Return Me.IsNull(Me.m_dtSpotlessProcessedOrders.To_MincomAxisColumn)
        End Function

        Public Sub SetTo_MincomAxisNull()
            Me(Me.m_dtSpotlessProcessedOrders.To_MincomAxisColumn) = System.Convert.DBNull
        End Sub

        Public Property Sender_SpotlessBranchID() As String
            Get
                Try
                    Return CType(Me(Me.m_dtSpotlessProcessedOrders.Sender_SpotlessBranchIDColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Sender_SpotlessBranchID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtSpotlessProcessedOrders.Sender_SpotlessBranchIDColumn) = Value
            End Set
        End Property

        Public Function IsSender_SpotlessBranchIDNull() As Boolean
            Return Me.IsNull(Me.m_dtSpotlessProcessedOrders.Sender_SpotlessBranchIDColumn)
        End Function

        Public Sub SetSender_SpotlessBranchIDNull()
            Me(Me.m_dtSpotlessProcessedOrders.Sender_SpotlessBranchIDColumn) = System.Convert.DBNull
        End Sub

        Public Property Sender_MincomAxisTPID() As String
            Get
                Try
                    Return CType(Me(Me.m_dtSpotlessProcessedOrders.Sender_MincomAxisTPIDColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Sender_MincomAxisTPID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtSpotlessProcessedOrders.Sender_MincomAxisTPIDColumn) = Value
            End Set
        End Property

        Public Function IsSender_MincomAxisTPIDNull() As Boolean
            Return Me.IsNull(Me.m_dtSpotlessProcessedOrders.Sender_MincomAxisTPIDColumn)
        End Function

        Public Sub SetSender_MincomAxisTPIDNull()
            Me(Me.m_dtSpotlessProcessedOrders.Sender_MincomAxisTPIDColumn) = System.Convert.DBNull
        End Sub

        Public Property Sender_UserAgent() As String
            Get
                Try
                    Return CType(Me(Me.m_dtSpotlessProcessedOrders.Sender_UserAgentColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Sender_UserAgent' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtSpotlessProcessedOrders.Sender_UserAgentColumn) = Value
            End Set
        End Property

        Public Function IsSender_UserAgentNull() As Boolean
            Return Me.IsNull(Me.m_dtSpotlessProcessedOrders.Sender_UserAgentColumn)
        End Function

        Public Sub SetSender_UserAgentNull()
            Me(Me.m_dtSpotlessProcessedOrders.Sender_UserAgentColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Date is a value type, so a DBNull cell can't become an empty value. The cast fails and
        ''' raises StrongTypingException, so check IsCreatedNull before reading.
        ''' </summary>
        Public Property Created() As Date
            Get
                Try
                    Return CType(Me(Me.m_dtSpotlessProcessedOrders.CreatedColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Created' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal Value As Date)
                Me(Me.m_dtSpotlessProcessedOrders.CreatedColumn) = Value
            End Set
        End Property

        Public Function IsCreatedNull() As Boolean
            Return Me.IsNull(Me.m_dtSpotlessProcessedOrders.CreatedColumn)
        End Function

        Public Sub SetCreatedNull()
            Me(Me.m_dtSpotlessProcessedOrders.CreatedColumn) = System.Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    ''' Holds a typed row together with the DataRowAction applied to it. It is passed to handlers
    ''' matching the delegate declared in the DataSet class.
    ''' </summary>
    Friend Class clsRalbetoDtSpotlessProcessedOrdersRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrSpotlessProcessedOrders

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrSpotlessProcessedOrders, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrSpotlessProcessedOrders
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

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
Friend Class clsRalbetoDsSpotlessProcessedOrders
    Inherits DataSet

    ''' <summary>
    ''' Cached typed table. InitVars refreshes it from the Tables collection, so it is Nothing
    ''' whenever no table of the expected name is present.
    ''' </summary>
    Private dtSpotlessProcessedOrders As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders

    ''' <summary>
    ''' Backing field for the overridden SchemaSerializationMode. It defaults to IncludeSchema,
    ''' InitClass sets it, and Clone copies it.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket the schema construction. The handlers are attached to both
        ' collections so that later removing a table or relation rebinds the cached table field.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passing False stops the base class from building the schema, because this constructor
        ' builds it from the serialized data itself.
        MyBase.New(info, context, False)
        ' For binary serialization the base constructor has already restored the tables and data,
        ' so only the cached field is rebound. InitVars(False) skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema is serialized as an XML string under the XmlSchema key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' With IncludeSchema the schema is first read into a plain DataSet. The expected table
            ' is then rewrapped in the typed table class, so its rows come back with typed
            ' accessors.
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("SpotlessProcessedOrders")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders(ds.Tables("SpotlessProcessedOrders")))
            End If
            ' Dataset-level settings are copied from the schema before the merge. Merge with
            ' MissingSchemaAction.Add then brings in any other tables or columns the schema
            ' defines.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' With ExcludeSchema the schema is read directly into this instance.
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the serialized rows into the schema built above, so it has to run after the schema
        ' steps.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Typed access to the single table. It returns the cached field, so after the table is removed
    ''' it returns Nothing.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property SpotlessProcessedOrders() As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders
        Get
            Return Me.dtSpotlessProcessedOrders
        End Get
    End Property

    ''' <summary>
    ''' Overridden so the mode lives in this class's own field, which InitClass and Clone both use.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(True), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed only to hide the collection from designer serialization. Both shadowing properties
    ''' return the base collections unchanged.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the fixed schema the same way the default constructor does, but without attaching
    ''' the schema-change handlers.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base clone copies the schema into a new instance of this class. The clone's cached
        ' table field and this class's own mode field still have to be set here.
        Dim cln As clsRalbetoDsSpotlessProcessedOrders = CType(MyBase.Clone, clsRalbetoDsSpotlessProcessedOrders)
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
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears the existing tables and relations. This leaves the cached field stale until
        ' InitVars runs at the end of either branch.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ' Reading into a plain DataSet lets the XML define the schema. The expected table is
            ' then wrapped in the typed class, as in the deserialization constructor.
            ds.ReadXml(reader)
            If (Not (ds.Tables("SpotlessProcessedOrders")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders(ds.Tables("SpotlessProcessedOrders")))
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

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' Writes the schema to memory and parses it back as an XmlSchema object. Rewinding to
        ' position 0 is needed, otherwise the reader would start at the end of the stream.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType on a missing table yields Nothing, which the guard below handles. A table of that
        ' name that isn't the typed class makes the cast throw.
        Me.dtSpotlessProcessedOrders = CType(MyBase.Tables("SpotlessProcessedOrders"), clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders)
        If (initTable = True) Then
            If (Not (Me.dtSpotlessProcessedOrders) Is Nothing) Then
                Me.dtSpotlessProcessedOrders.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Fixed schema: dataset name, empty prefix, the namespace that GetTypedDataSetSchema later
        ' reads, enforced constraints, and one typed table added to the base collection.
        Me.DataSetName = "SpotlessProcessedOrders"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SpotlessProcessedOrders.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtSpotlessProcessedOrders = New clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders()
        MyBase.Tables.Add(Me.dtSpotlessProcessedOrders)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeSpotlessProcessedOrders() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals are handled. After Tables.Remove of the typed table, InitVars finds no
        ' table of that name and sets the cached field to Nothing, so the property doesn't keep
        ' returning a detached table. Additions are ignored.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' A fresh instance supplies both the namespace and the schema.
        Dim ds As clsRalbetoDsSpotlessProcessedOrders = New clsRalbetoDsSpotlessProcessedOrders()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Existing schemas with the same target namespace are compared byte for byte with this
        ' schema's serialized form. A match returns without adding a duplicate.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' s2 is truncated before each write, so it holds only the schema currently
                    ' being compared.
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        ' Advances while the bytes agree; stopping at s1.Length means every byte
                        ' matched. Example: two 800-byte schemas that differ at byte 100 stop with
                        ' Position 101, so the next schema is tried.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                End While
            Finally
                ' The streams are closed whether the method returns early on a match or falls
                ' through.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the set holds no schema for this namespace or none of them matched byte for
        ' byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler signature for row-change events that carry the typed row and its action.
    ''' </summary>
    Public Delegate Sub SpotlessProcessedOrdersRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrdersRowChangeEventArgs)
End Class
