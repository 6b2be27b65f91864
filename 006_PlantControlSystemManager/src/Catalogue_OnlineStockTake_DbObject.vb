' Defines a DataSet subclass holding one table named "StockTake", plus typed accessors on its rows
' and an event-argument type for row changes. The default constructor runs InitClass to create and
' add the table. It then hooks SchemaChanged on Tables and Relations, so removing a table or
' relation re-runs InitVars and refreshes the cached dtStockTake field. The serialization
' constructor and ReadXmlSerializable rebuild the set in one of two ways. They either wrap the
' "StockTake" table from a temporary DataSet in clsDtStockTake, copy its settings and merge its
' data, or they read the schema or XML straight in; both end by re-caching the table. The row
' properties read cells through the m_dtStockTake column references and throw
' StrongTypingException on DBNull, so the Is...Null and Set...Null pairs exist to test or clear a
' cell first.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Partial Friend NotInheritable Class clsDbStockTake
    Partial Friend Class clsDrStockTake
        Inherits DataRow

        ''' <summary>
        ''' Stores DBNull rather than Nothing, so IsNull on this column afterwards reports True.
        ''' </summary>
        Public Sub SetfldStockTakeSerialNull()
            Me(Me.m_dtStockTake.fldStockTakeSerialColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A DBNull cell makes CType throw InvalidCastException, which is rewrapped as
        ''' StrongTypingException. For example, on a new row with no location set, the getter throws
        ''' while IsfldStockTakeLocationIDNull returns True, so test that first.
        ''' </summary>
        Public Property fldStockTakeLocationID() As Long
            Get
                Try 
                    Return CType(Me(Me.m_dtStockTake.fldStockTakeLocationIDColumn),Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldStockTakeLocationID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                ' Assignment goes through the DataRow indexer, so the table's column rules and row
                ' change tracking apply to the new value.
                Me(Me.m_dtStockTake.fldStockTakeLocationIDColumn) = value
            End Set
        End Property

        Public Function IsfldStockTakeLocationIDNull() As Boolean
            Return Me.IsNull(Me.m_dtStockTake.fldStockTakeLocationIDColumn)
        End Function

        Public Sub SetfldStockTakeLocationIDNull()
            Me(Me.m_dtStockTake.fldStockTakeLocationIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Follows the same rule as the location property: reading a DBNull cell throws
        ''' StrongTypingException instead of returning Nothing or an empty string.
        ''' </summary>
        Public Property StockTakeScannedCode() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtStockTake.StockTakeScannedCodeColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'StockTakeScannedCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtStockTake.StockTakeScannedCodeColumn) = value
            End Set
        End Property

        Public Function IsStockTakeScannedCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtStockTake.StockTakeScannedCodeColumn)
        End Function

        Public Sub SetStockTakeScannedCodeNull()
            Me(Me.m_dtStockTake.StockTakeScannedCodeColumn) = Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    ''' Carries the affected row and its DataRowAction to handlers declared with
    ''' StockTakeRowChangeEventHandler.
    ''' </summary>
    Friend Class clsDtStockTakeRowChangeEventArgs
        Inherits EventArgs
        Private eventRow As clsDrStockTake
        Private eventAction As DataRowAction
        
        Public Sub New(ByVal row As clsDrStockTake, ByVal action As DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsDrStockTake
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
''' Exposes the single "StockTake" table through the StockTake property and handles its own
''' schema-aware serialization in both binary and XML form.
''' </summary>
Friend Class clsDsStockTake
    Inherits DataSet

    ''' <summary>
    ''' Cached typed reference to the table. InitVars re-reads it by name from Tables, so it must be
    ''' refreshed whenever the table collection changes.
    ''' </summary>
    Private dtStockTake As clsDbStockTake.clsDtStockTake
    ''' <summary>
    ''' Defaults to IncludeSchema, and InitClass sets the same value again.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        ' Handlers are attached only after InitClass has added the table. SchemaChanged reacts
        ' only to removals, keeping dtStockTake from pointing at a table no longer in the set.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub
    
    <DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, false)
        ' In the binary case the base constructor has already restored the tables, so
        ' InitVars(False) only re-caches the field and skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema text is stored under the key "XmlSchema" and is needed by both branches
        ' below.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)),String)
        ' With IncludeSchema, the table is rebuilt as a clsDtStockTake so typed access works.
        ' Dataset settings are copied before Merge, and MissingSchemaAction.Add lets any other
        ' tables in the schema come across as plain tables.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("StockTake")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbStockTake.clsDtStockTake(ds.Tables("StockTake")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Rows are loaded from info only after the schema exists, so they have columns to land in.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Browsable(False),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property StockTake() As clsDbStockTake.clsDtStockTake
        Get
            Return Me.dtStockTake
        End Get
    End Property

    <Browsable(True),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Repeats the default constructor's schema setup but attaches no SchemaChanged handlers.
    ''' </summary>
    <DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    <DebuggerStepThrough()>  _
    Public Overrides Function Clone() As DataSet
        ' The base clone copies the schema into a new instance, but that instance's dtStockTake
        ' must be re-read from its own Tables. The serialization mode is copied explicitly from
        ' this instance.
        Dim cln As clsDsStockTake = CType(MyBase.Clone,clsDsStockTake)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False keeps Tables and Relations out of property-by-property serialization; schema
    ''' and data travel through the serialization paths in this class.
    ''' </summary>
    <DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function

    <DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function

    <DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        ' Reset clears existing tables first. Without it, adding a second table named "StockTake"
        ' would fail as a duplicate name.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As DataSet = New DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("StockTake")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbStockTake.clsDtStockTake(ds.Tables("StockTake")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub

    <DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        ' The schema is written to memory and the stream rewound to 0; otherwise XmlSchema.Read
        ' would start at the end and find nothing.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub

    <DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' When no table has that name, dtStockTake becomes Nothing and the table's InitVars is
        ' skipped. A table with that name that is not a clsDtStockTake makes CType throw.
        Me.dtStockTake = CType(MyBase.Tables("StockTake"),clsDbStockTake.clsDtStockTake)
        If (initTable = true) Then
            If (Not (Me.dtStockTake) Is Nothing) Then
                Me.dtStockTake.InitVars
            End If
        End If
    End Sub

    <DebuggerStepThrough()>  _
    Private Sub InitClass()
        ' Sets the dataset's identity and schema mode, then creates the one typed table and adds
        ' it to the base collection.
        Me.DataSetName = "StockTake"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/StockTake.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtStockTake = New clsDbStockTake.clsDtStockTake
        MyBase.Tables.Add(Me.dtStockTake)
    End Sub

    <DebuggerStepThrough()>  _
    Private Function ShouldSerializeStockTake() As Boolean
        Return false
    End Function

    <DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Adds need no action here, since InitClass and the deserialization paths already call
        ' InitVars themselves.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub

    <DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsStockTake = New clsDsStockTake
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence
        Dim any As XmlSchemaAny = New XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first as a cheap filter, then bytes one by one until
                    ' the first mismatch. For example, with two 1200-byte schemas that differ at
                    ' byte 500, the loop stops at position 501, short of 1200, and the next schema
                    ' is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' Runs even on the early Return, so both memory streams are closed on every path.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no registered schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler signature for row-change events; the table class raises them with
    ''' clsDtStockTakeRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub StockTakeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbStockTake.clsDtStockTakeRowChangeEventArgs)
End Class
