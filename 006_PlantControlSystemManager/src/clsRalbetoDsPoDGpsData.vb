' A typed DataSet built around one table named "PoDGpsData", whose type is nested in
' clsRalbetoDbPoDGpsData. Construction, deserialization, XML reading and Clone all create or
' restore that table and then call InitVars, which caches it in dtPoDGpsData. SchemaChanged calls
' InitVars again whenever a table or relation is removed, so the cached field is looked up afresh.
' GetTypedDataSetSchema adds the set's schema to an XmlSchemaSet unless a byte-identical schema
' for the same namespace is already there.
Option Strict Off
Option Explicit On

Imports System

Friend Class clsRalbetoDsPoDGpsData
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Cached typed reference to the "PoDGpsData" table. It is Nothing after InitVars when no table
    ''' of that name exists.
    ''' </summary>
    Private dtPoDGpsData As clsRalbetoDbPoDGpsData.clsRalbetoDtPoDGpsData

    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Public Sub New()
        MyBase.New()
        ' InitClass adds the table between BeginInit and EndInit, and the handlers are attached
        ' only after the table exists.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing False tells the base constructor not to build the schema itself, so the branches
        ' below must do it.
        MyBase.New(info, context, False)
        ' For binary data the base has already restored the tables. Only the field is rebound,
        ' without calling the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema travels as a string under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With an embedded schema, it is read into a plain DataSet and the matching table is
        ' wrapped in the typed table. Set-level properties are copied, and the rest is merged with
        ' MissingSchemaAction.Add so extra tables or columns are kept. Otherwise the schema is
        ' read straight into this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("PoDGpsData")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbPoDGpsData.clsRalbetoDtPoDGpsData(ds.Tables("PoDGpsData")))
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
        ' Row data is loaded only after the schema above is in place.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.ComponentModel.Browsable(false)>
    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property PoDGpsData() As clsRalbetoDbPoDGpsData.clsRalbetoDtPoDGpsData
        Get
            ' Can be Nothing if the table was removed or was absent from deserialized data.
            Return Me.dtPoDGpsData
        End Get
    End Property

    <Global.System.ComponentModel.BrowsableAttribute(true)>
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' MyBase.Clone copies the schema into a new instance of this type, not the rows. InitVars
    ''' rebinds the clone's field to the clone's own table rather than this one, and the
    ''' serialization mode is carried over explicitly.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As clsRalbetoDsPoDGpsData = CType(MyBase.Clone, clsRalbetoDsPoDGpsData)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' Reset empties the set first so that adding the typed table does not collide with an
        ' existing table of the same name. The rest mirrors the IncludeSchema branch of the
        ' deserializing constructor.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("PoDGpsData")) Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbPoDGpsData.clsRalbetoDtPoDGpsData(ds.Tables("PoDGpsData")))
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
            ' Without an embedded schema, the XML is read onto the existing typed schema and the
            ' field is rebound afterwards.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' The schema is written to memory and the stream is rewound to 0 so that XmlSchema.Read
        ' parses it from the start.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars()
        ' The parameterless form also has the table set up its own internal references.
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' The lookup is by name, so a set without a "PoDGpsData" table leaves the field as Nothing
        ' and skips the table setup.
        Me.dtPoDGpsData = CType(MyBase.Tables("PoDGpsData"), clsRalbetoDbPoDGpsData.clsRalbetoDtPoDGpsData)
        If (initTable = True) Then
            If (Not (Me.dtPoDGpsData) Is Nothing) Then
                Me.dtPoDGpsData.InitVars()
            End If
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitClass()
        ' These values fix the set's identity in XML and schema output, and GetTypedDataSetSchema
        ' relies on the Namespace value.
        Me.DataSetName = "PoDGpsData"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PoDGpsData.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtPoDGpsData = New clsRalbetoDbPoDGpsData.clsRalbetoDtPoDGpsData
        MyBase.Tables.Add(Me.dtPoDGpsData)
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Function ShouldSerializePoDGpsData() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter: the cached field could otherwise still point at a table that is no
        ' longer in the set.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' A throwaway instance supplies the schema. The returned type is a sequence holding a
        ' single xs:any element in the set's namespace.
        Dim ds As clsRalbetoDsPoDGpsData = New clsRalbetoDsPoDGpsData
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Only schemas already registered under the same target namespace are compared.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
            Try
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first as a cheap filter. Equal-length streams are then
                    ' read byte by byte until the end or the first mismatch. For example, with two
                    ' 500-byte schemas that differ at the tenth byte, the loop stops at Position
                    ' 10, which is not 500, so the next schema is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end means every byte matched, so the existing schema is
                        ' reused and nothing is added.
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
        ' Runs when no identical schema was found, or the namespace was not yet in the set.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Handler signature for row-change events, carrying the nested row-change argument type.
    ''' </summary>
    Public Delegate Sub PoDGpsDataRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbPoDGpsData.clsRalbetoDtPoDGpsDataRowChangeEventArgs)

End Class
