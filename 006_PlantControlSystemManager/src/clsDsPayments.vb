' Provides a typed DataSet that holds a single Payments table and keeps the dtPayments field
' pointed at that table across construction, cloning, XML reading and serialization. The default
' constructor builds the schema through InitClass. The serialization constructor either keeps the
' binary state or rebuilds the schema from stored XML, then loads the rows with
' GetSerializationData. Every one of these paths ends in InitVars, and the SchemaChanged handler
' calls it again whenever a table or relation is removed. GetTypedDataSetSchema publishes the
' schema into an XmlSchemaSet and skips the add when a byte-identical schema is already there.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.ComponentModel
Imports System
Imports System.Runtime.Serialization
Imports System.Xml

Friend Class clsDsPayments
	Inherits Global.System.Data.DataSet
	
    ''' <summary>
    ''' This field is what Payments returns; InitVars reloads it from Tables("Payments"), and it is
    ''' Nothing when no table by that name exists.
    ''' </summary>
    Private dtPayments As clsDbPayments.clsDtPayments
	
    ''' <summary>
    ''' Defaults to including the schema, and Clone carries the current value over to the copy.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Public Sub New()
		MyBase.New
		' BeginInit and EndInit put the data set into its initialization state while InitClass
		' adds the table.
		Me.BeginInit
		Me.InitClass
		' The handler is attached after InitClass, so adding the table does not reach it; it only
		' acts on removals.
		Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
		AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
		Me.EndInit
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
		' Passing false tells the base not to build the schema, which leaves that work to the
		' branches below.
		MyBase.New(info, context, false)
		' In binary form the base has already restored the tables, so only the data-set field is
		' rebound here and the table's column fields are left as restored.
		If (Me.IsBinarySerialized(info, context)  _
					= true) Then
			Me.InitVars(false)
			Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
			AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
			AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
			Return
		End If
        ' In XML form the schema text is stored under the key "XmlSchema".
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(String)))
        Dim schemaReader As Global.System.Xml.XmlTextReader = New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema))
        ' With no resolver, reading the schema cannot fetch external documents.
        schemaReader.XmlResolver = Nothing
        ' When the schema is included, the typed table is built from the schema's Payments table
        ' and the data-set settings are copied over; otherwise the schema is read straight into
        ' this set.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXmlSchema(schemaReader)
            If (Not (ds.Tables("Payments")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbPayments.clsDtPayments(ds.Tables("Payments")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' With preserveChanges False and MissingSchemaAction.Add, any other tables or columns
            ' in the schema are added beside Payments.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            ' This parameterless call also rebinds the table's column fields, unlike the binary
            ' branch.
            Me.InitVars
        Else
            Me.ReadXmlSchema(schemaReader)
        End If
		' Rows are loaded only after the schema is in place, so they land in the typed table.
		Me.GetSerializationData(info, context)
		Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
		AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
	End Sub
	
	<Global.System.ComponentModel.Browsable(false),  _
	Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
	Public ReadOnly Property Payments() As clsDbPayments.clsDtPayments
		Get
			Return Me.dtPayments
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
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Sub InitializeDerivedDataSet()
		Me.BeginInit
		Me.InitClass
		Me.EndInit
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Public Overrides Function Clone() As Global.System.Data.DataSet
		' The base clone is a new instance of this class whose field still points at nothing of
		' its own, so InitVars rebinds it to the clone's table rather than the original's.
		Dim cln As clsDsPayments = CType(MyBase.Clone,clsDsPayments)
		cln.InitVars
		cln.SchemaSerializationMode = Me.SchemaSerializationMode
		Return cln
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return false
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return false
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
		' This mirrors the serialization constructor, but Reset first clears the existing tables
		' and data, so reading replaces the content rather than adding to it.
		If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
			Me.Reset
			Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
			ds.ReadXml(reader)
			If (Not (ds.Tables("Payments")) Is Nothing) Then
				MyBase.Tables.Add(New clsDbPayments.clsDtPayments(ds.Tables("Payments")))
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
			Me.ReadXml(reader)
			Me.InitVars
		End If
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
		' The schema is written to memory and the stream is rewound to 0 before reading; otherwise
		' the reader would start at the end and find nothing.
		Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
		Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
		stream.Position = 0
		Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Friend Overloads Sub InitVars()
		Me.InitVars(true)
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Friend Overloads Sub InitVars(ByVal initTable As Boolean)
		' Tables("Payments") gives Nothing when the table is missing, so the field becomes Nothing
		' and the table rebind is skipped.
		Me.dtPayments = CType(MyBase.Tables("Payments"),clsDbPayments.clsDtPayments)
		If (initTable = true) Then
			If (Not (Me.dtPayments) Is Nothing) Then
				Me.dtPayments.InitVars
			End If
		End If
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Private Sub InitClass()
		Me.DataSetName = "Payments"
		Me.Prefix = ""
		Me.Namespace = "http://tempuri.org/Payments.xsd"
		Me.EnforceConstraints = true
		Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
		Me.dtPayments = New clsDbPayments.clsDtPayments
		MyBase.Tables.Add(Me.dtPayments)
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Private Function ShouldSerializePayments() As Boolean
		Return false
	End Function
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
		' Only removals are handled: the field could still point at a removed table, and looking
		' it up again by name yields the replacement or Nothing.
		If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
			Me.InitVars
		End If
	End Sub
	
	<Global.System.Diagnostics.DebuggerStepThrough()>  _
	Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
		' A fresh instance is used only to obtain the namespace and the schema.
		Dim ds As clsDsPayments = New clsDsPayments
		Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
		Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
		' The returned complex type is a sequence of any element from the data set's namespace.
		Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
		any.Namespace = ds.Namespace
		sequence.Items.Add(any)
		type.Particle = sequence
		Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
		' If schemas already exist for this namespace, each one is compared byte by byte with this
		' schema, and an identical one means nothing needs to be added.
		If xs.Contains(dsSchema.TargetNamespace) Then
			Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
			Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
			Try 
				Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
				dsSchema.Write(s1)
				Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
				Do While schemas.MoveNext
					schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
					s2.SetLength(0)
					schema.Write(s2)
					' Lengths are compared first; the loop then advances while the bytes match, so
					' if the 10th of 500 bytes differs it stops at Position 10, not 500, and the
					' next schema is tried.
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
				If (Not (s1) Is Nothing) Then
					s1.Close
				End If
				If (Not (s2) Is Nothing) Then
					s2.Close
				End If
			End Try
		End If
		' Reached only when no identical schema was found, so the schema is added once.
		xs.Add(dsSchema)
		Return type
	End Function
	
	Public Delegate Sub PaymentsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbPayments.clsDtPaymentsRowChangeEventArgs)
	
End Class
