' Typed DataSet that holds a single table named "SecurityLevel" and keeps the dtSecurityLevel
' field pointed at it. A new instance builds the table in InitClass. A deserialized instance
' either rebinds to the tables the binary path restored, or rebuilds them from the embedded XML
' schema and then loads the data. Handlers on the Tables and Relations collections rerun InitVars
' when a table or relation is removed, so the field does not stay bound to a dropped table.
' GetTypedDataSetSchema supplies an XML schema type and adds this set's schema to a schema set
' unless a byte-identical one is already there.
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Friend Class clsRalbetoDsSecurityLevel
    Inherits DataSet

    ''' <summary>
    ''' Cached typed table, rebound by InitVars from the table named "SecurityLevel"; it is Nothing
    ''' when no such table exists.
    ''' </summary>
    Private dtSecurityLevel As clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel
    ''' <summary>
    ''' Defaults to IncludeSchema, so serialized output carries the schema; Clone copies this value
    ''' to the copy.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
    <DebuggerStepThrough()>
    Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket the schema setup. The handlers are attached afterwards and
        ' react only to removals.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' False tells the base constructor not to build the schema, so this constructor chooses
        ' how to restore it.
        MyBase.New(info, context, False)
        ' Binary form: the base constructor has already restored tables and data, so only the
        ' field is rebound. InitVars(False) skips the table's own InitVars.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' XML form: the schema arrives as a string stored under the "XmlSchema" key.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(System.String)))
        ' With IncludeSchema, the schema is read into a scratch DataSet, SecurityLevel is
        ' recreated as the typed table, and the set-level settings are copied before Merge. With
        ' ExcludeSchema, the schema is read straight into this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ' A schema without a SecurityLevel table leaves the typed table absent, and the
            ' SecurityLevel property then returns Nothing.
            If Not (ds.Tables("SecurityLevel") Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel(ds.Tables("SecurityLevel")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with preserveChanges False and MissingSchemaAction.Add brings in any other
            ' tables, columns and relations the scratch set defines.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the serialized rows into the schema built above.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Returns Nothing after the SecurityLevel table is removed from Tables, because SchemaChanged
    ''' reruns InitVars.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property SecurityLevel() As clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel
        Get
            Return Me.dtSecurityLevel
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True)>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed only to attach the Hidden designer attribute; both this property and Relations
    ''' return the base collections unchanged.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Builds the same schema as the parameterless constructor when the base class asks a derived
    ''' set to initialize itself.
    ''' </summary>
    <DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()>
    Public Overrides Function Clone() As DataSet
        ' The base Clone copies the structure without rows. InitVars then binds the copy's field
        ' to the copy's own table instead of this one.
        Dim cln As clsRalbetoDsSecurityLevel = CType(MyBase.Clone(), clsRalbetoDsSecurityLevel)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()>
    Protected Overrides Sub ReadXmlSerializable(reader As XmlReader)
        ' With an inline schema, Reset clears the current tables, and the XML is then read into a
        ' scratch set and merged in, as in the deserialization constructor. Otherwise the XML is
        ' read into the existing schema.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If Not (ds.Tables("SecurityLevel") Is Nothing) Then
                MyBase.Tables.Add(New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel(ds.Tables("SecurityLevel")))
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

    <DebuggerStepThrough()>
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinding is needed because writing leaves the stream at its end, where the reader would
        ' find nothing to parse.
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()>
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()>
    Friend Overloads Sub InitVars(initTable As Boolean)
        ' A missing table gives Nothing. A table of another type named "SecurityLevel" makes the
        ' cast throw InvalidCastException.
        Me.dtSecurityLevel = CType(MyBase.Tables("SecurityLevel"), clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel)
        If (initTable = True) Then
            If (Not (Me.dtSecurityLevel) Is Nothing) Then
                Me.dtSecurityLevel.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()>
    Private Sub InitClass()
        ' These fixed values name the set and its XML namespace in the output of WriteXml and
        ' WriteXmlSchema.
        Me.DataSetName = "SecurityLevel"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SecurityLevel.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtSecurityLevel = New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel()
        MyBase.Tables.Add(Me.dtSecurityLevel)

    End Sub

    <DebuggerStepThrough()>
    Private Function ShouldSerializeSecurityLevel() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()>
    Private Sub SchemaChanged(sender As Object, e As System.ComponentModel.CollectionChangeEventArgs)
        ' After a removal, InitVars rereads Tables, so the field becomes Nothing or points at the
        ' table that is now present.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If

    End Sub

    <DebuggerStepThrough()>
    Public Shared Function GetTypedDataSetSchema(xs As XmlSchemaSet) As XmlSchemaComplexType
        ' The returned type is a sequence with one wildcard element limited to this set's
        ' namespace. The set's own schema goes into xs separately, so callers resolve elements
        ' against it.
        Dim ds As clsRalbetoDsSecurityLevel = New clsRalbetoDsSecurityLevel()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        ' A schema already in xs under the same target namespace counts as present only when its
        ' serialized bytes match exactly. The lengths are compared first as a cheap filter.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                While schemas.MoveNext()
                    schema = CType(schemas.Current, XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Stops at the first differing byte or at the end of s1. For two
                        ' equal-length schemas that differ anywhere, Position stays short of
                        ' Length, so the next candidate is tried.
                        While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        End While
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                End While
            Finally
                ' Both streams are closed on every path, including the early Return of a match.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when no identical schema was found, including when xs has no schema for this
        ' namespace.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub SecurityLevelRowChangeEventHandler(sender As Object, e As clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevelRowChangeEventArgs)

End Class
