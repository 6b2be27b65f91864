' Filters an in-memory Group table by a set of SqlParameter values and copies the matching rows
' into a new table, using typed table, row and DataSet classes built on System.Data. The Param
' functions produce the parameters, and LookupDataTableFromTable turns each one into a DataTable
' filter clause named after the parameter without its '@'. The typed table keeps fields that point
' at its three columns, and the typed rows read and write through those fields. Those fields, and
' the dataset's dtGroup field, must be bound again through InitVars whenever columns or tables are
' rebuilt, as in Clone, deserialization, Merge and table removal.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbGroup

    '---------------------------------------------------------------------------------------
    ' procedure : LookupDataTableFromTable
    ' objective : Creates a datatable from a datatable by looking up entries.
    ' inputs    : dtTable - Datatable to select from
    '           : aspParams - Array of SqlParameter to select records on.
    '---------------------------------------------------------------------------------------
    '
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDbGroup.clsRalbetoDtGroup, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbGroup.clsRalbetoDtGroup

        ' Collects one "column = literal" clause per parameter; the clauses are joined with AND
        ' further down.
        Dim sLookupFields As New List(Of String)
        Dim Param As SqlParameter
        Dim drRows() As clsRalbetoDbGroup.clsRalbetoDrGroup
        Dim drRow As clsRalbetoDbGroup.clsRalbetoDrGroup
        Dim dtReturn As clsRalbetoDbGroup.clsRalbetoDtGroup

        ' Exceptions raised inside this Try, including the two thrown below, reach the generic
        ' Catch and come back wrapped in a single ApplicationException.
        Try
            dtReturn = New clsRalbetoDtGroup

            '-- Make up lookup filter expressions
            For Each Param In aspParams
                ' The column name is the parameter name minus its '@', so "@GroupID" filters on a
                ' column named GroupID, and the parameter names must match the table's column
                ' names.
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                Else
                    ' Order of tests matters: VB's IsNumeric returns True for numeric strings and
                    ' for Boolean values, so String and Boolean must be tested before IsNumeric.
                    ' Otherwise they would be written as bare numbers. Single quotes inside
                    ' strings are doubled, so "O'Neil" becomes GroupName = 'O''Neil'.
                    If TypeOf Param.Value Is String Then
                        sLookupFields.Add(Param.ParameterName.Substring(1) & " = '" & CType(Param.Value, String).Replace("'", "''") & "'")
                    ElseIf TypeOf Param.Value Is Boolean Then
                        ' VB turns the Boolean into "True" or "False", giving a clause such as
                        ' GroupActive = 'True' that the expression engine compares with the
                        ' Boolean column.
                        sLookupFields.Add(Param.ParameterName.Substring(1) & " = '" & CType(Param.Value, Boolean) & "'")
                    ElseIf TypeOf Param.Value Is DateTime Then
                        ' Date literals in a DataTable filter go between '#' signs, and the
                        ' invariant format keeps the text the same whatever the current culture,
                        ' e.g. #03/07/2024 14:05:00.0000000#.
                        sLookupFields.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, Param.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", Param.Value))
                    ElseIf IsNumeric(Param.Value) Then
                        ' The invariant number format keeps '.' as the decimal separator, so 2.5
                        ' is written as Amount = 2.5 rather than with a culture comma.
                        sLookupFields.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, Param.ParameterName.Substring(1) & " = {0}", Param.Value))
                    ElseIf TypeOf Param.Value Is Guid Then
                        sLookupFields.Add(Param.ParameterName.Substring(1) & " = '" & Param.Value.ToString & "'")
                    Else
                        ' Any other value type, including DBNull, is rejected, naming the type and
                        ' the field.
                        Throw New ApplicationException("Cannot select by data type '" & Param.Value.GetType.ToString & "' on field [" & Param.ParameterName.Substring(1) & "]")
                    End If
                End If
            Next

            '-- Now return result
            drRows = dtTable.Select(String.Join(" AND ", sLookupFields.ToArray))
            ' With ParamGroupID(5) and ParamGroupName("A") the filter is "GroupID = 5 AND
            ' GroupName = 'A'". With no parameters the filter is empty, and Select then returns
            ' every row.
            If Not drRows Is Nothing Then
                For Each drRow In drRows
                    ' ImportRow copies each row's values and row state into dtReturn, which has
                    ' the same three columns from InitClass, so the source table is left
                    ' unchanged.
                    dtReturn.ImportRow(drRow)
                Next drRow
            End If

        Catch threadEx As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not hidden inside the wrapping
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.LookupDataTableFromTable: Error filtering data in table ""Group"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

