' Defines an in-memory employee table with fourteen typed columns, a row type whose properties
' read and write those columns, the event arguments that carry a changed row, and a DataSet that
' owns one such table. The table creates its columns in InitClass and caches them in fields.
' InitVars reloads those fields from the column collection whenever the table is cloned or
' rebuilt, and the row's properties reach the columns through them. The DataSet creates the table
' when it is constructed and keeps its own typed field in step after schema removals, clones and
' deserialization. It can also publish its XML schema into a schema set, skipping a byte-identical
' copy already present.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Diagnostics.CodeAnalysis
Imports System.Xml
Imports System.IO
Partial Friend NotInheritable Class clsRalbetoDbEmployee

    Partial Friend Class clsRalbetoDtEmployee
        Inherits TypedTableBase(Of clsRalbetoDrEmployee)

        ''' <summary>
        ''' Raised from OnRowDeleted after the base class has handled the deletion. Handlers receive
        ''' the row as clsRalbetoDrEmployee together with the DataRowAction.
        ''' </summary>
        Public Event EmployeeRowDeleted As EmployeeRowChangeEventHandler

        ''' <summary>
        ''' Signature for the typed row events of this table. The event arguments already carry the
        ''' typed row, so handlers need no cast.
        ''' </summary>
        Public Delegate Sub EmployeeRowChangeEventHandler(sender As Object, e As clsRalbetoDtEmployeeRowChangeEventArgs)

        ''' <summary>
        ''' Adds a row created by NewEmployeeRow or NewRow of this table. The base collection throws
        ''' for a row that belongs to another table or has already been added.
        ''' </summary>
        Public Sub AddEmployeeRow(row As clsRalbetoDrEmployee)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds a row and fills it by position, so the parameter order here must match the column
        ''' order created in InitClass. Index 0 goes to EmployeeID, indexes 10 and 11 to the two
        ''' byte-array columns, and index 13 to EmployeePassword.
        ''' </summary>
        Public Function AddEmployeeRow(EmployeeID As Integer, EmployeeFirstName As String, EmployeeLastName As String, EmployeePhone As String, EmployeePositionID As Integer, EmployeeNote As String, EmployeeInactive As Boolean, EmployeeDomainUser As String, EmployeeMaster As Boolean, SecurityLevelID As Integer, EmployeePasswordHash As Byte(), EmployeePasswordSalt As Byte(), EmployeeCode As Integer, EmployeePassword As String) As clsRalbetoDrEmployee
            ' NewRow goes through NewRowFromBuilder, so the result is always a
            ' clsRalbetoDrEmployee and the cast cannot fail.
            Dim EmployeeRow As clsRalbetoDrEmployee = CType(Me.NewRow, clsRalbetoDrEmployee)
            Dim columnValuesArray As Object() = New Object() {EmployeeID, EmployeeFirstName, EmployeeLastName, EmployeePhone, EmployeePositionID, EmployeeNote, EmployeeInactive, EmployeeDomainUser, EmployeeMaster, SecurityLevelID, EmployeePasswordHash, EmployeePasswordSalt, EmployeeCode, EmployeePassword}
            ' ItemArray assigns values by position and converts each one to its column's type. A
            ' value that does not fit the column's type throws here, before the row is added.
            EmployeeRow.ItemArray = columnValuesArray
            ' Adding the row is the point where the column rules are checked. The first seven
            ' columns do not accept DBNull.
            Me.Rows.Add(EmployeeRow)
            Return EmployeeRow
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new instance obtained from CreateInstance.
        ''' InitVars then binds the cached column fields to the columns the clone actually holds,
        ''' not to the source table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtEmployee = CType(MyBase.Clone, clsRalbetoDtEmployee)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base class calls this whenever it needs a fresh table of this type, for example in
        ''' Clone, so copies stay clsRalbetoDtEmployee.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtEmployee
        End Function

        ''' <summary>
        ''' Reloads each cached column field by looking the column up by name. A name missing from
        ''' the collection leaves its field Nothing. Called after Clone and by the DataSet's
        ''' InitVars.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcEmployeeID = Me.Columns(FieldNameEmployeeID)
            Me.m_dcEmployeeFirstName = Me.Columns(FieldNameEmployeeFirstName)
            Me.m_dcEmployeeLastName = Me.Columns(FieldNameEmployeeLastName)
            Me.m_dcEmployeePhone = Me.Columns(FieldNameEmployeePhone)
            Me.m_dcEmployeePositionID = Me.Columns(FieldNameEmployeePositionID)
            Me.m_dcEmployeeNote = Me.Columns(FieldNameEmployeeNote)
            Me.m_dcEmployeeInactive = Me.Columns(FieldNameEmployeeInactive)
            Me.m_dcEmployeeDomainUser = Me.Columns(FieldNameEmployeeDomainUser)
            Me.m_dcEmployeeMaster = Me.Columns(FieldNameEmployeeMaster)
            Me.m_dcSecurityLevelID = Me.Columns(FieldNameSecurityLevelID)
            Me.m_dcEmployeePasswordHash = Me.Columns(FieldNameEmployeePasswordHash)
            Me.m_dcEmployeePasswordSalt = Me.Columns(FieldNameEmployeePasswordSalt)
            Me.m_dcEmployeeCode = Me.Columns(FieldNameEmployeeCode)
            Me.m_dcEmployeePassword = Me.Columns(FieldNameEmployeePassword)
        End Sub

        ''' <summary>
        ''' Creates the fourteen columns in a fixed order, which AddEmployeeRow relies on for its
        ''' positional ItemArray. The first seven (EmployeeID through EmployeeInactive) reject
        ''' DBNull and the last seven accept it. That split is why only the last seven have IsNull
        ''' and SetNull helpers on the row.
        ''' </summary>
        Private Sub InitClass()
            ' MappingType.Element writes the column as an XML element rather than an attribute
            ' when the table is written to or read from XML.
            Me.m_dcEmployeeID = New DataColumn(FieldNameEmployeeID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcEmployeeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcEmployeeID)
            Me.m_dcEmployeeFirstName = New DataColumn(FieldNameEmployeeFirstName, GetType(String), Nothing, MappingType.Element)
            Me.m_dcEmployeeFirstName.AllowDBNull = False
            Me.Columns.Add(Me.m_dcEmployeeFirstName)
            Me.m_dcEmployeeLastName = New DataColumn(FieldNameEmployeeLastName, GetType(String), Nothing, MappingType.Element)
            Me.m_dcEmployeeLastName.AllowDBNull = False
            Me.Columns.Add(Me.m_dcEmployeeLastName)
            Me.m_dcEmployeePhone = New DataColumn(FieldNameEmployeePhone, GetType(String), Nothing, MappingType.Element)
            Me.m_dcEmployeePhone.AllowDBNull = False
            Me.Columns.Add(Me.m_dcEmployeePhone)
            Me.m_dcEmployeePositionID = New DataColumn(FieldNameEmployeePositionID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcEmployeePositionID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcEmployeePositionID)
            Me.m_dcEmployeeNote = New DataColumn(FieldNameEmployeeNote, GetType(String), Nothing, MappingType.Element)
            Me.m_dcEmployeeNote.AllowDBNull = False
            Me.Columns.Add(Me.m_dcEmployeeNote)
            Me.m_dcEmployeeInactive = New DataColumn(FieldNameEmployeeInactive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcEmployeeInactive.AllowDBNull = False
            Me.Columns.Add(Me.m_dcEmployeeInactive)
            Me.m_dcEmployeeDomainUser = New DataColumn(FieldNameEmployeeDomainUser, GetType(String), Nothing, MappingType.Element)
            ' From here on every column allows DBNull, so a row may leave these values unset.
            Me.m_dcEmployeeDomainUser.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEmployeeDomainUser)
            Me.m_dcEmployeeMaster = New DataColumn(FieldNameEmployeeMaster, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcEmployeeMaster.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEmployeeMaster)
            Me.m_dcSecurityLevelID = New DataColumn(FieldNameSecurityLevelID, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcSecurityLevelID.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSecurityLevelID)
            Me.m_dcEmployeePasswordHash = New DataColumn(FieldNameEmployeePasswordHash, GetType(Byte()), Nothing, MappingType.Element)
            Me.m_dcEmployeePasswordHash.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEmployeePasswordHash)
            Me.m_dcEmployeePasswordSalt = New DataColumn(FieldNameEmployeePasswordSalt, GetType(Byte()), Nothing, MappingType.Element)
            Me.m_dcEmployeePasswordSalt.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEmployeePasswordSalt)
            Me.m_dcEmployeeCode = New DataColumn(FieldNameEmployeeCode, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcEmployeeCode.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEmployeeCode)
            Me.m_dcEmployeePassword = New DataColumn(FieldNameEmployeePassword, GetType(String), Nothing, MappingType.Element)
            Me.m_dcEmployeePassword.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEmployeePassword)
        End Sub

        ''' <summary>
        ''' Returns a detached row that must be passed to AddEmployeeRow before it belongs to the
        ''' table. No column sets a DefaultValue, so every column starts as DBNull until it is
        ''' assigned.
        ''' </summary>
        Public Function NewEmployeeRow() As clsRalbetoDrEmployee
            Return CType(Me.NewRow, clsRalbetoDrEmployee)
        End Function

        ''' <summary>
        ''' The base class calls this to create every row, which is how rows from NewRow, from
        ''' adding values or from loading become clsRalbetoDrEmployee.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrEmployee(builder)
        End Function

        ''' <summary>
        ''' Tells the base class the row type, which it uses when building arrays of rows, such as
        ''' the results of Select.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(clsRalbetoDrEmployee)
        End Function

        ''' <summary>
        ''' The base class raises its untyped RowChanged event first. The typed event is raised only
        ''' when it has handlers, so no event arguments are created when nobody listens. The other
        ''' three overrides below follow the same order.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not Me.EmployeeRowChangedEvent Is Nothing) Then
                ' This cast cannot fail, because every row of this table is created by
                ' NewRowFromBuilder.
                RaiseEvent EmployeeRowChanged(Me, New clsRalbetoDtEmployeeRowChangeEventArgs(CType(e.Row, clsRalbetoDrEmployee), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.EmployeeRowChangingEvent Is Nothing) Then
                RaiseEvent EmployeeRowChanging(Me, New clsRalbetoDtEmployeeRowChangeEventArgs(CType(e.Row, clsRalbetoDrEmployee), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' After a delete, e.Row is the deleted row. Reading its current values from a handler
        ''' throws DeletedRowInaccessibleException, so handlers must read the Original version
        ''' instead.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.EmployeeRowDeletedEvent Is Nothing) Then
                RaiseEvent EmployeeRowDeleted(Me, New clsRalbetoDtEmployeeRowChangeEventArgs(CType(e.Row, clsRalbetoDrEmployee), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.EmployeeRowDeletingEvent Is Nothing) Then
                RaiseEvent EmployeeRowDeleting(Me, New clsRalbetoDtEmployeeRowChangeEventArgs(CType(e.Row, clsRalbetoDrEmployee), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Remove deletes the row and detaches it at once, unlike Delete, which only marks it. No
        ''' deleted row is left behind to be reported as a change.
        ''' </summary>
        Public Sub RemoveEmployeeRow(row As clsRalbetoDrEmployee)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' This is a typed row whose properties read and write the columns of clsRalbetoDtEmployee.
    ''' </summary>
    Friend Class clsRalbetoDrEmployee
        Inherits DataRow

        ''' <summary>
        ''' The owning table, cached once in the constructor. Every property uses it to reach the
        ''' typed column objects.
        ''' </summary>
        Private m_dtEmployee As clsRalbetoDtEmployee

        ''' <summary>
        ''' Called through the table's NewRowFromBuilder. The builder ties the row to its table, so
        ''' Table is already set when the cast runs.
        ''' </summary>
        Friend Sub New(rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtEmployee = CType(Me.Table, clsRalbetoDtEmployee)
        End Sub

        Public Property EmployeeID As Integer
            Get
                ' Required column, so there is no Try here. On a fresh row that has not been
                ' filled, the value is still DBNull and CType throws InvalidCastException.
                Return CType(Me(Me.m_dtEmployee.EmployeeIDColumn), Integer)
            End Get
            Set(value As Integer)
                Me(Me.m_dtEmployee.EmployeeIDColumn) = value
            End Set
        End Property

        Public Property EmployeeFirstName As String
            Get
                Return CType(Me(Me.m_dtEmployee.EmployeeFirstNameColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtEmployee.EmployeeFirstNameColumn) = value
            End Set
        End Property

        Public Property EmployeeLastName As String
            Get
                Return CType(Me(Me.m_dtEmployee.EmployeeLastNameColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtEmployee.EmployeeLastNameColumn) = value
            End Set
        End Property

        Public Property EmployeePhone As String
            Get
                Return CType(Me(Me.m_dtEmployee.EmployeePhoneColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtEmployee.EmployeePhoneColumn) = value
            End Set
        End Property

        Public Property EmployeePositionID As Integer
            Get
                Return CType(Me(Me.m_dtEmployee.EmployeePositionIDColumn), Integer)
            End Get
            Set(value As Integer)
                Me(Me.m_dtEmployee.EmployeePositionIDColumn) = value
            End Set
        End Property

        Public Property EmployeeNote As String
            Get
                Return CType(Me(Me.m_dtEmployee.EmployeeNoteColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtEmployee.EmployeeNoteColumn) = value
            End Set
        End Property

        Public Property EmployeeInactive As Boolean
            Get
                Return CType(Me(Me.m_dtEmployee.EmployeeInactiveColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(Me.m_dtEmployee.EmployeeInactiveColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable column: reading DBNull throws StrongTypingException wrapping the
        ''' InvalidCastException. Callers should test IsEmployeeDomainUserNull first. The six
        ''' nullable properties below follow the same pattern.
        ''' </summary>
        Public Property EmployeeDomainUser As String
            Get
                Try
                    Return CType(Me(Me.m_dtEmployee.EmployeeDomainUserColumn), String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'EmployeeDomainUser' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtEmployee.EmployeeDomainUserColumn) = value
            End Set
        End Property

        Public Function IsEmployeeDomainUserNull() As Boolean
            Return Me.IsNull(Me.m_dtEmployee.EmployeeDomainUserColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull, after which IsEmployeeDomainUserNull returns True and the getter throws.
        ''' </summary>
        Public Sub SetEmployeeDomainUserNull()
            Me(Me.m_dtEmployee.EmployeeDomainUserColumn) = Convert.DBNull
        End Sub

        Public Property EmployeeMaster As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtEmployee.EmployeeMasterColumn), Boolean)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'EmployeeMaster' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(value As Boolean)
                Me(Me.m_dtEmployee.EmployeeMasterColumn) = value
            End Set
        End Property

        Public Function IsEmployeeMasterNull() As Boolean
            Return Me.IsNull(Me.m_dtEmployee.EmployeeMasterColumn)
        End Function

        Public Sub SetEmployeeMasterNull()
            Me(Me.m_dtEmployee.EmployeeMasterColumn) = Convert.DBNull
        End Sub

        Public Property SecurityLevelID As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtEmployee.SecurityLevelIDColumn), Integer)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SecurityLevelID' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(value As Integer)
                Me(Me.m_dtEmployee.SecurityLevelIDColumn) = value
            End Set
        End Property

        Public Function IsSecurityLevelIDNull() As Boolean
            Return Me.IsNull(Me.m_dtEmployee.SecurityLevelIDColumn)
        End Function

        Public Sub SetSecurityLevelIDNull()
            Me(Me.m_dtEmployee.SecurityLevelIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' For example, a row whose hash column is DBNull returns True from
        ''' IsEmployeePasswordHashNull but throws StrongTypingException when this property is read.
        ''' </summary>
        Public Property EmployeePasswordHash As Byte()
            Get
                Try
                    Return CType(Me(Me.m_dtEmployee.EmployeePasswordHashColumn), Byte())
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'EmployeePasswordHash' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(value As Byte())
                Me(Me.m_dtEmployee.EmployeePasswordHashColumn) = value
            End Set
        End Property

        Public Function IsEmployeePasswordHashNull() As Boolean
            Return Me.IsNull(Me.m_dtEmployee.EmployeePasswordHashColumn)
        End Function

        Public Sub SetEmployeePasswordHashNull()
            Me(Me.m_dtEmployee.EmployeePasswordHashColumn) = Convert.DBNull
        End Sub

        Public Property EmployeePasswordSalt As Byte()
            Get
                Try
                    Return CType(Me(Me.m_dtEmployee.EmployeePasswordSaltColumn), Byte())
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'EmployeePasswordSalt' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(value As Byte())
                Me(Me.m_dtEmployee.EmployeePasswordSaltColumn) = value
            End Set
        End Property

        Public Function IsEmployeePasswordSaltNull() As Boolean
            Return Me.IsNull(Me.m_dtEmployee.EmployeePasswordSaltColumn)
        End Function

        Public Sub SetEmployeePasswordSaltNull()
            Me(Me.m_dtEmployee.EmployeePasswordSaltColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer but nullable, unlike EmployeeID. The getter has no value to return for DBNull,
        ''' so it throws instead.
        ''' </summary>
        Public Property EmployeeCode As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtEmployee.EmployeeCodeColumn), Integer)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'EmployeeCode' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(value As Integer)
                Me(Me.m_dtEmployee.EmployeeCodeColumn) = value
            End Set
        End Property

        Public Function IsEmployeeCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtEmployee.EmployeeCodeColumn)
        End Function

        Public Sub SetEmployeeCodeNull()
            Me(Me.m_dtEmployee.EmployeeCodeColumn) = Convert.DBNull
        End Sub

        Public Property EmployeePassword As String
            Get
                Try
                    Return CType(Me(Me.m_dtEmployee.EmployeePasswordColumn), String)
                Catch ex As InvalidCastException
                    Throw New StrongTypingException("The value for column 'EmployeePassword' in table 'dtDataTable' is DBNull.", ex)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtEmployee.EmployeePasswordColumn) = value
            End Set
        End Property

        Public Function IsEmployeePasswordNull() As Boolean
            Return Me.IsNull(Me.m_dtEmployee.EmployeePasswordColumn)
        End Function

        Public Sub SetEmployeePasswordNull()
            Me(Me.m_dtEmployee.EmployeePasswordColumn) = Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries a typed row event. Both values are fixed in the constructor and exposed read-only.
    ''' </summary>
    Friend Class clsRalbetoDtEmployeeRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrEmployee
        Private eventAction As DataRowAction

        Public Sub New(row As clsRalbetoDrEmployee, action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row As clsRalbetoDrEmployee
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The action reported by the base class for this change, such as Add, Change, Delete or
        ''' Commit.
        ''' </summary>
        Public ReadOnly Property Action As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class

''' <summary>
''' DataSet holding the single employee table. The field dtEmployee is the typed handle to that
''' table and is refreshed through InitVars whenever the table collection may have changed.
''' </summary>
Friend Class clsRalbetoDsEmployee
    Inherits System.Data.DataSet

    Private dtEmployee As clsRalbetoDbEmployee.clsRalbetoDtEmployee
    ''' <summary>
    ''' Backing field for the overridden SchemaSerializationMode. It starts as IncludeSchema, which
    ''' InitClass also sets.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' Builds the schema inside BeginInit/EndInit, then subscribes SchemaChanged to both
    ''' collections so that removing the table resets the typed field. The handlers are attached
    ''' after InitClass, so adding the table here does not reach them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. False tells the base not to build the schema itself. On the
    ''' binary path, InitVars(False) binds only the dataset field and the handlers are attached.
    ''' Otherwise the schema is rebuilt from the XML text stored under "XmlSchema".
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With an included schema, the schema is first loaded into a plain DataSet so its Employee
        ' table can be wrapped in the typed table class. The dataset-level settings are copied,
        ' and Merge with MissingSchemaAction.Add brings over any other tables and relations the
        ' schema defines.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            ' Only a table named "Employee" is wrapped. If the schema has none, InitVars leaves
            ' dtEmployee Nothing.
            If (Not (ds.Tables("Employee")) Is Nothing) Then
                Me.Tables.Add(New clsRalbetoDbEmployee.clsRalbetoDtEmployee(ds.Tables("Employee")))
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
            ' When the schema is excluded, it is read straight into this instance.
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the row data from the serialization info. This must come after the schema is in
        ' place, so the rows find their columns.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Typed access to the employee table. It is Nothing after the table has been removed, or when
    ''' a deserialized schema held no "Employee" table.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Employee As clsRalbetoDbEmployee.clsRalbetoDtEmployee
        Get
            Return Me.dtEmployee
        End Get
    End Property

    ''' <summary>
    ''' Overridden so the mode is kept in this class's own field. Clone copies it explicitly.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(value As SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designer serialization, because the tables come from InitClass rather than from
    ''' written-out code.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' The base class calls this when it needs the typed schema built, repeating the constructor's
    ''' InitClass inside BeginInit/EndInit.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' The base Clone copies the schema into a new clsRalbetoDsEmployee. InitVars then binds the
    ''' dataset field and the table's column fields to the clone's objects. The schema mode is
    ''' copied because it lives in this class's own field.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsRalbetoDsEmployee = CType(MyBase.Clone, clsRalbetoDsEmployee)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False keeps designer code from writing out the table and relation collections;
    ''' InitClass rebuilds them instead.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reads the dataset through its XML serialization. With an included schema, Reset clears the
    ''' existing tables first, because adding a second table named "Employee" would throw
    ''' DuplicateNameException. The rest mirrors the deserialization constructor. Otherwise the XML
    ''' is read into the existing tables and the fields are rebound.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Employee")) Is Nothing) Then
                Me.Tables.Add(New clsRalbetoDbEmployee.clsRalbetoDtEmployee(ds.Tables("Employee")))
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

    ''' <summary>
    ''' Round-trips the schema through a memory stream: WriteXmlSchema fills the stream and
    ''' XmlSchema.Read parses it back into an object model.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As MemoryStream = New MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        ' Rewinds the stream; without this the reader would start at the end and find no schema.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    ''' <summary>
    ''' Full rebind: the dataset field plus the table's own column fields.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    ''' <summary>
    ''' Passing False skips the table's InitVars, as the binary deserialization path does.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(initTable As Boolean)
        ' The field becomes Nothing when no table named "Employee" exists. A table with that name
        ' that is not a clsRalbetoDtEmployee makes this cast throw.
        Me.dtEmployee = CType(Me.Tables("Employee"), clsRalbetoDbEmployee.clsRalbetoDtEmployee)
        If (initTable = True) Then
            If (Not (Me.dtEmployee) Is Nothing) Then
                Me.dtEmployee.InitVars()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the dataset-level properties and creates and adds the single typed table.
    ''' EnforceConstraints True makes the table's AllowDBNull rules apply.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "Employee"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Employee.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        Me.dtEmployee = New clsRalbetoDbEmployee.clsRalbetoDtEmployee()
        Me.Tables.Add(Me.dtEmployee)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShouldSerializeEmployee() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Only removals are handled. After the employee table is removed, InitVars sets dtEmployee to
    ''' Nothing, so Employee no longer returns the detached table. Paths that add the table call
    ''' InitVars themselves.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub SchemaChanged(sender As Object, e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Returns a complex type whose sequence holds an xs:any element limited to this dataset's
    ''' namespace. It also makes sure the schema set contains the dataset schema, and builds a new
    ''' instance just to produce that schema.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        Dim ds As clsRalbetoDsEmployee = New clsRalbetoDsEmployee()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' Schemas already registered under the same target namespace are each serialized and
        ' compared byte for byte with this one. An identical copy means the schema is already
        ' present, so the type is returned without adding a duplicate.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As MemoryStream = New MemoryStream()
            Dim s2 As MemoryStream = New MemoryStream()
            Try
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, System.Xml.Schema.XmlSchema)
                    ' Empties the reused buffer so each candidate schema is written into a clean
                    ' stream.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Only streams of equal length can match. For example, with both at 840 bytes
                    ' the loop compares byte by byte. Stopping at a difference leaves s1.Position
                    ' below 840, so the next candidate is tried; reaching 840 means every byte
                    ' matched.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' s1.Position is checked before each read, so ReadByte is never called
                        ' past the end of s1.
                        Do While ((s1.Position <> s1.Length) _
                            AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Runs both on the early Return and when the loop ends normally.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when no identical schema was found, including when the set had no schema for
        ' this namespace.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Same signature as the table's EmployeeRowChangeEventHandler, declared here at dataset level.
    ''' </summary>
    Public Delegate Sub EmployeeRowChangeEventHandler(sender As Object, e As clsRalbetoDbEmployee.clsRalbetoDtEmployeeRowChangeEventArgs)

End Class
