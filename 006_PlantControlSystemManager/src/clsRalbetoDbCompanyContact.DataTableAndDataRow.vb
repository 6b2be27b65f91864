' Defines a typed DataTable and its typed DataRow for company contact records, each column with a
' typed accessor. The table caches one DataColumn per field in m_dc fields, and every row reads
' and writes its values through those cached columns. NewRowFromBuilder makes every row the table
' creates a clsRalbetoDrCompanyContact, which is why the casts in Item and in the event overrides
' succeed. The cached column fields must be bound, by InitClass building the columns or by
' InitVars looking them up by name, before any column property or row property is used. Base row
' events are forwarded as typed events whose arguments carry the typed row.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Existco.log4net
Imports System.Text

Imports System
Imports Microsoft.VisualBasic


Partial Friend NotInheritable Class clsRalbetoDbCompanyContact

    Partial Friend Class clsRalbetoDtCompanyContact
        Inherits TypedTableBase(Of clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact)

        ''' <summary>
        ''' Copies table-level settings from an existing table, but not its columns or rows, and
        ''' does not bind the column fields. CaseSensitive, Locale and Namespace are set only when
        ''' they differ from the owning DataSet's, so otherwise they stay inherited from the
        ''' DataSet. table.DataSet is read each time, so the source table must belong to a DataSet
        ''' or a NullReferenceException is thrown.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name through ToString, so two CultureInfo objects
            ' with the same name count as equal and nothing is copied.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Serialization constructor: the base restores the columns from the stream, then InitVars
        ''' points the cached fields at them; without that step every column property would return
        ''' Nothing after deserializing.
        ''' </summary>
        Protected Sub New( ByVal info As System.Runtime.Serialization.SerializationInfo,  ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub

        ''' <summary>
        ''' Each column property returns the cached field as it stands, which is Nothing until
        ''' InitClass or InitVars has run on this instance; the row properties depend on these
        ''' values.
        ''' </summary>
        Public ReadOnly Property CompanyContactIDColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactID
            End Get
        End Property

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return Me.m_dcCompanyID
            End Get
        End Property

        Public ReadOnly Property CompanyContactFirstNameColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactFirstName
            End Get
        End Property

        Public ReadOnly Property CompanyContactLastNameColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactLastName
            End Get
        End Property

        Public ReadOnly Property CompanyContactNoColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactNo
            End Get
        End Property

        Public ReadOnly Property CompanyFaxNoColumn() As DataColumn
            Get
                Return Me.m_dcCompanyFaxNo
            End Get
        End Property

        Public ReadOnly Property CompanyEmailColumn() As DataColumn
            Get
                Return Me.m_dcCompanyEmail
            End Get
        End Property

        Public ReadOnly Property CompanyContactInactiveColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactInactive
            End Get
        End Property

        Public ReadOnly Property CompanyContactSundayColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactSunday
            End Get
        End Property

        Public ReadOnly Property CompanyContactMondayColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactMonday
            End Get
        End Property

        Public ReadOnly Property CompanyContactTuesdayColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactTuesday
            End Get
        End Property

        Public ReadOnly Property CompanyContactThursdayColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactThursday
            End Get
        End Property

        Public ReadOnly Property CompanyContactFridayColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactFriday
            End Get
        End Property

        Public ReadOnly Property CompanyContactSaturdayColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactSaturday
            End Get
        End Property

        Public ReadOnly Property CompanyContactCompletedColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactCompleted
            End Get
        End Property

        Public ReadOnly Property CompanyContactWednesdayColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactWednesday
            End Get
        End Property

        Public ReadOnly Property CompanyContactAnotherCallDateTimeColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactAnotherCallDateTime
            End Get
        End Property

        Public ReadOnly Property CompanyContactCallTimeColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactCallTime
            End Get
        End Property

        Public ReadOnly Property CompanyContactMobileColumn() As DataColumn
            Get
                Return Me.m_dcCompanyContactMobile
            End Get
        End Property

        ''' <summary>
        ''' Counts the rows currently in Rows, including rows marked Deleted but not yet accepted;
        ''' for example, after two adds and one RemoveCompanyContactRow it returns 1.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at a zero-based position to the typed row; an index outside 0 to Count - 1
        ''' makes the Rows indexer throw IndexOutOfRangeException.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact
            Get
                Return CType(Me.Rows(index), clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact)
            End Get
        End Property

        ''' <summary>
        ''' Adds a row obtained from NewCompanyContactRow; Rows.Add rejects a row that belongs to
        ''' another table or is already in this one, and a row holding DBNull in any non-nullable
        ''' column fails with NoNullAllowedException.
        ''' </summary>
        Public Overloads Sub AddCompanyContactRow(ByVal row As clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and attaches a row in one call and returns it attached. Because
        ''' CompanyContactAnotherCallDateTime is a Date, this overload always stores a date there;
        ''' call SetCompanyContactAnotherCallDateTimeNull on the returned row to clear it.
        ''' </summary>
        Public Overloads Function AddCompanyContactRow(ByVal CompanyContactID As Integer, ByVal CompanyID As Integer, ByVal CompanyContactFirstName As String, ByVal CompanyContactLastName As String, ByVal CompanyContactNo As String, ByVal CompanyFaxNo As String, ByVal CompanyEmail As String, ByVal CompanyContactInactive As Boolean, ByVal CompanyContactSunday As Boolean, ByVal CompanyContactMonday As Boolean, ByVal CompanyContactTuesday As Boolean, ByVal CompanyContactThursday As Boolean, ByVal CompanyContactFriday As Boolean, ByVal CompanyContactSaturday As Boolean, ByVal CompanyContactCompleted As Boolean, ByVal CompanyContactWednesday As Boolean, ByVal CompanyContactAnotherCallDateTime As Date, ByVal CompanyContactCallTime As String, ByVal CompanyContactMobile As String) As clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact
            Dim rowclsRalbetoDrCompanyContact As clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact = CType(Me.NewRow, clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact)
            ' ItemArray assigns by position, so this array must follow the column order built in
            ' InitClass, where Wednesday comes after Completed. For example, the 16th value,
            ' CompanyContactWednesday, lands in the 16th column; reordering either list puts
            ' values into the wrong columns or fails type conversion.
            Dim columnValuesArray() As Object = New Object() {CompanyContactID, CompanyID, CompanyContactFirstName, CompanyContactLastName, CompanyContactNo, CompanyFaxNo, CompanyEmail, CompanyContactInactive, CompanyContactSunday, CompanyContactMonday, CompanyContactTuesday, CompanyContactThursday, CompanyContactFriday, CompanyContactSaturday, CompanyContactCompleted, CompanyContactWednesday, CompanyContactAnotherCallDateTime, CompanyContactCallTime, CompanyContactMobile}
            ' The values are set while the row is still detached, so no row events fire here;
            ' NewRow left each column at its default, and this replaces all of them at once.
            rowclsRalbetoDrCompanyContact.ItemArray = columnValuesArray
            ' Attaching the row raises OnRowChanging and OnRowChanged with the Add action and
            ' enforces the AllowDBNull rules set in InitClass.
            Me.Rows.Add(rowclsRalbetoDrCompanyContact)
            Return rowclsRalbetoDrCompanyContact
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a fresh instance from CreateInstance, whose cached
        ''' column fields start unset; InitVars binds them to the clone's own columns so its
        ''' accessors do not return Nothing or point at this table's columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact = CType(MyBase.Clone, clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact)
            cln.InitVars
            Return cln
        End Function

        ''' <summary>
        ''' Lets base operations such as Clone and Copy build this typed table instead of a plain
        ''' DataTable, so the result can be cast back to this type.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact
        End Function

        ''' <summary>
        ''' Rebinds every cached column field by looking it up by the name constants of the outer
        ''' class. A name missing from Columns leaves its field as Nothing, and any later row
        ''' property using that column then fails. Call it again whenever the column collection is
        ''' rebuilt from outside, as in Clone and deserialization.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcCompanyContactID = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactID)
            Me.m_dcCompanyID = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyID)
            Me.m_dcCompanyContactFirstName = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactFirstName)
            Me.m_dcCompanyContactLastName = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactLastName)
            Me.m_dcCompanyContactNo = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactNo)
            Me.m_dcCompanyFaxNo = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyFaxNo)
            Me.m_dcCompanyEmail = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyEmail)
            Me.m_dcCompanyContactInactive = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactInactive)
            Me.m_dcCompanyContactSunday = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactSunday)
            Me.m_dcCompanyContactMonday = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactMonday)
            Me.m_dcCompanyContactTuesday = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactTuesday)
            Me.m_dcCompanyContactThursday = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactThursday)
            Me.m_dcCompanyContactFriday = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactFriday)
            Me.m_dcCompanyContactSaturday = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactSaturday)
            Me.m_dcCompanyContactCompleted = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactCompleted)
            Me.m_dcCompanyContactWednesday = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactWednesday)
            Me.m_dcCompanyContactAnotherCallDateTime = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactAnotherCallDateTime)
            Me.m_dcCompanyContactCallTime = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactCallTime)
            Me.m_dcCompanyContactMobile = MyBase.Columns(clsRalbetoDbCompanyContact.FieldNameCompanyContactMobile)
        End Sub

        ''' <summary>
        ''' Builds the 19 columns in a fixed order and caches each one; this order fixes the
        ''' ItemArray positions used by AddCompanyContactRow. A Nothing expression makes each column
        ''' hold stored values rather than computed ones. MappingType.Element writes each column as
        ''' an XML element.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcCompanyContactID = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            ' Only CompanyContactAnotherCallDateTime and CompanyContactMobile accept DBNull; every
            ' other column rejects it when a row is added or edited.
            Me.m_dcCompanyContactID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactID)
            Me.m_dcCompanyID = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyID)
            Me.m_dcCompanyContactFirstName = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactFirstName, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactFirstName.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactFirstName)
            Me.m_dcCompanyContactLastName = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactLastName, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactLastName.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactLastName)
            Me.m_dcCompanyContactNo = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactNo, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactNo.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactNo)
            Me.m_dcCompanyFaxNo = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyFaxNo, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyFaxNo.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyFaxNo)
            Me.m_dcCompanyEmail = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyEmail, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyEmail.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyEmail)
            ' The eight Boolean columns are independent flags; nothing here links the weekday
            ' flags to each other or to Inactive or Completed.
            Me.m_dcCompanyContactInactive = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactInactive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactInactive.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactInactive)
            Me.m_dcCompanyContactSunday = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactSunday, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactSunday.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactSunday)
            Me.m_dcCompanyContactMonday = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactMonday, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactMonday.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactMonday)
            Me.m_dcCompanyContactTuesday = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactTuesday, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactTuesday.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactTuesday)
            Me.m_dcCompanyContactThursday = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactThursday, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactThursday.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactThursday)
            Me.m_dcCompanyContactFriday = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactFriday, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactFriday.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactFriday)
            Me.m_dcCompanyContactSaturday = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactSaturday, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactSaturday.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactSaturday)
            Me.m_dcCompanyContactCompleted = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactCompleted, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactCompleted.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactCompleted)
            Me.m_dcCompanyContactWednesday = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactWednesday, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactWednesday.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactWednesday)
            ' The only nullable column with a typed getter in the row class, which is why the row
            ' provides the IsNull and SetNull helpers for it.
            Me.m_dcCompanyContactAnotherCallDateTime = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactAnotherCallDateTime, GetType(Date), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactAnotherCallDateTime.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcCompanyContactAnotherCallDateTime)
            Me.m_dcCompanyContactCallTime = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactCallTime, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactCallTime.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCompanyContactCallTime)
            ' Nullable string column; the row class shown offers no typed property for it, so it
            ' is reached through the column object or ItemArray.
            Me.m_dcCompanyContactMobile = New DataColumn(clsRalbetoDbCompanyContact.FieldNameCompanyContactMobile, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContactMobile.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcCompanyContactMobile)
        End Sub

        ''' <summary>
        ''' Returns a detached row that has this table's schema but is not in Rows until it is
        ''' passed to AddCompanyContactRow. Its non-nullable columns start as DBNull, so they must
        ''' all be set before adding, and their getters throw until then.
        ''' </summary>
        Public Function NewCompanyContactRow() As clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact
            Return CType(Me.NewRow, clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact)
        End Function

        ''' <summary>
        ''' The base calls this for every new or loaded row; returning the typed row here is what
        ''' makes each row in this table castable to clsRalbetoDrCompanyContact.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to the base, which uses it when it needs arrays of rows of
        ''' the right type.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact)
        End Function

        ''' <summary>
        ''' Base handlers run first, then the typed event. The check on the event's backing delegate
        ''' skips building the typed arguments when no handler is attached. The cast cannot fail
        ''' because NewRowFromBuilder makes every row typed.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CompanyContactRowChangedEvent) Is Nothing) Then
                RaiseEvent CompanyContactRowChanged(Me, New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContactRowChangeEventArgs(CType(e.Row, clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before an add, change or commit takes effect; a handler that throws stops the
        ''' change from being applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CompanyContactRowChangingEvent) Is Nothing) Then
                RaiseEvent CompanyContactRowChanging(Me, New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContactRowChangeEventArgs(CType(e.Row, clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The row is already in the Deleted state here, so reading its values through the typed
        ''' properties throws DeletedRowInaccessibleException; use e.Action and the row reference
        ''' only.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CompanyContactRowDeletedEvent) Is Nothing) Then
                RaiseEvent CompanyContactRowDeleted(Me, New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContactRowChangeEventArgs(CType(e.Row, clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the row is marked Deleted, while its current values can still be read
        ''' through the typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CompanyContactRowDeletingEvent) Is Nothing) Then
                RaiseEvent CompanyContactRowDeleting(Me, New clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContactRowChangeEventArgs(CType(e.Row, clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once instead of marking it Deleted,
        ''' so no pending delete is left for a data adapter to send; call Delete on the row when the
        ''' deletion must be saved.
        ''' </summary>
        Public Sub RemoveCompanyContactRow(ByVal row As clsRalbetoDbCompanyContact.clsRalbetoDrCompanyContact)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by the four typed row events raised from the On* overrides above.
        ''' </summary>
        Public Delegate Sub CompanyContactRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContactRowChangeEventArgs)

    End Class
    Partial Friend Class clsRalbetoDrCompanyContact
        Inherits DataRow

        ''' <summary>
        ''' Reached only through NewRowFromBuilder. It caches the owning table cast to the typed
        ''' table, so every property reaches its column objects without looking them up by name. The
        ''' cast throws if the builder comes from a table of another type.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtCompanyContact = CType(Me.Table,clsRalbetoDbCompanyContact.clsRalbetoDtCompanyContact)
        End Sub


        ''' <summary>
        ''' Getters unbox the stored value with CInt, CStr or CBool, so a non-nullable column still
        ''' holding DBNull, as on a fresh detached row, throws InvalidCastException. Setters go
        ''' through the DataRow indexer, which converts to the column type and, on an attached row
        ''' outside BeginEdit, raises the change events at once.
        ''' </summary>
        Public Property CompanyContactID() As Integer
            Get
                Return CInt(Me(Me.m_dtCompanyContact.CompanyContactIDColumn))
            End Get

            Set(ByVal Value As Integer)
                Me(Me.m_dtCompanyContact.CompanyContactIDColumn) = Value
            End Set
        End Property

        Public Property CompanyID() As Integer
            Get
                Return CInt(Me(Me.m_dtCompanyContact.CompanyIDColumn))
            End Get

            Set(ByVal Value As Integer)
                Me(Me.m_dtCompanyContact.CompanyIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' CStr on a DBNull value throws InvalidCastException; this column rejects DBNull on add,
        ''' so that happens only before the row is filled.
        ''' </summary>
        Public Property CompanyContactFirstName() As String
            Get
                Return CStr(Me(Me.m_dtCompanyContact.CompanyContactFirstNameColumn))
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtCompanyContact.CompanyContactFirstNameColumn) = Value
            End Set
        End Property

        Public Property CompanyContactLastName() As String
            Get
                Return CStr(Me(Me.m_dtCompanyContact.CompanyContactLastNameColumn))
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtCompanyContact.CompanyContactLastNameColumn) = Value
            End Set
        End Property

        Public Property CompanyContactNo() As String
            Get
                Return CStr(Me(Me.m_dtCompanyContact.CompanyContactNoColumn))
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtCompanyContact.CompanyContactNoColumn) = Value
            End Set
        End Property

        Public Property CompanyFaxNo() As String
            Get
                Return CStr(Me(Me.m_dtCompanyContact.CompanyFaxNoColumn))
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtCompanyContact.CompanyFaxNoColumn) = Value
            End Set
        End Property

        Public Property CompanyEmail() As String
            Get
                Return CStr(Me(Me.m_dtCompanyContact.CompanyEmailColumn))
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtCompanyContact.CompanyEmailColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Boolean columns default to DBNull on a new row, so reading this flag before it is set
        ''' throws InvalidCastException rather than returning False.
        ''' </summary>
        Public Property CompanyContactInactive() As Boolean
            Get
                Return CBool(Me(Me.m_dtCompanyContact.CompanyContactInactiveColumn))
            End Get

            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompanyContact.CompanyContactInactiveColumn) = Value
            End Set
        End Property

        Public Property CompanyContactSunday() As Boolean
            Get
                Return CBool(Me(Me.m_dtCompanyContact.CompanyContactSundayColumn))
            End Get

            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompanyContact.CompanyContactSundayColumn) = Value
            End Set
        End Property

        Public Property CompanyContactMonday() As Boolean
            Get
                Return CBool(Me(Me.m_dtCompanyContact.CompanyContactMondayColumn))
            End Get

            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompanyContact.CompanyContactMondayColumn) = Value
            End Set
        End Property

        Public Property CompanyContactTuesday() As Boolean
            Get
                Return CBool(Me(Me.m_dtCompanyContact.CompanyContactTuesdayColumn))
            End Get

            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompanyContact.CompanyContactTuesdayColumn) = Value
            End Set
        End Property

        Public Property CompanyContactThursday() As Boolean
            Get
                Return CBool(Me(Me.m_dtCompanyContact.CompanyContactThursdayColumn))
            End Get

            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompanyContact.CompanyContactThursdayColumn) = Value
            End Set
        End Property

        Public Property CompanyContactFriday() As Boolean
            Get
                Return CBool(Me(Me.m_dtCompanyContact.CompanyContactFridayColumn))
            End Get

            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompanyContact.CompanyContactFridayColumn) = Value
            End Set
        End Property

        Public Property CompanyContactSaturday() As Boolean
            Get
                Return CBool(Me(Me.m_dtCompanyContact.CompanyContactSaturdayColumn))
            End Get

            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompanyContact.CompanyContactSaturdayColumn) = Value
            End Set
        End Property

        Public Property CompanyContactCompleted() As Boolean
            Get
                Return CBool(Me(Me.m_dtCompanyContact.CompanyContactCompletedColumn))
            End Get

            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompanyContact.CompanyContactCompletedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' This property's column is created after Completed, not between Tuesday and Thursday,
        ''' which matters for any positional access through ItemArray.
        ''' </summary>
        Public Property CompanyContactWednesday() As Boolean
            Get
                Return CBool(Me(Me.m_dtCompanyContact.CompanyContactWednesdayColumn))
            End Get

            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompanyContact.CompanyContactWednesdayColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other getters, a DBNull value here is expected. The InvalidCastException from
        ''' CDate is rethrown as StrongTypingException with the original as its inner exception.
        ''' Callers should test IsCompanyContactAnotherCallDateTimeNull first to avoid the
        ''' exception.
        ''' </summary>
        Public Property CompanyContactAnotherCallDateTime() As Date
            Get
                Try
                    Return CDate(Me(Me.m_dtCompanyContact.CompanyContactAnotherCallDateTimeColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyContactAnotherCallDateTime' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get

            Set(ByVal Value As Date)
                Me(Me.m_dtCompanyContact.CompanyContactAnotherCallDateTimeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Tests the stored value for DBNull without unboxing it, which makes it the exception-free
        ''' way to decide whether to read the date.
        ''' </summary>
        Public Function IsCompanyContactAnotherCallDateTimeNull() As Boolean
            Return Me.IsNull(Me.m_dtCompanyContact.CompanyContactAnotherCallDateTimeColumn)
        End Function

        ''' <summary>
        ''' Allowed because this column was created with AllowDBNull set to True. On an attached row
        ''' outside an edit, this assignment raises the same change events as any setter.
        ''' </summary>
        Public Sub SetCompanyContactAnotherCallDateTimeNull()
            Me(Me.m_dtCompanyContact.CompanyContactAnotherCallDateTimeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Non-nullable string column; as with the other strings, CStr throws InvalidCastException
        ''' on a row whose value has not yet been set.
        ''' </summary>
        Public Property CompanyContactCallTime() As String
            Get
                Return CStr(Me(Me.m_dtCompanyContact.CompanyContactCallTimeColumn))
            End Get

            Set(ByVal Value As String)
                Me(Me.m_dtCompanyContact.CompanyContactCallTimeColumn) = Value
            End Set
        End Property


    End Class
End Class
