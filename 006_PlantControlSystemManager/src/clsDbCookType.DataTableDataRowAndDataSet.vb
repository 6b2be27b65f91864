' Defines a strongly typed cook type table, its row class and its change-event argument class,
' plus a DataSet that holds one such table named CookType. Each row has three non-null columns: a
' string code, a string description and a boolean active flag. The row properties read and write
' these through column objects cached on the table. The DataSet builds its table in InitClass.
' After a clone, deserialization, XML read or table removal it calls InitVars, so the cached table
' and column references point at the current schema objects. Base row change and delete
' notifications are raised again as typed events carrying the typed row.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Xml


Partial Friend NotInheritable Class clsDbCookType

	Partial Friend Class clsDtCookType
		Inherits TypedTableBase(Of clsDrCookType)

		''' <summary>
		''' Rows.Add throws if the row already belongs to a table, so pass a detached row such as
		''' one from NewCookTypeRow.
		''' </summary>
		Public Overloads Sub AddCookTypeRow(ByVal row As clsDrCookType)
			Rows.Add(row)
		End Sub

		''' <summary>
		''' Creates, fills and attaches a row in one call. The ItemArray order must match the column
		''' order built in InitClass: code, then description, then active.
		''' </summary>
		Public Overloads Function AddCookTypeRow(ByVal fldCookTypeCode As String, ByVal fldCookTypeDescription As String, ByVal fldCookTypeActive As Boolean) As clsDrCookType
			Dim drCookType As clsDrCookType = CType(NewRow, clsDrCookType)
			drCookType.ItemArray = New Object() {fldCookTypeCode, fldCookTypeDescription, fldCookTypeActive}
			Rows.Add(drCookType)
			Return drCookType
		End Function

		''' <summary>
		''' InitVars rebinds the cached column fields to the clone's own columns, so typed row
		''' access on the clone reads the clone's data.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As clsDtCookType = CType(MyBase.Clone, clsDtCookType)
			cln.InitVars()
			Return cln
		End Function

		''' <summary>
		''' Lets the base Clone create an instance of this typed table rather than a plain
		''' DataTable.
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsDtCookType()
		End Function

		''' <summary>
		''' Refreshes the cached column fields by looking up each column by name. It is needed
		''' whenever the columns were built by something other than InitClass, such as cloning or
		''' schema loading.
		''' </summary>
		Friend Sub InitVars()
			Me.m_dcfldCookTypeCode = Me.Columns(FieldNamefldCookTypeCode)
			Me.m_dcfldCookTypeDescription = Me.Columns(FieldNamefldCookTypeDescription)
			Me.m_dcfldCookTypeActive = Me.Columns(FieldNamefldCookTypeActive)
		End Sub

		''' <summary>
		''' Builds the three columns in the fixed order that AddCookTypeRow's ItemArray relies on.
		''' AllowDBNull False on every column means a row holding DBNull in any of them is rejected
		''' when it is added.
		''' </summary>
		Private Sub InitClass()
			Me.m_dcfldCookTypeCode = New DataColumn(FieldNamefldCookTypeCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldCookTypeCode.AllowDBNull = False
			Me.Columns.Add(Me.m_dcfldCookTypeCode)
			Me.m_dcfldCookTypeDescription = New DataColumn(FieldNamefldCookTypeDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldCookTypeDescription.AllowDBNull = False
			Me.Columns.Add(Me.m_dcfldCookTypeDescription)
			Me.m_dcfldCookTypeActive = New DataColumn(FieldNamefldCookTypeActive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldCookTypeActive.AllowDBNull = False
			Me.Columns.Add(Me.m_dcfldCookTypeActive)
		End Sub

		''' <summary>
		''' Returns a detached row with this table's schema; fill it, then pass it to AddCookTypeRow
		''' to attach it.
		''' </summary>
		Public Function NewCookTypeRow() As clsDrCookType
			Return CType(NewRow, clsDrCookType)
		End Function

		''' <summary>
		''' NewRow routes through here, so every row the table creates is a clsDrCookType; the casts
		''' in NewCookTypeRow and the event overrides depend on this.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsDrCookType(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrCookType)
		End Function

		''' <summary>
		''' Base handling runs first. The typed event is raised only when a handler is attached, so
		''' no event-args object is built otherwise; the three overrides below follow the same
		''' pattern.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If Not (Me.CookTypeRowChangedEvent Is Nothing) Then
				RaiseEvent CookTypeRowChanged(Me, New clsDtCookTypeRowChangeEventArgs(CType(e.Row, clsDrCookType), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If Not (Me.CookTypeRowChangingEvent Is Nothing) Then
				RaiseEvent CookTypeRowChanging(Me, New clsDtCookTypeRowChangeEventArgs(CType(e.Row, clsDrCookType), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If Not (Me.CookTypeRowDeletedEvent Is Nothing) Then
				RaiseEvent CookTypeRowDeleted(Me, New clsDtCookTypeRowChangeEventArgs(CType(e.Row, clsDrCookType), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If Not (Me.CookTypeRowDeletingEvent Is Nothing) Then
				RaiseEvent CookTypeRowDeleting(Me, New clsDtCookTypeRowChangeEventArgs(CType(e.Row, clsDrCookType), e.Action))
			End If
		End Sub

		''' <summary>
		''' Rows.Remove takes the row out of the table instead of marking it deleted, so no pending
		''' deletion is left behind.
		''' </summary>
		Public Sub RemoveCookTypeRow(ByVal row As clsDrCookType)
			Rows.Remove(row)
		End Sub

		Public Delegate Sub CookTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtCookTypeRowChangeEventArgs)

	End Class

	Friend Class clsDrCookType
		Inherits DataRow

		''' <summary>
		''' Owning table, cached at construction so each property can reach its column objects
		''' without casting Table on every access.
		''' </summary>
		Private m_dtCookType As clsDtCookType

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' The builder ties the row to the table that created it, so Me.Table is the typed
			' table here.
			Me.m_dtCookType = CType(Me.Table, clsDtCookType)
		End Sub

        Public Property fldCookTypeCode() As String
            Get
                ' On a fresh row from NewCookTypeRow, reading before a value is set finds DBNull,
                ' and the cast to String throws.
                Return (CType(Me(Me.m_dtCookType.fldCookTypeCodeColumn), String))
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtCookType.fldCookTypeCodeColumn) = Value
            End Set
        End Property

        Public Property fldCookTypeDescription() As String
            Get
                Return (CType(Me(Me.m_dtCookType.fldCookTypeDescriptionColumn), String))
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtCookType.fldCookTypeDescriptionColumn) = Value
            End Set
        End Property

        Public Property fldCookTypeActive() As Boolean
            Get
                ' A DBNull value here makes the cast throw rather than return False.
                Return (CType(Me(Me.m_dtCookType.fldCookTypeActiveColumn), Boolean))
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtCookType.fldCookTypeActiveColumn) = Value
            End Set
        End Property

	End Class

	''' <summary>
	''' Carries the typed row and its DataRowAction for the typed events; both are fixed at
	''' construction.
	''' </summary>
	Friend Class clsDtCookTypeRowChangeEventArgs
		Inherits EventArgs

		Private eventRow As clsDrCookType
		Private eventAction As DataRowAction

		Public Sub New(ByVal row As clsDrCookType, ByVal action As DataRowAction)
			Me.eventRow = row
			Me.eventAction = action
		End Sub

        Public ReadOnly Property Row() As clsDrCookType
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
''' Holds one CookType table. The dtCookType field caches it and must be refreshed through InitVars
''' whenever the Tables collection changes beneath it.
''' </summary>
Friend Class clsDsCookType
	Inherits DataSet

    Private dtCookType As clsDbCookType.clsDtCookType

    ''' <summary>
    ''' Starts as IncludeSchema, matching what InitClass sets; Clone copies the current value to the
    ''' clone.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    <DebuggerStepThrough()> _
	Public Sub New()
		MyBase.New()
		' BeginInit and EndInit wrap the schema setup. The handlers are hooked after InitClass, so
		' adding the table there does not reach SchemaChanged.
		Me.BeginInit()
		Me.InitClass()
		Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler Tables.CollectionChanged, schemaChangedHandler
		AddHandler Relations.CollectionChanged, schemaChangedHandler
		Me.EndInit()
	End Sub

	<DebuggerStepThrough()> _
	Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context, False)
		If Me.IsBinarySerialized(info, context) = True Then
			InitVars(False)
			Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
			AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
			AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
			Return
		End If
		' Otherwise the schema arrives as an XML string under the XmlSchema key. In IncludeSchema
		' mode it is loaded into a scratch DataSet, and a typed table is built from its CookType
		' table. The data set settings are then copied across, Merge adds anything else, and
		' InitVars rebinds the caches. In the other mode the schema is read straight into this
		' instance.
		Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(System.String)), String)
		If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
			Dim ds As DataSet = New DataSet()
			ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("CookType")) Is Nothing) Then
                Me.Tables.Add(New clsDbCookType.clsDtCookType(ds.Tables("CookType")))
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
			ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
		End If
		' Row data is loaded once the schema is in place. The handlers are attached last, so none
		' of this setup reaches SchemaChanged.
		GetSerializationData(info, context)
		Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
		AddHandler Tables.CollectionChanged, schemaChangedHandler
		AddHandler Relations.CollectionChanged, schemaChangedHandler
	End Sub

    ''' <summary>
    ''' Returns the cached table. This is Nothing after the CookType table has been removed, because
    ''' SchemaChanged then rebinds the field to a failed lookup.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property CookType() As clsDbCookType.clsDtCookType
        Get
            Return Me.dtCookType
        End Get
    End Property

	<System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
	Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
		Get
			Return Me._schemaSerializationMode
		End Get
		Set(value As SchemaSerializationMode)
			Me._schemaSerializationMode = value
		End Set
	End Property

    ''' <summary>
    ''' Shadowed only to hide the collection from designer serialization; the value returned is the
    ''' base collection.
    ''' </summary>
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

    <DebuggerStepThrough()>
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()>
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDsCookType = CType(MyBase.Clone, clsDsCookType)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <DebuggerStepThrough()> _
	Protected Overrides Function ShouldSerializeTables() As Boolean
		Return False
	End Function

	<DebuggerStepThrough()> _
	Protected Overrides Function ShouldSerializeRelations() As Boolean
		Return False
	End Function

	<DebuggerStepThrough()> _
	Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
		If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
			Me.Reset()
			Dim ds As DataSet = New DataSet()
			ds.ReadXml(reader)
            If (Not (ds.Tables("CookType")) Is Nothing) Then
                Me.Tables.Add(New clsDbCookType.clsDtCookType(ds.Tables("CookType")))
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
			ReadXml(reader)
			InitVars()
		End If
	End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()> _
	Friend Overloads Sub InitVars(ByVal initTable As Boolean)
		Me.dtCookType = CType(Me.Tables("CookType"), clsDbCookType.clsDtCookType)
		If (initTable = True) Then
			If (Not (Me.dtCookType) Is Nothing) Then
				Me.dtCookType.InitVars()
			End If
		End If
	End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Sets the data set identity and creates the single typed table, keeping a direct
        ' reference so later access needs no lookup.
        Me.DataSetName = "CookType"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/CookType.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtCookType = New clsDbCookType.clsDtCookType()
        Me.Tables.Add(Me.dtCookType)
    End Sub

    <DebuggerStepThrough()> _
	Private Function ShouldSerializeCookType() As Boolean
		Return False
	End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Xml.Schema.XmlSchemaSet) As Xml.Schema.XmlSchemaComplexType
        Dim ds As clsDsCookType = New clsDsCookType()
        Dim type As Xml.Schema.XmlSchemaComplexType = New Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Xml.Schema.XmlSchemaSequence = New Xml.Schema.XmlSchemaSequence()
        Dim any As Xml.Schema.XmlSchemaAny = New Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first as a cheap filter. The byte loop stops at the end
                    ' of s1 or just past the first differing byte, so reaching the end means a
                    ' match. For example, two 800-byte schemas differing at the tenth byte leave
                    ' Position at 10, and the next schema is tried.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Both streams are closed whether a match returned early or the loop ran out.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub CookTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbCookType.clsDtCookTypeRowChangeEventArgs)
End Class
