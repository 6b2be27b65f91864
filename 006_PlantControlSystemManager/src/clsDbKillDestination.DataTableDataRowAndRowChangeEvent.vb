' Defines a typed table and typed row for kill destination records: fifteen fixed columns (a Long
' ID, a Boolean active flag, and thirteen strings) that all reject DBNull. The table binds its
' column fields by name in InitVars, which runs after deserialization and after Clone, while
' InitClass builds the columns from scratch. Rows come from NewRowFromBuilder, so every row in the
' table is a clsDrKillDestination. Each row reads and writes through the cached column fields. The
' table's row-change overrides pass each base event on as a typed event that carries a
' clsDtKillDestinationRowChangeEventArgs.
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbKillDestination

    Partial Friend Class clsDtKillDestination
        Inherits TypedTableBase(Of clsDrKillDestination)

        ''' <summary>
        ''' Copies schema settings from an existing table. table.DataSet is dereferenced, so the
        ''' source table must belong to a DataSet. Case sensitivity, locale and namespace are copied
        ''' only when they differ from the DataSet's values; otherwise this table keeps its own
        ''' defaults for them.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their ToString names, so two different CultureInfo objects
            ' for the same culture count as equal and nothing is copied.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Deserialization path: the base constructor restores the columns, but the typed column
        ''' fields start empty, so InitVars must run afterwards or every typed property would use a
        ''' Nothing column.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Each Column property returns the DataColumn cached by InitVars or InitClass. Row
        ''' properties index by these objects rather than by name, so the fields must point at this
        ''' table's own columns.
        ''' </summary>
        Public ReadOnly Property fldKillDestinationIDColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationID
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationCode
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationNameColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationName
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationAddressColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationAddress
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationCityColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationCity
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationStateColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationState
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationPostcodeColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationPostcode
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationTelColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationTel
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationActive
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationFaxColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationFax
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationEmailColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationEmail
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationWebColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationWeb
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationABNColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationABN
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationContact1Column() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationContact1
            End Get
        End Property

        Public ReadOnly Property fldKillDestinationContact2Column() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationContact2
            End Get
        End Property

        ''' <summary>
        ''' Counts every row in the collection, including rows whose state is Deleted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts to the typed row. NewRowFromBuilder makes every row of this table a
        ''' clsDrKillDestination, so the cast holds for any index in range. An index outside 0 to
        ''' Count-1 makes the row collection throw.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrKillDestination
            Get
                Return CType(Me.Rows(index), clsDrKillDestination)
            End Get
        End Property

        ''' <summary>
        ''' Adds a row that the caller built earlier, usually with NewKillDestinationRow. Because
        ''' every column disallows DBNull, any column still unset makes Rows.Add throw.
        ''' </summary>
        Public Overloads Sub AddKillDestinationRow(ByVal row As clsDrKillDestination)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and attaches a row in one call, and returns it so the caller can keep a
        ''' reference.
        ''' </summary>
        Public Overloads Function AddKillDestinationRow(ByVal fldKillDestinationID As Long, ByVal fldKillDestinationCode As String, ByVal fldKillDestinationName As String, ByVal fldKillDestinationAddress As String, ByVal fldKillDestinationCity As String, ByVal fldKillDestinationState As String, ByVal fldKillDestinationPostcode As String, ByVal fldKillDestinationTel As String, ByVal fldKillDestinationActive As Boolean, ByVal fldKillDestinationFax As String, ByVal fldKillDestinationEmail As String, ByVal fldKillDestinationWeb As String, ByVal fldKillDestinationABN As String, ByVal fldKillDestinationContact1 As String, ByVal fldKillDestinationContact2 As String) As clsDrKillDestination
            Dim rowclsDrKillDestination As clsDrKillDestination = CType(Me.NewRow, clsDrKillDestination)
            ' Array positions must follow the column order in InitClass: ID at index 0, Code at 1,
            ' and so on, Active at 8, through Contact2 at 14. Reordering either list silently puts
            ' values into the wrong columns, or fails when a string lands in the Long or Boolean
            ' column.
            Dim columnValuesArray() As Object = New Object() {fldKillDestinationID, fldKillDestinationCode, fldKillDestinationName, fldKillDestinationAddress, fldKillDestinationCity, fldKillDestinationState, fldKillDestinationPostcode, fldKillDestinationTel, fldKillDestinationActive, fldKillDestinationFax, fldKillDestinationEmail, fldKillDestinationWeb, fldKillDestinationABN, fldKillDestinationContact1, fldKillDestinationContact2}
            rowclsDrKillDestination.ItemArray = columnValuesArray
            ' Adding the row raises the changing and changed overrides below with action Add, so
            ' typed event handlers see the new row.
            Me.Rows.Add(rowclsDrKillDestination)
            Return rowclsDrKillDestination
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new instance made by CreateInstance. The clone's
        ''' column fields are not set by that copy, so InitVars rebinds them to the clone's own
        ''' columns; without it the clone's typed properties would not work.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtKillDestination = CType(MyBase.Clone, clsDtKillDestination)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Called by base DataTable operations such as Clone and Copy, so copies keep this typed
        ''' class instead of a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtKillDestination
        End Function

        ''' <summary>
        ''' Binds each cached column field by name, using the FieldName constants of the outer
        ''' class. The string indexer of DataColumnCollection returns Nothing for an unknown name,
        ''' so a schema that lacks a column leaves that field Nothing, and the matching row property
        ''' fails only when it is used.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldKillDestinationID = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationID)
            Me.m_dcfldKillDestinationCode = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationCode)
            Me.m_dcfldKillDestinationName = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationName)
            Me.m_dcfldKillDestinationAddress = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationAddress)
            Me.m_dcfldKillDestinationCity = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationCity)
            Me.m_dcfldKillDestinationState = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationState)
            Me.m_dcfldKillDestinationPostcode = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationPostcode)
            Me.m_dcfldKillDestinationTel = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationTel)
            Me.m_dcfldKillDestinationActive = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationActive)
            Me.m_dcfldKillDestinationFax = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationFax)
            Me.m_dcfldKillDestinationEmail = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationEmail)
            Me.m_dcfldKillDestinationWeb = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationWeb)
            Me.m_dcfldKillDestinationABN = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationABN)
            Me.m_dcfldKillDestinationContact1 = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationContact1)
            Me.m_dcfldKillDestinationContact2 = MyBase.Columns(clsDbKillDestination.FieldNamefldKillDestinationContact2)
        End Sub

        ''' <summary>
        ''' Creates all fifteen columns from scratch, in the order that AddKillDestinationRow's
        ''' value array relies on. The column field must be assigned before it is added, so InitVars
        ''' is not needed after this method.
        ''' </summary>
        Private Sub InitClass()
            ' MappingType.Element writes each column as a child XML element when the table is
            ' serialized to XML.
            Me.m_dcfldKillDestinationID = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationID, GetType(Long), Nothing, MappingType.Element)
            ' Every column sets AllowDBNull to False. A row can be added only when all fifteen
            ' values are present, and an attached row cannot later have a column set to DBNull.
            Me.m_dcfldKillDestinationID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationID)
            Me.m_dcfldKillDestinationCode = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationCode, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationCode)
            Me.m_dcfldKillDestinationName = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationName, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationName.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationName)
            Me.m_dcfldKillDestinationAddress = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationAddress, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationAddress.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationAddress)
            Me.m_dcfldKillDestinationCity = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationCity, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationCity.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationCity)
            Me.m_dcfldKillDestinationState = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationState, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationState.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationState)
            Me.m_dcfldKillDestinationPostcode = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationPostcode, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationPostcode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationPostcode)
            Me.m_dcfldKillDestinationTel = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationTel, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationTel.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationTel)
            ' The only Boolean column. The value array passes it at index 8, between Tel and Fax.
            Me.m_dcfldKillDestinationActive = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationActive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationActive)
            Me.m_dcfldKillDestinationFax = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationFax, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationFax.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationFax)
            Me.m_dcfldKillDestinationEmail = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationEmail, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationEmail.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationEmail)
            Me.m_dcfldKillDestinationWeb = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationWeb, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationWeb.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationWeb)
            Me.m_dcfldKillDestinationABN = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationABN, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationABN.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationABN)
            Me.m_dcfldKillDestinationContact1 = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationContact1, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationContact1.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationContact1)
            Me.m_dcfldKillDestinationContact2 = New DataColumn(clsDbKillDestination.FieldNamefldKillDestinationContact2, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldKillDestinationContact2.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldKillDestinationContact2)
        End Sub

        ''' <summary>
        ''' Returns a detached row whose columns hold their defaults. It must be filled and then
        ''' passed to AddKillDestinationRow before it belongs to the table.
        ''' </summary>
        Public Function NewKillDestinationRow() As clsDrKillDestination
            Return CType(Me.NewRow, clsDrKillDestination)
        End Function

        ''' <summary>
        ''' DataTable.NewRow and row loading route through this method, which is what makes every
        ''' row a clsDrKillDestination and lets the casts in Item, NewKillDestinationRow and the
        ''' event overrides succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrKillDestination(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row type to use when it builds typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrKillDestination)
        End Function

        ''' <summary>
        ''' The base handler runs first, so untyped RowChanged subscribers are notified before the
        ''' typed event. KillDestinationRowChangedEvent is the hidden delegate field Visual Basic
        ''' creates for the event; checking it avoids building event args when nobody listens.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.KillDestinationRowChangedEvent) Is Nothing) Then
                ' e.Action tells listeners why the row changed, for example Add, Change or Commit.
                RaiseEvent KillDestinationRowChanged(Me, New clsDtKillDestinationRowChangeEventArgs(CType(e.Row, clsDrKillDestination), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before a change is applied. An exception thrown by a handler here propagates out
        ''' of the call that made the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.KillDestinationRowChangingEvent) Is Nothing) Then
                RaiseEvent KillDestinationRowChanging(Me, New clsDtKillDestinationRowChangeEventArgs(CType(e.Row, clsDrKillDestination), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Typed counterpart of RowDeleted. By this point the row is marked deleted, so its current
        ''' values can no longer be read through the typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.KillDestinationRowDeletedEvent) Is Nothing) Then
                RaiseEvent KillDestinationRowDeleted(Me, New clsDtKillDestinationRowChangeEventArgs(CType(e.Row, clsDrKillDestination), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before deletion while the row's values can still be read, which makes it the place
        ''' for listeners that need the deleted record's data.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.KillDestinationRowDeletingEvent) Is Nothing) Then
                RaiseEvent KillDestinationRowDeleting(Me, New clsDtKillDestinationRowChangeEventArgs(CType(e.Row, clsDrKillDestination), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection entirely, unlike row.Delete, which only
        ''' marks it Deleted. No pending deletion is kept for a later data adapter update.
        ''' </summary>
        Public Sub RemoveKillDestinationRow(ByVal row As clsDrKillDestination)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by the typed row-change events raised above.
        ''' </summary>
        Public Delegate Sub KillDestinationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtKillDestinationRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row. Each property reads or writes one column through the owning table's cached column
    ''' objects.
    ''' </summary>
    Friend Class clsDrKillDestination
        Inherits DataRow

        ''' <summary>
        ''' Cached typed owner, so each property access avoids a cast of Me.Table.
        ''' </summary>
        Private m_dtKillDestination As clsDtKillDestination

        ''' <summary>
        ''' The base constructor attaches the row to the builder's table. The cast then succeeds
        ''' because only clsDtKillDestination creates these rows, through NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtKillDestination = CType(Me.Table, clsDtKillDestination)
        End Sub

        ''' <summary>
        ''' Getters cast the stored object straight to the property type. A detached row fresh from
        ''' NewKillDestinationRow holds DBNull until each column is set, and reading it then throws
        ''' InvalidCastException.
        ''' </summary>
        Public Property fldKillDestinationID() As Long
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                ' Setting a value on an attached row raises the table's changing and changed
                ' overrides with action Change, so typed listeners are notified of each
                ' assignment.
                Me(Me.m_dtKillDestination.fldKillDestinationIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The string properties below follow the same pattern. Because the columns disallow
        ''' DBNull, an attached row always returns a value instead of throwing on a null column.
        ''' </summary>
        Public Property fldKillDestinationCode() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationCodeColumn) = value
            End Set
        End Property

        Public Property fldKillDestinationName() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationNameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationNameColumn) = value
            End Set
        End Property

        Public Property fldKillDestinationAddress() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationAddressColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationAddressColumn) = value
            End Set
        End Property

        Public Property fldKillDestinationCity() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationCityColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationCityColumn) = value
            End Set
        End Property

        Public Property fldKillDestinationState() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationStateColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationStateColumn) = value
            End Set
        End Property

        Public Property fldKillDestinationPostcode() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationPostcodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationPostcodeColumn) = value
            End Set
        End Property

        Public Property fldKillDestinationTel() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationTelColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationTelColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as a Boolean column, so the getter's CType unboxes directly; an unset detached
        ''' row still throws here.
        ''' </summary>
        Public Property fldKillDestinationActive() As Boolean
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtKillDestination.fldKillDestinationActiveColumn) = value
            End Set
        End Property

        Public Property fldKillDestinationFax() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationFaxColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationFaxColumn) = value
            End Set
        End Property

        Public Property fldKillDestinationEmail() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationEmailColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationEmailColumn) = value
            End Set
        End Property

        Public Property fldKillDestinationWeb() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationWebColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationWebColumn) = value
            End Set
        End Property

        Public Property fldKillDestinationABN() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationABNColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationABNColumn) = value
            End Set
        End Property

        Public Property fldKillDestinationContact1() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationContact1Column), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationContact1Column) = value
            End Set
        End Property

        ''' <summary>
        ''' The last column in InitClass order, index 14 in AddKillDestinationRow's value array.
        ''' </summary>
        Public Property fldKillDestinationContact2() As String
            Get
                Return CType(Me(Me.m_dtKillDestination.fldKillDestinationContact2Column), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtKillDestination.fldKillDestinationContact2Column) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Immutable carrier for the typed row-change events: the row and the action are fixed when the
    ''' constructor runs and are exposed read-only.
    ''' </summary>
    Friend Class clsDtKillDestinationRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrKillDestination
        Private eventAction As DataRowAction

        ''' <summary>
        ''' The table passes e.Row already cast to the typed row, so listeners need no cast of their
        ''' own.
        ''' </summary>
        Public Sub New(ByVal row As clsDrKillDestination, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrKillDestination
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Mirrors DataRowChangeEventArgs.Action, so a single handler can tell an add, change,
        ''' delete or commit apart.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class
