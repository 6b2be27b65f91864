' A typed DataSet that holds one table named "BatchLocation" of class
' clsDbBatchLocation.clsDtBatchLocation and exposes it through the BatchLocation property. A new
' instance builds that table through InitClass. A deserialized one rebuilds it from either binary
' data or a stored XML schema string. The cached dtBatchLocation field must be rebound by InitVars
' after anything that can replace the table: deserialization, Clone, XML reads, or a removal from
' Tables or Relations. SchemaSerializationMode decides whether incoming schema is staged in a
' scratch DataSet and merged, or read straight into this instance.
Option Strict Off
Option Explicit On

Friend Class clsDsBatchLocation
    Inherits System.Data.DataSet
    
    ''' <summary>
    ''' Cached typed reference, rebound by InitVars to whatever table is currently named
    ''' "BatchLocation"; it is Nothing when no table of that name exists.
    ''' </summary>
    Private dtBatchLocation As clsDbBatchLocation.clsDtBatchLocation
    
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passing false for constructSchema leaves schema setup to this constructor rather than
        ' the base class.
        MyBase.New(info, context, false)
        ' On the binary path the base has already restored the tables, so InitVars(false) only
        ' rebinds the field without calling the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The XML path depends on the schema text stored under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' The schema is staged in a scratch DataSet so its BatchLocation table can be wrapped
            ' in the typed class before merging. Merge then adds any other tables the schema
            ' holds, because of MissingSchemaAction.Add.
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("BatchLocation")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBatchLocation.clsDtBatchLocation(ds.Tables("BatchLocation")))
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
            ' With the schema excluded, the stored text is read directly into this instance.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property BatchLocation() As clsDbBatchLocation.clsDtBatchLocation
        Get
            ' Can return Nothing if deserialized or merged input had no "BatchLocation" table.
            Return Me.dtBatchLocation
        End Get
    End Property
    
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Overrides Function Clone() As System.Data.DataSet
        ' The base Clone copies the schema, so InitVars must rebind the field to the clone's own
        ' table. The mode is copied by hand because it lives in this class's field, not in the
        ' base.
        Dim cln As clsDsBatchLocation = CType(MyBase.Clone,clsDsBatchLocation)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning false keeps tables, and in the next method relations, out of designer
        ' serialization.
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Reset clears existing tables first, so the reader's schema and data replace the current
        ' contents rather than adding to them.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ' Data is read into the scratch DataSet together with its schema, and the Merge below
            ' then carries the rows into this instance.
            ds.ReadXml(reader)
            If (Not (ds.Tables("BatchLocation")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBatchLocation.clsDtBatchLocation(ds.Tables("BatchLocation")))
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
            ' Without an embedded schema the reader loads into the existing typed table, and
            ' InitVars then rebinds the field.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinding is required because writing leaves the stream at its end, where the reader
        ' would find nothing.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType yields Nothing if the table is missing and throws InvalidCastException if a table
        ' of that name is not the typed class.
        Me.dtBatchLocation = CType(MyBase.Tables("BatchLocation"),clsDbBatchLocation.clsDtBatchLocation)
        If (initTable = true) Then
            If (Not (Me.dtBatchLocation) Is Nothing) Then
                Me.dtBatchLocation.InitVars
            End If
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub InitClass()
        Me.DataSetName = "BatchLocation"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/BatchLocation.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtBatchLocation = New clsDbBatchLocation.clsDtBatchLocation()
        MyBase.Tables.Add(Me.dtBatchLocation)
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Function ShouldSerializeBatchLocation() As Boolean
        Return false
    End Function
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals rebind the field; additions such as the constructor's own table add are
        ' ignored.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsBatchLocation = New clsDsBatchLocation()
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
                    schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
                    ' Truncating clears the previous candidate's bytes so s2 holds only the schema
                    ' being compared.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Equal length is checked first as a cheap filter. The byte loop then stops at
                    ' the first mismatch, since ReadByte advances both streams. For 10-byte
                    ' schemas that differ at the fifth byte, s1.Position ends at 5, not 10, so
                    ' there is no match.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        ' Position reaching the length means every byte matched, so the existing
                        ' schema is reused and nothing is added.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' The Finally block closes both streams on every exit, including the early Return
                ' inside the loop.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when the namespace is absent or no existing schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function
    
    ''' <summary>
    ''' Handler signature for row-change notifications that carry
    ''' clsDbBatchLocation.clsDtBatchLocationRowChangeEventArgs; nothing in this class raises them.
    ''' </summary>
    Public Delegate Sub BatchLocationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbBatchLocation.clsDtBatchLocationRowChangeEventArgs)
    
End Class
