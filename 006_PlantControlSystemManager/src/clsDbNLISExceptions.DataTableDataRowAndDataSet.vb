' Defines a typed in-memory table for NLIS exception records, its typed row and change-event
' argument classes, and the DataSet that hosts the table. NewRow is routed through
' NewRowFromBuilder so that rows are clsDrNLISExceptions, whose properties read and write through
' the table's cached DataColumn fields. Those column fields, and the DataSet's cached table field,
' have to be rebound by InitVars whenever the structure is rebuilt by cloning, deserialization or
' removing a table. The DataSet also restores itself from binary or XML serialization, with or
' without an embedded schema, and adds its schema to an XmlSchemaSet unless an identical one is
' already there.
Imports System.Xml

Partial Friend NotInheritable Class clsDbNLISExceptions

    Partial Friend Class clsDtNLISExceptions
        Inherits TypedTableBase(Of clsDrNLISExceptions)
        ''' <summary>
        ''' Cached column objects that the row properties index with, so lookups skip a name search;
        ''' InitClass fills them by creating the columns and InitVars by finding them by name.
        ''' </summary>
        Private m_dcfldNLISExceptionID As DataColumn
        Private m_dcfldNLISExceptionType As DataColumn
        Private m_dcfldNLISExceptionNLISID As DataColumn
        Private m_dcfldNLISExceptionRFID As DataColumn
        Private m_dcfldNLISExceptionStatusCode As DataColumn
        Private m_dcfldNLISExceptionProgramCode As DataColumn
        Private m_dcfldNLISExceptionDate As DataColumn

        ''' <summary>
        ''' Typed counterparts of the base row events, raised by the On... overrides below after the
        ''' base handling, with the row already cast to clsDrNLISExceptions.
        ''' </summary>
        Public Event NLISExceptionsRowChanging As NLISExceptionsRowChangeEventHandler
        Public Event NLISExceptionsRowChanged As NLISExceptionsRowChangeEventHandler
        Public Event NLISExceptionsRowDeleting As NLISExceptionsRowChangeEventHandler
        Public Event NLISExceptionsRowDeleted As NLISExceptionsRowChangeEventHandler

        ''' <summary>
        ''' Adds a row built elsewhere; a DataRow belongs to one table, so the row should come from
        ''' this table's NewNLISExceptionsRow.
        ''' </summary>
        Public Overloads Sub AddNLISExceptionsRow(ByVal row As clsDbNLISExceptions.clsDrNLISExceptions)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and attaches a row in one call and returns it, so callers never hold a
        ''' detached row.
        ''' </summary>
        Public Overloads Function AddNLISExceptionsRow(ByVal fldNLISExceptionID As Long, ByVal fldNLISExceptionType As String, ByVal fldNLISExceptionNLISID As String, ByVal fldNLISExceptionRFID As String, ByVal fldNLISExceptionStatusCode As String, ByVal fldNLISExceptionProgramCode As String, ByVal fldNLISExceptionDate As Date) As clsDbNLISExceptions.clsDrNLISExceptions
            Dim rowNLISExceptionsRow As clsDbNLISExceptions.clsDrNLISExceptions = CType(Me.NewRow, clsDbNLISExceptions.clsDrNLISExceptions)
            ' The array order must match the column order set in InitClass (ID, Type, NLISID,
            ' RFID, StatusCode, ProgramCode, Date); reordering either side puts values into the
            ' wrong columns or fails type conversion.
            Dim columnValuesArray() As Object = New Object() {fldNLISExceptionID, fldNLISExceptionType, fldNLISExceptionNLISID, fldNLISExceptionRFID, fldNLISExceptionStatusCode, fldNLISExceptionProgramCode, fldNLISExceptionDate}
            rowNLISExceptionsRow.ItemArray = columnValuesArray
            ' Adding enforces the AllowDBNull = False rules, so a row left with DBNull in any
            ' column is rejected here.
            Me.Rows.Add(rowNLISExceptionsRow)
            Return rowNLISExceptionsRow
        End Function

        Public Overrides Function Clone() As DataTable
            ' The base Clone creates the copy through CreateInstance, which is why this cast
            ' succeeds; the copy has new column objects of its own.
            Dim cln As clsDbNLISExceptions.clsDtNLISExceptions = CType(MyBase.Clone, clsDbNLISExceptions.clsDtNLISExceptions)
            ' Without this the clone's cached column fields would stay empty, and its rows'
            ' properties would fail.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets base operations such as Clone create this typed table instead of a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDbNLISExceptions.clsDtNLISExceptions()
        End Function

        ''' <summary>
        ''' Rebinds the cached fields by looking each column up by name; needed after cloning or
        ''' wrapping an existing table, where the columns already exist but the fields are unset.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldNLISExceptionID = Me.Columns(FieldNamefldNLISExceptionID)
            Me.m_dcfldNLISExceptionType = Me.Columns(FieldNamefldNLISExceptionType)
            Me.m_dcfldNLISExceptionNLISID = Me.Columns(FieldNamefldNLISExceptionNLISID)
            Me.m_dcfldNLISExceptionRFID = Me.Columns(FieldNamefldNLISExceptionRFID)
            Me.m_dcfldNLISExceptionStatusCode = Me.Columns(FieldNamefldNLISExceptionStatusCode)
            Me.m_dcfldNLISExceptionProgramCode = Me.Columns(FieldNamefldNLISExceptionProgramCode)
            Me.m_dcfldNLISExceptionDate = Me.Columns(FieldNamefldNLISExceptionDate)
        End Sub

        ''' <summary>
        ''' Creates the seven columns from scratch; every column is non-nullable and none has a
        ''' default value, so a new row holds DBNull until each field is set.
        ''' </summary>
        Private Sub InitClass()
            ' MappingType.Element writes each column as a child element in XML output rather than
            ' as an attribute.
            Me.m_dcfldNLISExceptionID = New DataColumn(FieldNamefldNLISExceptionID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldNLISExceptionID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldNLISExceptionID)

            Me.m_dcfldNLISExceptionType = New DataColumn(FieldNamefldNLISExceptionType, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldNLISExceptionType.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldNLISExceptionType)

            Me.m_dcfldNLISExceptionNLISID = New DataColumn(FieldNamefldNLISExceptionNLISID, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldNLISExceptionNLISID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldNLISExceptionNLISID)

            Me.m_dcfldNLISExceptionRFID = New DataColumn(FieldNamefldNLISExceptionRFID, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldNLISExceptionRFID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldNLISExceptionRFID)

            Me.m_dcfldNLISExceptionStatusCode = New DataColumn(FieldNamefldNLISExceptionStatusCode, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldNLISExceptionStatusCode.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldNLISExceptionStatusCode)

            Me.m_dcfldNLISExceptionProgramCode = New DataColumn(FieldNamefldNLISExceptionProgramCode, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldNLISExceptionProgramCode.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldNLISExceptionProgramCode)

            Me.m_dcfldNLISExceptionDate = New DataColumn(FieldNamefldNLISExceptionDate, GetType(Date), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldNLISExceptionDate.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldNLISExceptionDate)
        End Sub

        ''' <summary>
        ''' Returns a detached row; reading any of its properties before assigning it throws,
        ''' because the DBNull value cannot be cast to Long, String or Date.
        ''' </summary>
        Public Function NewNLISExceptionsRow() As clsDbNLISExceptions.clsDrNLISExceptions
            Return CType(Me.NewRow, clsDbNLISExceptions.clsDrNLISExceptions)
        End Function

        ''' <summary>
        ''' Called by NewRow; this override makes every new row a clsDrNLISExceptions, so the casts
        ''' in AddNLISExceptionsRow and NewNLISExceptionsRow hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDbNLISExceptions.clsDrNLISExceptions(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to the base table, which uses it when it creates row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDbNLISExceptions.clsDrNLISExceptions)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' Checks the event's backing field so the event-args object is only allocated when a
            ' handler is attached.
            If (Not (Me.NLISExceptionsRowChangedEvent) Is Nothing) Then
                RaiseEvent NLISExceptionsRowChanged(Me, New clsDbNLISExceptions.clsDtNLISExceptionsRowChangeEventArgs(CType(e.Row, clsDbNLISExceptions.clsDrNLISExceptions), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' The base call comes first, so handlers of the base RowChanging event run before the
            ' typed handlers.
            MyBase.OnRowChanging(e)
            If (Not (Me.NLISExceptionsRowChangingEvent) Is Nothing) Then
                RaiseEvent NLISExceptionsRowChanging(Me, New clsDbNLISExceptions.clsDtNLISExceptionsRowChangeEventArgs(CType(e.Row, clsDbNLISExceptions.clsDrNLISExceptions), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after the row is marked deleted, so the row in the event args is in the Deleted
        ''' state.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.NLISExceptionsRowDeletedEvent) Is Nothing) Then
                RaiseEvent NLISExceptionsRowDeleted(Me, New clsDbNLISExceptions.clsDtNLISExceptionsRowChangeEventArgs(CType(e.Row, clsDbNLISExceptions.clsDrNLISExceptions), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.NLISExceptionsRowDeletingEvent) Is Nothing) Then
                RaiseEvent NLISExceptionsRowDeleting(Me, New clsDbNLISExceptions.clsDtNLISExceptionsRowChangeEventArgs(CType(e.Row, clsDbNLISExceptions.clsDrNLISExceptions), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out at once instead of marking it Deleted, so no delete is
        ''' left for a later update to apply.
        ''' </summary>
        Public Sub RemoveNLISExceptionsRow(ByVal row As clsDbNLISExceptions.clsDrNLISExceptions)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature for the four typed row events; the row arrives typed, so handlers need
        ''' no cast.
        ''' </summary>
        Public Delegate Sub NLISExceptionsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbNLISExceptions.clsDtNLISExceptionsRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row: each property maps one column to a .NET type through the table's cached column
    ''' fields.
    ''' </summary>
    Friend Class clsDrNLISExceptions
        Inherits DataRow

        Private m_dtNLISExceptions As clsDbNLISExceptions.clsDtNLISExceptions

        ''' <summary>
        ''' Rows are only constructed by the table through NewRowFromBuilder, with a builder that
        ''' binds them to that table.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning table so each property can reach its column objects without a cast
            ' on every access.
            Me.m_dtNLISExceptions = CType(Me.Table, clsDbNLISExceptions.clsDtNLISExceptions)
        End Sub

        Public Property fldNLISExceptionID() As Long
            Get
                ' The CType throws when the column holds DBNull, as it does on a fresh row before
                ' the value is set.
                Return CType(Me(Me.m_dtNLISExceptions.fldNLISExceptionIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtNLISExceptions.fldNLISExceptionIDColumn) = value
            End Set
        End Property

        Public Property fldNLISExceptionType() As String
            Get
                Return CType(Me(Me.m_dtNLISExceptions.fldNLISExceptionTypeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISExceptions.fldNLISExceptionTypeColumn) = value
            End Set
        End Property

        Public Property fldNLISExceptionNLISID() As String
            Get
                Return CType(Me(Me.m_dtNLISExceptions.fldNLISExceptionNLISIDColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISExceptions.fldNLISExceptionNLISIDColumn) = value
            End Set
        End Property

        Public Property fldNLISExceptionRFID() As String
            Get
                Return CType(Me(Me.m_dtNLISExceptions.fldNLISExceptionRFIDColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISExceptions.fldNLISExceptionRFIDColumn) = value
            End Set
        End Property

        Public Property fldNLISExceptionStatusCode() As String
            Get
                Return CType(Me(Me.m_dtNLISExceptions.fldNLISExceptionStatusCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISExceptions.fldNLISExceptionStatusCodeColumn) = value
            End Set
        End Property

        Public Property fldNLISExceptionProgramCode() As String
            Get
                Return CType(Me(Me.m_dtNLISExceptions.fldNLISExceptionProgramCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtNLISExceptions.fldNLISExceptionProgramCodeColumn) = value
            End Set
        End Property

        Public Property fldNLISExceptionDate() As Date
            Get
                Return CType(Me(Me.m_dtNLISExceptions.fldNLISExceptionDateColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtNLISExceptions.fldNLISExceptionDateColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Immutable carrier for the typed row events: the affected row and the DataRowAction that
    ''' triggered the event.
    ''' </summary>
    Friend Class clsDtNLISExceptionsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDbNLISExceptions.clsDrNLISExceptions

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDbNLISExceptions.clsDrNLISExceptions, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDbNLISExceptions.clsDrNLISExceptions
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
''' Typed DataSet holding the single NLISExceptions table and handling its serialization.
''' </summary>
Friend Class clsDsNLISExceptions
    Inherits DataSet

    ''' <summary>
    ''' Cached reference to the typed table; InitVars sets it from Tables by name, and it is Nothing
    ''' when that table is absent.
    ''' </summary>
    Private dtNLISExceptions As clsDbNLISExceptions.clsDtNLISExceptions
    ''' <summary>
    ''' Kept in a private field because SchemaSerializationMode is overridden here, so Clone has to
    ''' copy it by hand.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    '***************************************************************************************
    '* SUB: New
    '* 
    '* DESCRIPTION: Default class contructor.  Initializes the dataset.
    '*
    '* PARAMETERS: 
    '* RETURNS:
    '****************************************************************************************/
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()

        ' BeginInit/EndInit bracket the setup; the schema handlers are attached after InitClass,
        ' so adding the table does not call SchemaChanged.
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()

    End Sub

    '***************************************************************************************
    '* SUB: New
    '* 
    '* DESCRIPTION: Serializable class contructor.
    '*
    '* PARAMETERS: info - SerializationInfo (see MSDN)
    '*             context - StreamingContext (see MSDN)
    '* RETURNS:
    '****************************************************************************************/
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The False argument tells the base constructor not to build the schema itself; the code
        ' below does that.
        MyBase.New(info, context, False)
        ' In the binary case only the table field is rebound (InitVars(False)) and the handlers
        ' attached; the XML schema path below is skipped.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The serialized schema arrives as an XML Schema string under the "XmlSchema" key.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)

        ' With IncludeSchema the schema is loaded into a plain DataSet first so the known table
        ' can be rebuilt as the typed table before anything is merged in.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ' When the schema has no NLISExceptions table nothing is added, and the cached table
            ' field later ends up Nothing.
            If (Not (ds.Tables("NLISExceptions")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbNLISExceptions.clsDtNLISExceptions(ds.Tables("NLISExceptions")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merging with MissingSchemaAction.Add brings in any further tables or columns from
            ' the schema that the typed table does not define.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Binds the table field and its cached columns now that the typed table exists.
            Me.InitVars()
        Else
            ' For ExcludeSchema the schema is read straight into this DataSet.
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the row data after the schema is in place, since the data needs the matching
        ' tables and columns.
        Me.GetSerializationData(info, context)

        ' Handlers are attached last so that building the schema above does not call
        ' SchemaChanged.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler

    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property NLISExceptions() As clsDbNLISExceptions.clsDtNLISExceptions
        Get
            ' Returns the cached field, which can be Nothing after the table has been removed or
            ' was not in the serialized schema.
            Return Me.dtNLISExceptions
        End Get
    End Property

    '***************************************************************************************
    '* PROPERTY: SchemaSerializationMode
    '*
    '* DESCRIPTION: Defines whether schema info is included when the DataSet is serialized
    '****************************************************************************************/
    <System.ComponentModel.Browsable(True), _
       System.ComponentModel.DesignerSerializationVisibilityAttribute( _
       System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal Value As Data.SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            ' Shadowed only to carry the Hidden designer attribute; it returns the base collection
            ' unchanged.
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
      Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    '***************************************************************************************
    '* SUB: InitializeDerivedDataSet
    '* 
    '* DESCRIPTION: Initializes the DataSet for any application specific code.
    '*
    '* PARAMETERS: None
    '* RETURNS:
    '****************************************************************************************/
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the typed table with InitClass; the schema handlers are not attached on this
        ' path.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    '***************************************************************************************
    '* FUNC: Clone
    '* 
    '* DESCRIPTION: Performs a clone and type initialization and returns the cloned DataSet
    '*
    '* PARAMETERS: None
    '* RETURNS: Cloned dataset
    '****************************************************************************************/
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        ' The base Clone copies the structure into a new instance, whose table field must then be
        ' rebound.
        Dim cln As clsDsNLISExceptions = CType(MyBase.Clone, clsDsNLISExceptions)
        cln.InitVars()
        ' The base Clone does not know the private mode field, so the mode is copied here.
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    '***************************************************************************************
    '* FUNC: ShouldSerializeTables
    '* 
    '* DESCRIPTION: Defines whether the tables order property should be persisted by either
    '                binary or XML serialization
    '*
    '* PARAMETERS: None
    '* RETURNS: Boolean - false
    '****************************************************************************************/
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Returning False keeps the designer from writing out the collection contents, which
        ' InitClass rebuilds at run time.
        Return False
    End Function


    '***************************************************************************************
    '* FUNC: ShouldSerializeRelations
    '* 
    '* DESCRIPTION: Defines whether the relations order property should be persisted by 
    '-              either binary or XML serialization
    '-
    '* PARAMETERS: None
    '* RETURNS: Boolean - false
    '****************************************************************************************/
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    '***************************************************************************************
    '* SUB: ReadXmlSerializable
    '* 
    '* DESCRIPTION: Uses XML serialization to read a DataSet in
    '-
    '* PARAMETERS: reader - XML stream to read in
    '* RETURNS: 
    '****************************************************************************************/
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' The reader is inspected to tell whether the XML carries an inline schema.
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the current tables first; otherwise adding a second table named
            ' NLISExceptions would fail on the duplicate name.
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ' The whole document, schema and data, is read into a plain DataSet and then moved
            ' over by the lines below.
            ds.ReadXml(reader)
            If (Not (ds.Tables("NLISExceptions")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbNLISExceptions.clsDtNLISExceptions(ds.Tables("NLISExceptions")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' The Merge copies the rows as well as any extra schema, so the typed table ends up
            ' with the data.
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an inline schema the XML is read directly into the existing typed structure,
            ' and InitVars then refreshes the cached references.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    '***************************************************************************************
    '* FUNC: GetSchemaSerializable
    '* 
    '* DESCRIPTION: Returns the schema of the dataaset in XMLSchema
    '*
    '* PARAMETERS: 
    '* RETURNS: XmlSchema
    '****************************************************************************************/
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        ' Writes the schema to a memory stream and parses it back, giving an XmlSchema object for
        ' the base serialization code and for GetTypedDataSetSchema.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinds the stream; without it the reader would start at the end and find nothing to
        ' parse.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars()
        ' Shorthand for the full rebind, covering the table field and its columns.
        Me.InitVars(True)
    End Sub

    '***************************************************************************************
    '* SUB: InitVars
    '* 
    '* DESCRIPTION:  Initialize global variables
    '*
    '* PARAMETERS: initTable - True also initializes the pointers to the table's columns
    '*                         False initializes only the pointer to the table
    '* RETURNS:
    '****************************************************************************************/
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        ' Looks the table up by name and casts it; if a plain DataTable with that name were
        ' present, the cast would throw.
        Me.dtNLISExceptions = CType(MyBase.Tables("NLISExceptions"), clsDbNLISExceptions.clsDtNLISExceptions)
        ' False is used by the binary deserialization path, where only the table field is rebound
        ' and the column lookup is skipped.
        If (initTable = True) Then
            If (Not (Me.dtNLISExceptions) Is Nothing) Then
                Me.dtNLISExceptions.InitVars()
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        ' Sets the DataSet name, namespace and constraint settings that appear in the written
        ' schema and XML, then creates and adds the typed table.
        Me.DataSetName = "NLISExceptions"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/NLISExceptions.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtNLISExceptions = New clsDbNLISExceptions.clsDtNLISExceptions()
        MyBase.Tables.Add(Me.dtNLISExceptions)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeNLISExceptions() As Boolean
        ' Returning False keeps the designer from persisting the NLISExceptions property.
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter: removing the typed table leaves the field set to Nothing by
        ' InitVars, so nothing keeps pointing at a table that is gone.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    '***************************************************************************************
    '* FUNC: GetTypedDataSetSchema
    '* 
    '* DESCRIPTION: Adds the schema definition of this dataset to the schema set
    '*
    '* PARAMETERS: XmlSchemaSet
    '* RETURNS: XmlSchemaComplexType
    '****************************************************************************************/
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Xml.Schema.XmlSchemaSet) As Xml.Schema.XmlSchemaComplexType
        ' A throwaway instance is made only to obtain this DataSet's namespace and schema.
        Dim ds As clsDsNLISExceptions = New clsDsNLISExceptions()
        Dim type As Xml.Schema.XmlSchemaComplexType = New Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Xml.Schema.XmlSchemaSequence = New Xml.Schema.XmlSchemaSequence()
        ' The returned complex type is a sequence with one wildcard element in this DataSet's
        ' namespace, so the real element definitions come from the schema placed in the set.
        Dim any As Xml.Schema.XmlSchemaAny = New Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Before adding, any schema already in the set with the same target namespace is compared
        ' byte by byte with this one, so an identical schema is not added twice.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As IO.MemoryStream = New IO.MemoryStream()
            Dim s2 As IO.MemoryStream = New IO.MemoryStream()
            Try
                Dim schema As Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext()
                    schema = CType(schemas.Current, Xml.Schema.XmlSchema)
                    ' Reuses one stream for each candidate; SetLength(0) drops the previous
                    ' candidate's bytes.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different lengths cannot match, so only equal-length ones are
                    ' compared byte by byte.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Each ReadByte advances both streams; for two 10-byte schemas that differ
                        ' at byte 4, the loop stops with s1.Position at 4, so the test below fails
                        ' and the next schema is tried.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' The position reaches the length only when every byte matched; the type
                        ' is then returned without adding a duplicate schema.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs on both the early return and the fall-through, so both streams are closed
                ' either way.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is new or no stored schema matched byte for byte.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Same signature as the delegate nested in the table class, declared again at DataSet level.
    ''' </summary>
    Public Delegate Sub NLISExceptionsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbNLISExceptions.clsDtNLISExceptionsRowChangeEventArgs)

End Class
