' Wraps one typed table, clsDbGrade.clsDtGrade, under the name "Grade" in a DataSet subclass that
' can be built fresh, rebuilt from serialization data or XML, cloned, and described to schema
' consumers. Each path that creates or replaces tables ends in InitVars, which reads the "Grade"
' table from the base collection back into the dtGrade field so the Grade property stays current.
' Handlers on the Tables and Relations collections call InitVars again after a removal.
' GetSchemaSerializable produces the schema text, and GetTypedDataSetSchema uses it to add the
' schema to a schema set unless an identical one is already there.
Imports System.Xml
Imports System.Xml.Schema
Imports System.Runtime.Serialization
Imports System.IO


Friend Class clsDsGrade
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the "Grade" table, refreshed by InitVars and returned by Grade; it is
    ''' Nothing when no such table is present.
    ''' </summary>
    Private dtGrade As clsDbGrade.clsDtGrade
    ''' <summary>
    ''' Backing field for SchemaSerializationMode; it starts as IncludeSchema, and InitClass sets
    ''' the same value.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    Public Delegate Sub GradeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbGrade.clsDtGradeRowChangeEventArgs)

    <System.Diagnostics.DebuggerStepThrough()> _
	Public Sub New()
        MyBase.New()
        ' BeginInit and EndInit bracket InitClass so the table is added during initialization; the
        ' handlers are attached before EndInit so that later removals refresh dtGrade.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' Passing False keeps the base constructor from rebuilding the schema, so this constructor
		' must restore it from the serialization data itself.
		MyBase.New(info, context, False)
        ' For binary data the base has already rebuilt the tables; InitVars(False) only re-fetches
        ' the table reference without reinitializing the table, and the early Return skips the
        ' schema steps.
        If Me.IsBinarySerialized(info, context) = True Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
        ' With IncludeSchema the schema is first loaded into a plain DataSet so that "Grade" can
        ' be wrapped as the typed table before merging; otherwise the schema is read straight into
        ' this instance.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New StringReader(strSchema)))
            If ds.Tables("Grade") IsNot Nothing Then
                MyBase.Tables.Add(New clsDbGrade.clsDtGrade(ds.Tables("Grade")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' MissingSchemaAction.Add copies the remaining tables, columns and relations from the
            ' temporary set alongside the typed table already added.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema exists, so this call must follow the schema
        ' steps.
        Me.GetSerializationData(info, context)

        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub


    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
	Public ReadOnly Property Grade() As clsDbGrade.clsDtGrade
        Get
            Return Me.dtGrade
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
        ' InitVars points the clone's dtGrade at the "Grade" table in its own collection; the mode
        ' is copied by hand because it lives in this class's field.
        Dim cln As clsDsGrade = CType(MyBase.Clone, clsDsGrade)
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
        ' Uses the same two-stage load as the serialization constructor: Reset clears the current
        ' tables, and the XML goes into a temporary set so "Grade" can be wrapped as the typed
        ' table before merging.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If ds.Tables("Grade") IsNot Nothing Then
                MyBase.Tables.Add(New clsDbGrade.clsDtGrade(ds.Tables("Grade")))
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
            ' Without an embedded schema the XML is read into the existing structure, and InitVars
            ' then refreshes the table reference.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' Writes this set's schema to memory and rewinds to position 0 so the parse starts at the
        ' beginning, then reads it back as an XmlSchema object.
        Dim stream As MemoryStream = New MemoryStream
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
	Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
	Friend Sub InitVars(ByVal initTable As Boolean)
        ' CType yields Nothing when no "Grade" table exists, and the check below then skips the
        ' table's own InitVars; a plain, untyped DataTable under that name would fail the cast.
        Me.dtGrade = CType(MyBase.Tables("Grade"), clsDbGrade.clsDtGrade)
        If initTable = True Then
            If Me.dtGrade IsNot Nothing Then
                Me.dtGrade.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitClass()
		' Sets the set's name, namespace and constraint checking, then adds one new typed table
		' and keeps its reference in dtGrade.
		Me.DataSetName = "Grade"
		Me.Prefix = ""
		Me.Namespace = "http://tempuri.org/Grade.xsd"
		Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
		Me.dtGrade = New clsDbGrade.clsDtGrade()
		MyBase.Tables.Add(Me.dtGrade)
	End Sub

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Function ShouldSerializeGrade() As Boolean
		Return False
	End Function

    <System.Diagnostics.DebuggerStepThrough()> _
	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
		' Only removals trigger a refresh; an added table is picked up only by a later InitVars
		' call.
		If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
			Me.InitVars
		End If
	End Sub

	<System.Diagnostics.DebuggerStepThrough()> _
	Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
		Dim ds As clsDsGrade = New clsDsGrade()
		Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
		Dim any As XmlSchemaAny = New XmlSchemaAny()
		any.Namespace = ds.Namespace
		sequence.Items.Add(any)
		type.Particle = sequence
		Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
		' Each schema already in xs for the target namespace is serialized and compared byte by
		' byte with this set's schema. Lengths are checked first, so a 1200-byte schema against a
		' 1201-byte one is skipped without reading either.
		If xs.Contains(dsSchema.TargetNamespace) Then
			Dim s1 As MemoryStream = New MemoryStream
			Dim s2 As MemoryStream = New MemoryStream
			Try 
				Dim schema As XmlSchema = Nothing
				dsSchema.Write(s1)
				Dim schemas As IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
				Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
					s2.SetLength(0)
					schema.Write(s2)
					If (s1.Length = s2.Length) Then
						s1.Position = 0
                        s2.Position = 0
                        ' Advances both streams together and stops at the first differing byte or
                        ' at the end of s1, so reaching the end of s1 means the contents are
                        ' equal.
                        Do While ((s1.Position <> s1.Length) AndAlso (s1.ReadByte = s2.ReadByte))
                        Loop

						If (s1.Position = s1.Length) Then
							' An identical schema is already registered, so the type is returned
							' without adding a duplicate.
							Return type
						End If
					End If
					
				Loop
			Finally
				' Both streams are closed whether the loop returns early or runs to the end.
				If (Not (s1) Is Nothing) Then
					s1.Close
				End If
				If (Not (s2) Is Nothing) Then
					s2.Close
				End If
			End Try
		End If
		' Reached when the namespace had no schemas or none matched byte for byte.
		xs.Add(dsSchema)
		Return type
	End Function
End Class