#Region "Param Functions"

    ''' <summary>
    ''' Each Param function gives a parameter whose name, minus '@', is the Group column it targets.
    ''' This makes it usable both with SQL commands and with LookupDataTableFromTable.
    ''' </summary>
    Friend Shared Function ParamGroupID(ByVal intGroupID As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@GroupID", .SqlDbType = SqlDbType.Int, .Value = intGroupID}
    End Function

    Friend Shared Function ParamGroupName(ByVal strGroupName As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@GroupName", .SqlDbType = SqlDbType.VarChar, .Value = strGroupName}
    End Function

    Friend Shared Function LikeParamGroupName(ByVal strGroupName As String) As SqlParameter
        ' For a SQL LIKE contains-search, a literal '%', '_' or '[' is bracketed for SQL Server,
        ' e.g. "50%" becomes "%50[%]%". LookupDataTableFromTable would compare this text with
        ' '=', wildcards included. A Nothing strGroupName throws on Replace.
        Return New SqlParameter() With {.ParameterName = "@GroupName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strGroupName) & "%"}
    End Function

    ''' <summary>
    ''' The Bit type matches the Boolean GroupActive column; the lookup writes this value as 'True'
    ''' or 'False'.
    ''' </summary>
    Friend Shared Function ParamGroupActive(ByVal blnGroupActive As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@GroupActive", .SqlDbType = SqlDbType.Bit, .Value = blnGroupActive}
    End Function

#End Region

    '=======================================================================================
    ' Group data table class
    '=======================================================================================
    '
    Friend Class clsRalbetoDtGroup
        Inherits System.Data.TypedTableBase(Of clsRalbetoDrGroup)

        ''' <summary>
        ''' These column fields are filled by InitClass for a new table, or by InitVars when the
        ''' columns already exist. The typed row properties go through them, so they must never be
        ''' left pointing at another table's columns.
        ''' </summary>
        Private m_dcGroupID As DataColumn
        Private m_dcGroupName As DataColumn
        Private m_dcGroupActive As DataColumn

        Public Sub New()
            MyBase.New()
            ' The name "Group" is the key the typed dataset uses in Tables("Group") and in
            ' deserialization.
            Me.TableName = "Group"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Used during deserialization to wrap an untyped "Group" table. Only table-level settings
        ''' are copied here, and no columns are created. Columns arrive later through Merge, after
        ''' which InitVars binds the fields. table.DataSet is read directly, so the source table
        ''' must belong to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' Settings are copied only where the table differs from its DataSet, so values
            ' inherited from the dataset stay inherited.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Me.Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' points the column fields at them by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        '-- Public properties

        Public ReadOnly Property GroupIDColumn() As DataColumn
            Get
                GroupIDColumn = m_dcGroupID
            End Get
        End Property

        Public ReadOnly Property GroupNameColumn() As DataColumn
            Get
                GroupNameColumn = m_dcGroupName
            End Get
        End Property

        Public ReadOnly Property GroupActiveColumn() As DataColumn
            Get
                GroupActiveColumn = m_dcGroupActive
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Count = Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the untyped row at the index to the typed row; an index outside 0..Count-1 throws
        ''' from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrGroup
            Get
                Return CType(Me.Rows(index), clsRalbetoDrGroup)
            End Get
        End Property


        ' EVENTS
        ' Group row events
        Public Event GroupRowChanging As GroupRowChangeEventHandler
        Public Event GroupRowChanged As GroupRowChangeEventHandler
        Public Event GroupRowDeleting As GroupRowChangeEventHandler
        Public Event GroupRowDeleted As GroupRowChangeEventHandler

        '-- Methods

        Public Overloads Sub AddGroupRow(ByVal row As clsRalbetoDrGroup)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' ItemArray values go in column order, so the order GroupID, GroupName, GroupActive must
        ''' match the order InitClass adds the columns. Every column disallows DBNull, so a Nothing
        ''' GroupName makes Rows.Add throw.
        ''' </summary>
        Public Overloads Function AddGroupRow(ByVal GroupID As Integer, ByVal GroupName As String, ByVal GroupActive As Boolean) As clsRalbetoDrGroup
            Dim rowGroupRow As clsRalbetoDrGroup = CType(Me.NewRow, clsRalbetoDrGroup)
            Dim columnValuesArray() As Object = New Object() {GroupID, GroupName, GroupActive}
            rowGroupRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowGroupRow)
            Return rowGroupRow
        End Function

        ''' <summary>
        ''' After the base clone, InitVars rebinds the column fields by name to the clone's own
        ''' Columns collection.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtGroup = CType(MyBase.Clone, clsRalbetoDtGroup)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base class calls this when it needs a fresh instance, such as in Clone, so copies
        ''' stay typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtGroup()
        End Function

        ''' <summary>
        ''' Columns are looked up by name, so the field-name constants must match those used in
        ''' InitClass. A missing column leaves the field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcGroupID = MyBase.Columns(FieldNameGroupID)
            Me.m_dcGroupName = MyBase.Columns(FieldNameGroupName)
            Me.m_dcGroupActive = MyBase.Columns(FieldNameGroupActive)
        End Sub

        ''' <summary>
        ''' All three columns disallow DBNull, so each row must supply an ID, a name and an active
        ''' flag before it is added.
        ''' </summary>
        Private Sub InitClass()
            ' -- Create column
            Me.m_dcGroupID = New DataColumn(FieldNameGroupID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcGroupID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcGroupID)

            Me.m_dcGroupName = New DataColumn(FieldNameGroupName, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcGroupName.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcGroupName)

            Me.m_dcGroupActive = New DataColumn(FieldNameGroupActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcGroupActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcGroupActive)

        End Sub

        Public Function NewGroupRow() As clsRalbetoDrGroup
            Return CType(Me.NewRow, clsRalbetoDrGroup)
        End Function

        ''' <summary>
        ''' NewRow goes through this override, so every row this table creates is a
        ''' clsRalbetoDrGroup. The cast in the row constructor relies on that.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrGroup(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrGroup)
        End Function

        ''' <summary>
        ''' The base handler runs first so the standard DataTable events still fire. The typed event
        ''' is raised only when a handler is attached; GroupRowChangedEvent is VB's hidden backing
        ''' field of the event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.GroupRowChangedEvent) Is Nothing) Then
                RaiseEvent GroupRowChanged(Me, New clsRalbetoDtGroupRowChangeEventArgs(CType(e.Row, clsRalbetoDrGroup), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The same pattern as OnRowChanged: the base handler first, then the typed
        ''' GroupRowChanging when a handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.GroupRowChangingEvent) Is Nothing) Then
                RaiseEvent GroupRowChanging(Me, New clsRalbetoDtGroupRowChangeEventArgs(CType(e.Row, clsRalbetoDrGroup), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The same pattern for deletions, raising GroupRowDeleted after the base handler.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.GroupRowDeletedEvent) Is Nothing) Then
                RaiseEvent GroupRowDeleted(Me, New clsRalbetoDtGroupRowChangeEventArgs(CType(e.Row, clsRalbetoDrGroup), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The same pattern, raising GroupRowDeleting before the row is removed.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.GroupRowDeletingEvent) Is Nothing) Then
                RaiseEvent GroupRowDeleting(Me, New clsRalbetoDtGroupRowChangeEventArgs(CType(e.Row, clsRalbetoDrGroup), e.Action))
            End If
        End Sub

        Public Sub RemoveGroupRow(ByVal row As clsRalbetoDrGroup)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub GroupRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtGroupRowChangeEventArgs)

    End Class

    '=======================================================================================
    ' Group data row class
    '=======================================================================================
    '
    Friend Class clsRalbetoDrGroup
        Inherits System.Data.DataRow

        Private m_dtGroup As clsRalbetoDtGroup

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Rows are built only through NewRowFromBuilder, so Table is always clsRalbetoDtGroup, and
            ' the cached table supplies the column objects.
            Me.m_dtGroup = CType(Me.Table, clsRalbetoDtGroup)
        End Sub

        '-- Properties

        Public Property GroupID() As Integer
            Get
                ' The value is read through the cached table's column object, not by name. CType
                ' converts the stored Object back to the property type.
                Return CType(Me(Me.m_dtGroup.GroupIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtGroup.GroupIDColumn) = value
            End Set
        End Property

        Public Property GroupName() As String
            Get
                Return CType(Me(Me.m_dtGroup.GroupNameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtGroup.GroupNameColumn) = value
            End Set
        End Property

        Public Property GroupActive() As Boolean
            Get
                Return CType(Me(Me.m_dtGroup.GroupActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtGroup.GroupActiveColumn) = value
            End Set
        End Property

    End Class

    '=======================================================================================
    ' Group data event args class
    '=======================================================================================
    '
    Friend Class clsRalbetoDtGroupRowChangeEventArgs
        Inherits System.EventArgs

        ''' <summary>
        ''' Immutable after construction: the row and action are set once and exposed read-only.
        ''' </summary>
        Private eventRow As clsRalbetoDrGroup
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrGroup, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ' -- Properties

        Public ReadOnly Property Row() As clsRalbetoDrGroup
            Get
                Row = Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Action = Me.eventAction
            End Get
        End Property

    End Class

End Class

'=======================================================================================
' Group dataset class
'=======================================================================================
'
Friend Class clsRalbetoDsGroup
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Points at the table named "Group" in Tables. It is rebound by InitVars and is Nothing if
    ''' that table is absent.
    ''' </summary>
    Private dtGroup As clsRalbetoDbGroup.clsRalbetoDtGroup

    <DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        ' Handlers are attached only after InitClass has added the table, so building the schema
        ' does not call InitVars.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        ' For binary data the base constructor has already rebuilt the tables. InitVars(False)
        ' only binds dtGroup and leaves the table's column fields as its own serialization
        ' constructor set them.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With an embedded schema, an untyped dataset reads it first. Its Group table is wrapped
        ' in the typed class, the dataset settings are copied, and Merge with
        ' MissingSchemaAction.Add brings in the columns before InitVars binds them.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Data.DataSet = New Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Group")) Is Nothing) Then
                Me.Tables.Add(New clsRalbetoDbGroup.clsRalbetoDtGroup(ds.Tables("Group")))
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
            ' Without an embedded schema, the schema string is read straight into this dataset.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded only after the schema is in place, and the change handlers are
        ' attached last, as in the default constructor.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ' -- Properties

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Group() As clsRalbetoDbGroup.clsRalbetoDtGroup
        Get
            Return Me.dtGroup
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(True), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal value As System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to IncludeSchema; Clone copies it across, and InitClass sets it again.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ' -- METHODS
    <DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the standard Group schema through InitClass when the base class builds a
        ' derived instance.
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <DebuggerStepThrough()> _
    Public Overrides Function Clone() As Data.DataSet
        ' InitVars binds the clone's fields to its own table and columns. The serialization mode
        ' is copied by hand because it lives in a field of this class.
        Dim cln As clsRalbetoDsGroup = CType(MyBase.Clone, clsRalbetoDsGroup)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False keeps the designer from serializing Tables and Relations as code.
    ''' </summary>
    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        ' Reset clears the current tables before the XML is loaded into an untyped dataset. The
        ' rest follows the same wrap, copy, Merge and InitVars sequence as the deserialization
        ' constructor.
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As Data.DataSet = New Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Group")) Is Nothing) Then
                Me.Tables.Add(New clsRalbetoDbGroup.clsRalbetoDtGroup(ds.Tables("Group")))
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
            ' Without an embedded schema the XML is read into the existing typed table, and
            ' InitVars then refreshes the fields.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New Xml.XmlTextWriter(stream, Nothing))
        ' The stream must be rewound after writing, or XmlSchema.Read would start at the end and
        ' find nothing.
        stream.Position = 0
        Return Xml.Schema.XmlSchema.Read(New Xml.XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> _
    Friend Sub InitVars()
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()> _
    Friend Sub InitVars(ByVal initTable As Boolean)
        Me.dtGroup = CType(Me.Tables("Group"), clsRalbetoDbGroup.clsRalbetoDtGroup)
        If (initTable = True) Then
            If (Not (Me.dtGroup) Is Nothing) Then
                Me.dtGroup.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "Group"
        Me.Prefix = ""
        ' This namespace is also the one GetTypedDataSetSchema uses for its xs:any wildcard and
        ' its schema comparison.
        Me.Namespace = "http://tempuri.org/Group.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtGroup = New clsRalbetoDbGroup.clsRalbetoDtGroup()
        Me.Tables.Add(Me.dtGroup)
    End Sub

    <DebuggerStepThrough()> _
    Private Function ShouldSerializeGroup() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter here: InitVars rebinds dtGroup, so the Group property returns
        ' Nothing once the table has been removed.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Xml.Schema.XmlSchemaSet) As Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsGroup = New clsRalbetoDsGroup()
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
                    ' Each candidate schema is written into a reused stream. Truncating it first
                    ' means a longer earlier schema leaves no trailing bytes.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Lengths are compared first, since schemas of different sizes cannot match.
                    ' Equal lengths are then compared byte by byte.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' The loop reached the end of s1 only if every byte matched. The schema is
                        ' already present, so it returns without adding a duplicate.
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
        ' No identical schema was found, so the dataset schema is registered before the wrapper
        ' type is returned.
        xs.Add(dsSchema)
        Return type
    End Function

    Public Delegate Sub GroupRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbGroup.clsRalbetoDtGroupRowChangeEventArgs)

End Class
