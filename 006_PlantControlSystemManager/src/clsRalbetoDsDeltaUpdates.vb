' Typed DataSet that holds one table named "DeltaUpdates" of the change-record type and keeps a
' field pointing at that table. Normal construction builds the schema through InitClass.
' Deserialization, XML reading and Clone each rebuild or reattach the table and then call
' InitVars, so that the field and the table's column fields follow the live Tables collection. A
' handler on the Tables and Relations collections reruns InitVars when an item is removed.
' GetTypedDataSetSchema publishes the set's XML schema into a schema set without adding an
' identical copy.
Option Strict Off
Option Explicit On


Friend Class clsRalbetoDsDeltaUpdates
    Inherits DataSet

    ''' <summary>
    ''' Refreshed by InitVars. It becomes Nothing once no table named "DeltaUpdates" remains in
    ''' Tables.
    ''' </summary>
    Private dtDeltaUpdates As clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
    ''' <summary>
    ''' The Clone override copies this value explicitly, since it lives in a private field.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' BeginInit and EndInit bracket the schema build. The handlers are attached after InitClass,
    ''' so adding the table does not pass through SchemaChanged.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The False argument tells the base constructor not to build the schema, because this
        ' constructor does that itself below.
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            ' In the binary path the base has already restored the tables, so only the table
            ' reference is rebound and the columns are not looked up again.
            Me.InitVars(False)
            Dim schemaChangedHandler1 As New System.ComponentModel.CollectionChangeEventHandler(AddressOf Me.SchemaChanged)
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' XML path: the schema arrives as a string stored under "XmlSchema".
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' The schema is read into a plain DataSet first. Its "DeltaUpdates" table is then
            ' wrapped in the typed table so that rows get the typed row class.
            Dim ds As New DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("DeltaUpdates")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates(ds.Tables("DeltaUpdates")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add brings in any tables or columns from the schema that the
            ' typed table did not already supply.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' For any mode other than IncludeSchema, the schema string is read directly into this
            ' set.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema exists, so the values have columns to go into.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns the cached field, which is Nothing after the table has been removed.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> Public ReadOnly Property DeltaUpdates() As clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
        Get
            Return Me.dtDeltaUpdates
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Tables and Relations are shadowed only to hide them from designer serialization; they return
    ''' the base collections unchanged.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' The base class calls this when it needs a fresh schema. It reuses the same bracketed
    ''' InitClass as the public constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Public Overrides Function Clone() As DataSet
        ' The base clone copies the tables, but the new instance's field still has to be pointed
        ' at its own table, which is what InitVars does.
        Dim cln As clsRalbetoDsDeltaUpdates = CType(MyBase.Clone, clsRalbetoDsDeltaUpdates)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False stops the designer from emitting table code, because InitClass already
    ''' recreates the schema.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears existing tables first, so reading replaces the contents instead of
            ' adding to them.
            Me.Reset()
            Dim ds As New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("DeltaUpdates")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates(ds.Tables("DeltaUpdates")))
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
            ' For any mode other than IncludeSchema, the XML is read into the existing schema and
            ' only the cached fields are refreshed.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinds the stream to position 0 so the read starts at the written schema rather than at
        ' the end of the stream.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    ''' <summary>
    ''' Passing False rebinds only the table reference. Passing True also refreshes the table's
    ''' column fields, but only when the table exists.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Friend Sub InitVars(ByVal initTable As Boolean)
        Me.dtDeltaUpdates = CType(MyBase.Tables("DeltaUpdates"), clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates)
        If (initTable = True) Then
            If (Not (Me.dtDeltaUpdates) Is Nothing) Then
                Me.dtDeltaUpdates.InitVars()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the set-level properties, then creates the single typed table and registers it in
    ''' Tables.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitClass()
        Me.DataSetName = "DeltaUpdates"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DeltaUpdates.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtDeltaUpdates = New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates()
        MyBase.Tables.Add(Me.dtDeltaUpdates)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Function ShouldSerializeDeltaUpdates() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Only removals matter, because after one the cached reference may point at a table no longer
    ''' in the set. Adds and refreshes are ignored.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returns a complex type holding an xs:any in the set's namespace. The set's schema is added
    ''' to xs unless a byte-identical schema is already registered under the same target namespace.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As New clsRalbetoDsDeltaUpdates()
        Dim type As New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As New System.Xml.Schema.XmlSchemaSequence()
        Dim any As New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As New System.IO.MemoryStream()
            Dim s2 As New System.IO.MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' A difference in length rules out a match without comparing bytes.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Advances both streams while their bytes agree. For example, with
                        ' 100-byte streams whose first difference is the 40th byte, s1 stops at
                        ' position 40 instead of 100, so the next schema is tried.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs on the early Return as well, so both streams are closed on every exit.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when xs has no schema for that namespace or none of them matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub DeltaUpdatesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdatesRowChangeEventArgs)
End Class
