' A typed DataSet that holds one table named "MSAUOSS" of type clsDbMSAUOSS.clsDtMSAUOSS and keeps
' a cached reference to it in dtMSAUOSS. Construction, cloning, deserialization and XML reading
' all end in InitVars, which looks the table up by name so the cached field points at the instance
' actually in Tables. SchemaChanged watches the table and relation collections and rebinds the
' field when something is removed. GetTypedDataSetSchema publishes the DataSet's schema into a
' caller's XmlSchemaSet unless a byte-identical schema is already there.
Option Strict Off
Option Explicit On

Friend Class clsDsMSAUOSS
	Inherits Global.System.Data.DataSet
	
	''' <summary>
	''' Cached typed table, reassigned by every InitVars call; it is Nothing whenever Tables holds
	''' no table named "MSAUOSS".
	''' </summary>
	Private dtMSAUOSS As clsDbMSAUOSS.clsDtMSAUOSS
	
	''' <summary>
	''' Starts as IncludeSchema, InitClass sets the same value again, and Clone copies it to the new
	''' instance.
	''' </summary>
	Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
	Public Sub New()
		MyBase.New
		' InitClass runs between BeginInit and EndInit, and the collection handlers are attached
		' only after it has added the table.
		Me.BeginInit
		Me.InitClass
		Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
		Me.EndInit
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
	Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
		' For binary data the base constructor has already restored the tables, so only the field
		' is rebound; passing False skips the table's own InitVars.
		If (Me.IsBinarySerialized(info, context)=true) Then
			Me.InitVars(false)
			Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
			AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
			AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
			Return
		End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' The included schema is parsed into a scratch DataSet. Its MSAUOSS table is rebuilt as
        ' the typed table, the DataSet-level settings are copied, and Merge with
        ' MissingSchemaAction.Add brings in anything else the schema defined.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("MSAUOSS")) Is Nothing) Then
                ' Added only when the incoming schema defines the table, so the field can stay
                ' Nothing after InitVars.
                MyBase.Tables.Add(New clsDbMSAUOSS.clsDtMSAUOSS(ds.Tables("MSAUOSS")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' In the other mode the schema is read straight into this instance rather than through
            ' a scratch DataSet.
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, since it needs the tables to
        ' exist.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
	End Sub
	
	<Global.System.ComponentModel.Browsable(false),  _
	 Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
	Public ReadOnly Property MSAUOSS() As clsDbMSAUOSS.clsDtMSAUOSS
		Get
			' Returns the cached field, not a fresh lookup, so it relies on InitVars having run
			' after any change to Tables.
			Return Me.dtMSAUOSS
		End Get
	End Property
	
	<Global.System.ComponentModel.BrowsableAttribute(true),  _
	 Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shadowed only to attach the Hidden designer attribute; it returns the base collection
    ''' unchanged, and Relations below does the same.
    ''' </summary>
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
		Get
			Return MyBase.Tables
		End Get
	End Property
	
	<Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
	Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
		Get
			Return MyBase.Relations
		End Get
	End Property
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Sub InitializeDerivedDataSet()
		Me.BeginInit
		Me.InitClass
		Me.EndInit
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
	Public Overrides Function Clone() As Global.System.Data.DataSet
		' The clone has its own table collection, so InitVars rebinds its field to the clone's
		' table rather than to this instance's table.
		Dim cln As clsDsMSAUOSS = CType(MyBase.Clone,clsDsMSAUOSS)
		cln.InitVars
		cln.SchemaSerializationMode = Me.SchemaSerializationMode
		Return cln
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return false
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return false
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' Same two paths as the deserializing constructor. Reset clears the existing tables first,
        ' so the typed table built from the read data is the only one added.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("MSAUOSS")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbMSAUOSS.clsDtMSAUOSS(ds.Tables("MSAUOSS")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
            Return
        End If
		Me.ReadXml(reader)
		Me.InitVars
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        ' The schema is written into memory, then the stream is rewound so XmlSchema.Read parses
        ' from its first byte.
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
	Friend Overloads Sub InitVars()
		' Full rebind: fetches the table and also runs the table's own InitVars.
		Me.InitVars(true)
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
	Friend Overloads Sub InitVars(ByVal initTable As Boolean)
		' Looks the table up by name and casts it to the typed class; the field becomes Nothing
		' when no such table exists.
		Me.dtMSAUOSS = CType(MyBase.Tables("MSAUOSS"),clsDbMSAUOSS.clsDtMSAUOSS)
		If (initTable = true) Then
			' Only the full overload reaches this check, and only a table that was found is
			' initialised.
			If (Not (Me.dtMSAUOSS) Is Nothing) Then
				Me.dtMSAUOSS.InitVars
			End If
		End If
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitClass()
		Me.DataSetName = "MSAUOSS"
		Me.Prefix = ""
		Me.Namespace = "http://tempuri.org/MSAUOSS.xsd"
		Me.EnforceConstraints = true
		Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
		' The same instance is stored in the field and added to Tables, so both refer to one
		' table.
		Me.dtMSAUOSS = New clsDbMSAUOSS.clsDtMSAUOSS()
		MyBase.Tables.Add(Me.dtMSAUOSS)
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
	Private Function ShouldSerializeMSAUOSS() As Boolean
		' Returning False keeps the MSAUOSS property out of designer serialization, alongside the
		' overrides for Tables and Relations.
		Return false
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()> _
	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
		' Only removals rebind; for example, removing the MSAUOSS table leaves dtMSAUOSS as
		' Nothing after InitVars.
		If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
			Me.InitVars
		End If
	End Sub
	
    <Global.System.Diagnostics.DebuggerStepThrough()> _
	Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' A throwaway instance is built only to produce the schema and the namespace.
        Dim ds As clsDsMSAUOSS = New clsDsMSAUOSS()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        ' The returned complex type is a sequence with a single wildcard element limited to the
        ' DataSet's namespace.
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' If the set already has schemas in this target namespace, each one is serialized and
        ' compared byte by byte with this DataSet's schema.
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
                    ' Bytes are compared only when the lengths match. For two 1200-byte streams
                    ' that differ at byte 40, the loop stops at position 41, which is not 1200, so
                    ' the search moves on to the next schema.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched, so the type is returned
                        ' without adding a duplicate schema.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Both streams are closed whether the search returns early, finishes or throws.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace was absent or no stored schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function
	
    ''' <summary>
    ''' Handler signature for row-change events, carrying the typed table's row-change arguments.
    ''' </summary>
    Public Delegate Sub MSAUOSSRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbMSAUOSS.clsDtMSAUOSSRowChangeEventArgs)
	
End Class
