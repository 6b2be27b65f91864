' Defines a typed customer table and its typed row on top of the ADO.NET DataTable and DataRow
' classes. The table builds sixteen columns in a fixed order and keeps a field for each column. It
' creates its rows through NewRowFromBuilder, so rows made by the table are clsDrCustomer
' instances. Each row caches its owning table and reads and writes its cells by indexing with
' those column objects, converting each value to Long, String or Boolean. Row change and delete
' notifications go through the table's overrides, which call the base handler and then raise a
' typed event carrying the typed row.
Partial Friend NotInheritable Class clsDbCustomer

Partial Friend Class clsDtCustomer
    Inherits TypedTableBase(Of clsDrCustomer)

    ''' <summary>
    ''' The column accessors return the fields filled by InitClass or InitVars. The row properties
    ''' index cells with these exact column objects, so each field must point at a column of this
    ''' same table instance.
    ''' </summary>
    Public ReadOnly Property fldCustomerABNColumn() As DataColumn
        Get
            Return m_dcfldCustomerABN
        End Get
    End Property
    Public ReadOnly Property fldCustomerContact1Column() As DataColumn
        Get
            Return m_dcfldCustomerContact1
        End Get
    End Property
    Public ReadOnly Property fldCustomerContact2Column() As DataColumn
        Get
            Return m_dcfldCustomerContact2
        End Get
    End Property
    Public ReadOnly Property fldCustomerActiveColumn() As DataColumn
        Get
            Return m_dcfldCustomerActive
        End Get
    End Property
    Public ReadOnly Property fldCustomerPointsColumn() As DataColumn
        Get
            Return m_dcfldCustomerPoints
        End Get
    End Property

    ''' <summary>
    ''' Count and Item read the base Rows collection. The cast in Item holds because
    ''' NewRowFromBuilder creates only clsDrCustomer rows. An index outside 0 to Count - 1 throws
    ''' from Rows.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return Rows.Count
        End Get
    End Property
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrCustomer
        Get
            Return CType(Rows(index), clsDrCustomer)
        End Get
    End Property
    ''' <summary>
    ''' Adds a row that was already built, for example one from NewCustomerRow whose fields have
    ''' been set. Rows.Add raises the changing and changed overrides below with the Add action.
    ''' </summary>
    Public Overloads Sub AddCustomerRow(ByVal row As clsDrCustomer)
        Rows.Add(row)
    End Sub
    ''' <summary>
    ''' Builds, fills and adds a row in one call, then returns it. The parameter list mirrors the
    ''' column order so that it can feed ItemArray directly.
    ''' </summary>
    Public Overloads Function AddCustomerRow( _
                ByVal fldCustomerID As Long, _
                ByVal fldCustomerCode As String, _
                ByVal fldCustomerName As String, _
                ByVal fldCustomerAddress As String, _
                ByVal fldCustomerCity As String, _
                ByVal fldCustomerState As String, _
                ByVal fldCustomerPostcode As String, _
                ByVal fldCustomerTel As String, _
                ByVal fldCustomerFax As String, _
                ByVal fldCustomerEmail As String, _
                ByVal fldCustomerWeb As String, _
                ByVal fldCustomerABN As String, _
                ByVal fldCustomerContact1 As String, _
                ByVal fldCustomerContact2 As String, _
                ByVal fldCustomerActive As Boolean, _
                ByVal fldCustomerPoints As Long) As clsDrCustomer

        ' NewRow goes through NewRowFromBuilder, so this cast succeeds. The row stays detached
        ' until Rows.Add.
        Dim newCustomerRow As clsDrCustomer = CType(NewRow, clsDrCustomer)

        ' ItemArray assigns values by position, so this array must follow the order in which
        ' InitClass adds the columns. For example, index 0 lands in fldCustomerID, 11 in
        ' fldCustomerABN, 14 in fldCustomerActive and 15 in fldCustomerPoints. Reordering either
        ' side puts values into the wrong columns or makes type conversion fail.
        newCustomerRow.ItemArray = New Object() {fldCustomerID, fldCustomerCode, fldCustomerName, fldCustomerAddress, fldCustomerCity, fldCustomerState, fldCustomerPostcode, fldCustomerTel, fldCustomerFax, fldCustomerEmail, fldCustomerWeb, fldCustomerABN, fldCustomerContact1, fldCustomerContact2, fldCustomerActive, fldCustomerPoints}

        ' If adding fails, for example because a constraint is violated, the exception propagates
        ' and the row does not become part of the table.
        Rows.Add(newCustomerRow)
        ' Returns the same object that now belongs to the table, so callers can edit it in place.
        AddCustomerRow = newCustomerRow

    End Function 'AddCustomerRow

    ''' <summary>
    ''' After the base clone, InitVars rebinds the column fields to the clone's own Columns by name.
    ''' Without that step, the clone's rows would be indexed with columns of another table, and
    ''' DataRow rejects a column that does not belong to its table.
    ''' </summary>
    Public Overrides Function Clone() As DataTable

        Dim cln As clsDtCustomer = CType(MyBase.Clone, clsDtCustomer)
        cln.InitVars()
        Return cln

    End Function 'Clone

    ''' <summary>
    ''' Base DataTable cloning calls this to obtain an instance of the derived type, which is what
    ''' makes the cast in Clone valid.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable

        Return New clsDtCustomer()

    End Function 'CreateInstance

    ''' <summary>
    ''' Rebinds the fields to columns that already exist, looking them up by name as Clone needs.
    ''' DataColumnCollection returns Nothing for an unknown name, so a renamed column leaves its
    ''' field Nothing, and any row accessor that uses it then fails.
    ''' </summary>
    Friend Sub InitVars()

        m_dcfldCustomerID = Columns(FieldNamefldCustomerID)
        m_dcfldCustomerCode = Columns(FieldNamefldCustomerCode)
        m_dcfldCustomerName = Columns(FieldNamefldCustomerName)
        m_dcfldCustomerAddress = Columns(FieldNamefldCustomerAddress)
        m_dcfldCustomerCity = Columns(FieldNamefldCustomerCity)
        m_dcfldCustomerState = Columns(FieldNamefldCustomerState)
        m_dcfldCustomerPostcode = Columns(FieldNamefldCustomerPostcode)
        m_dcfldCustomerTel = Columns(FieldNamefldCustomerTel)
        m_dcfldCustomerFax = Columns(FieldNamefldCustomerFax)
        m_dcfldCustomerEmail = Columns(FieldNamefldCustomerEmail)
        m_dcfldCustomerWeb = Columns(FieldNamefldCustomerWeb)
        m_dcfldCustomerABN = Columns(FieldNamefldCustomerABN)
        m_dcfldCustomerContact1 = Columns(FieldNamefldCustomerContact1)
        m_dcfldCustomerContact2 = Columns(FieldNamefldCustomerContact2)
        m_dcfldCustomerActive = Columns(FieldNamefldCustomerActive)
        m_dcfldCustomerPoints = Columns(FieldNamefldCustomerPoints)

    End Sub 'InitVars


    ''' <summary>
    ''' Creates the schema. The order of the Columns.Add calls fixes the positions that
    ''' AddCustomerRow's ItemArray relies on. Only ID, Code and Name disallow DBNull. The other
    ''' columns allow it, which is why their row getters catch failed casts.
    ''' </summary>
    Private Sub InitClass()

        ' MappingType.Element makes the column serialize as a child element when the table is
        ' written as XML.
        m_dcfldCustomerID = New DataColumn(FieldNamefldCustomerID, GetType(Long), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerID.AllowDBNull = False
        Columns.Add(m_dcfldCustomerID)
        m_dcfldCustomerCode = New DataColumn(FieldNamefldCustomerCode, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerCode.AllowDBNull = False
        Columns.Add(m_dcfldCustomerCode)
        m_dcfldCustomerName = New DataColumn(FieldNamefldCustomerName, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerName.AllowDBNull = False
        Columns.Add(m_dcfldCustomerName)
        m_dcfldCustomerAddress = New DataColumn(FieldNamefldCustomerAddress, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerAddress.AllowDBNull = True
        Columns.Add(m_dcfldCustomerAddress)
        m_dcfldCustomerCity = New DataColumn(FieldNamefldCustomerCity, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerCity.AllowDBNull = True
        Columns.Add(m_dcfldCustomerCity)
        m_dcfldCustomerState = New DataColumn(FieldNamefldCustomerState, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerState.AllowDBNull = True
        Columns.Add(m_dcfldCustomerState)
        m_dcfldCustomerPostcode = New DataColumn(FieldNamefldCustomerPostcode, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerPostcode.AllowDBNull = True
        Columns.Add(m_dcfldCustomerPostcode)
        m_dcfldCustomerTel = New DataColumn(FieldNamefldCustomerTel, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerTel.AllowDBNull = True
        Columns.Add(m_dcfldCustomerTel)
        m_dcfldCustomerFax = New DataColumn(FieldNamefldCustomerFax, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerFax.AllowDBNull = True
        Columns.Add(m_dcfldCustomerFax)
        m_dcfldCustomerEmail = New DataColumn(FieldNamefldCustomerEmail, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerEmail.AllowDBNull = True
        Columns.Add(m_dcfldCustomerEmail)
        m_dcfldCustomerWeb = New DataColumn(FieldNamefldCustomerWeb, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerWeb.AllowDBNull = True
        Columns.Add(m_dcfldCustomerWeb)
        m_dcfldCustomerABN = New DataColumn(FieldNamefldCustomerABN, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerABN.AllowDBNull = True
        Columns.Add(m_dcfldCustomerABN)
        m_dcfldCustomerContact1 = New DataColumn(FieldNamefldCustomerContact1, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerContact1.AllowDBNull = True
        Columns.Add(m_dcfldCustomerContact1)
        m_dcfldCustomerContact2 = New DataColumn(FieldNamefldCustomerContact2, GetType(String), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerContact2.AllowDBNull = True
        Columns.Add(m_dcfldCustomerContact2)
        ' Active and Points are the nullable columns that are not strings. A DBNull in either
        ' cannot convert to Boolean or Long, so their getters throw instead of returning False or
        ' 0.
        m_dcfldCustomerActive = New DataColumn(FieldNamefldCustomerActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerActive.AllowDBNull = True
        Columns.Add(m_dcfldCustomerActive)
        m_dcfldCustomerPoints = New DataColumn(FieldNamefldCustomerPoints, GetType(Long), Nothing, System.Data.MappingType.Element)
        m_dcfldCustomerPoints.AllowDBNull = True
        Columns.Add(m_dcfldCustomerPoints)

    End Sub 'InitClass

    ''' <summary>
    ''' Returns a detached row that has this schema. It joins the table only when passed to
    ''' AddCustomerRow.
    ''' </summary>
    Public Function NewCustomerRow() As clsDrCustomer

        Return CType(NewRow, clsDrCustomer)

    End Function 'NewCustomerRow

    ''' <summary>
    ''' NewRow calls this method, so every row the table creates is typed. The casts in Item,
    ''' NewCustomerRow and the event overrides depend on that.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

        Return New clsDrCustomer(builder)

    End Function 'NewRowFromBuilder

    ''' <summary>
    ''' Reports the typed row class to the base table so that arrays of rows it creates internally
    ''' use this type.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type

        Return GetType(clsDrCustomer)

    End Function 'GetRowType

    ''' <summary>
    ''' Calls the base first, so ordinary RowChanged subscribers hear about the change before the
    ''' typed event fires. e.Action passes through unchanged, for example Add or Change.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)

        MyBase.OnRowChanged(e)
        RaiseEvent CustomerRowChanged(Me, New clsDtCustomerRowChangeEventArgs(CType(e.Row, clsDrCustomer), e.Action))

    End Sub 'OnRowChanged

    ''' <summary>
    ''' This runs before the change is applied, and an exception thrown by a handler of either event
    ''' aborts the change.
    ''' </summary>
    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)

        MyBase.OnRowChanging(e)
        RaiseEvent CustomerRowChanging(Me, New clsDtCustomerRowChangeEventArgs(CType(e.Row, clsDrCustomer), e.Action))

    End Sub 'OnRowChanging

    ''' <summary>
    ''' Same pattern for a completed delete. The row is cast to the typed class before it is handed
    ''' to the typed handlers.
    ''' </summary>
    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)

        MyBase.OnRowDeleted(e)
        RaiseEvent CustomerRowDeleted(Me, New clsDtCustomerRowChangeEventArgs(CType(e.Row, clsDrCustomer), e.Action))

    End Sub 'OnRowDeleted

    ''' <summary>
    ''' Raised before a delete takes effect. As with changing, a handler that throws stops the
    ''' delete.
    ''' </summary>
    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)

        MyBase.OnRowDeleting(e)
        RaiseEvent CustomerRowDeleting(Me, New clsDtCustomerRowChangeEventArgs(CType(e.Row, clsDrCustomer), e.Action))

    End Sub 'OnRowDeleting

    ''' <summary>
    ''' Rows.Remove takes the row out of the collection instead of marking it Deleted, so no pending
    ''' delete is left in the table afterwards. A row that is not in this table makes the call
    ''' throw.
    ''' </summary>
    Public Sub RemoveCustomerRow(ByVal row As clsDrCustomer)

        Rows.Remove(row)

    End Sub 'RemoveCustomerRow

    ''' <summary>
    ''' Signature for the typed row events, which receive the typed row through
    ''' clsDtCustomerRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub CustomerRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtCustomerRowChangeEventArgs)

End Class 'clsDtCustomer


''' <summary>
''' Represents strongly typed DataRow class.
''' </summary>
Partial Friend Class clsDrCustomer
    Inherits DataRow

    ''' <summary>
    ''' A typed reference to the owning table, so the accessors can reach the column properties
    ''' without casting on every call.
    ''' </summary>
    Private m_dtCustomer As clsDtCustomer

    Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)

        ' The builder has already attached the row to its table. This cast holds when the row is
        ' created through clsDtCustomer.NewRowFromBuilder.
        m_dtCustomer = CType(Me.Table, clsDtCustomer)

    End Sub 'New


    ''' <summary>
    ''' ID, Code and Name have no null guard because their columns disallow DBNull. On a fresh
    ''' NewCustomerRow that has not been set yet, the cell still holds DBNull, so reading it throws
    ''' a plain InvalidCastException.
    ''' </summary>
    Public Property fldCustomerID() As Long
        Get
            Return CType(Me(m_dtCustomer.fldCustomerIDColumn), Long)
        End Get
        Set(ByVal value As Long)
            Me(m_dtCustomer.fldCustomerIDColumn) = value
        End Set
    End Property

    Public Property fldCustomerCode() As String
        Get
            Return CType(Me(m_dtCustomer.fldCustomerCodeColumn), String)
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerCodeColumn) = value
        End Set
    End Property

    Public Property fldCustomerName() As String
        Get
            Return CType(Me(m_dtCustomer.fldCustomerNameColumn), String)
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerNameColumn) = value
        End Set
    End Property

    ''' <summary>
    ''' CType of DBNull to String throws InvalidCastException. The getter catches that and rethrows
    ''' it as StrongTypingException with the original exception as the inner one. Call
    ''' IsfldCustomerAddressNull first to avoid the exception.
    ''' </summary>
    Public Property fldCustomerAddress() As String
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerAddressColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerAddress' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerAddressColumn) = value
        End Set
    End Property

    ''' <summary>
    ''' Tests the cell through the column object rather than by name or position.
    ''' </summary>
    Public Function IsfldCustomerAddressNull() As Boolean
        Return IsNull(m_dtCustomer.fldCustomerAddressColumn)
    End Function

    ''' <summary>
    ''' Stores Convert.DBNull (DBNull.Value), after which the getter above throws until a string is
    ''' assigned again.
    ''' </summary>
    Public Sub SetfldCustomerAddressNull()
        Me(m_dtCustomer.fldCustomerAddressColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' City follows the same rule as Address: a DBNull cell throws StrongTypingException, so check
    ''' IsfldCustomerCityNull before reading.
    ''' </summary>
    Public Property fldCustomerCity() As String
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerCityColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerCity' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerCityColumn) = value
        End Set
    End Property

    Public Function IsfldCustomerCityNull() As Boolean
        Return IsNull(m_dtCustomer.fldCustomerCityColumn)
    End Function

    Public Sub SetfldCustomerCityNull()
        Me(m_dtCustomer.fldCustomerCityColumn) = System.Convert.DBNull
    End Sub

    Public Property fldCustomerState() As String
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerStateColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerState' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerStateColumn) = value
        End Set
    End Property

    Public Function IsfldCustomerStateNull() As Boolean
        Return IsNull(m_dtCustomer.fldCustomerStateColumn)
    End Function

    Public Sub SetfldCustomerStateNull()
        Me(m_dtCustomer.fldCustomerStateColumn) = System.Convert.DBNull
    End Sub

    Public Property fldCustomerPostcode() As String
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerPostcodeColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerPostcode' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerPostcodeColumn) = value
        End Set
    End Property

    Public Function IsfldCustomerPostcodeNull() As Boolean
        Return IsNull(m_dtCustomer.fldCustomerPostcodeColumn)
    End Function

    Public Sub SetfldCustomerPostcodeNull()
        Me(m_dtCustomer.fldCustomerPostcodeColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Tel, like the other nullable string columns, returns the stored string unchanged. Only
    ''' DBNull is turned into an exception.
    ''' </summary>
    Public Property fldCustomerTel() As String
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerTelColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerTel' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerTelColumn) = value
        End Set
    End Property

    Public Function IsfldCustomerTelNull() As Boolean
        Return IsNull(m_dtCustomer.fldCustomerTelColumn)
    End Function

    Public Sub SetfldCustomerTelNull()
        Me(m_dtCustomer.fldCustomerTelColumn) = System.Convert.DBNull
    End Sub

    Public Property fldCustomerFax() As String
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerFaxColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerFax' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerFaxColumn) = value
        End Set
    End Property

    Public Function IsfldCustomerFaxNull() As Boolean
        Return IsNull(m_dtCustomer.fldCustomerFaxColumn)
    End Function

    Public Sub SetfldCustomerFaxNull()
        Me(m_dtCustomer.fldCustomerFaxColumn) = System.Convert.DBNull
    End Sub

    Public Property fldCustomerEmail() As String
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerEmailColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerEmail' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerEmailColumn) = value
        End Set
    End Property

    Public Function IsfldCustomerEmailNull() As Boolean
        Return IsNull(m_dtCustomer.fldCustomerEmailColumn)
    End Function

    Public Sub SetfldCustomerEmailNull()
        Me(m_dtCustomer.fldCustomerEmailColumn) = System.Convert.DBNull
    End Sub

    Public Property fldCustomerWeb() As String
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerWebColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerWeb' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerWebColumn) = value
        End Set
    End Property

    Public Function IsfldCustomerWebNull() As Boolean
        Return IsNull(m_dtCustomer.fldCustomerWebColumn)
    End Function

    Public Sub SetfldCustomerWebNull()
        Me(m_dtCustomer.fldCustomerWebColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' ABN is stored as free text with no format check here. Any string, including an empty one, is
    ''' accepted.
    ''' </summary>
    Public Property fldCustomerABN() As String
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerABNColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerABN' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerABNColumn) = value
        End Set
    End Property

    Public Function IsfldCustomerABNNull() As Boolean
        Return IsNull(m_dtCustomer.fldCustomerABNColumn)
    End Function

    Public Sub SetfldCustomerABNNull()
        Me(m_dtCustomer.fldCustomerABNColumn) = System.Convert.DBNull
    End Sub

    Public Property fldCustomerContact1() As String
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerContact1Column), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerContact1' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerContact1Column) = value
        End Set
    End Property

    Public Function IsfldCustomerContact1Null() As Boolean
        Return IsNull(m_dtCustomer.fldCustomerContact1Column)
    End Function

    Public Sub SetfldCustomerContact1Null()
        Me(m_dtCustomer.fldCustomerContact1Column) = System.Convert.DBNull
    End Sub

    Public Property fldCustomerContact2() As String
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerContact2Column), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerContact2' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(m_dtCustomer.fldCustomerContact2Column) = value
        End Set
    End Property

    Public Function IsfldCustomerContact2Null() As Boolean
        Return IsNull(m_dtCustomer.fldCustomerContact2Column)
    End Function

    Public Sub SetfldCustomerContact2Null()
        Me(m_dtCustomer.fldCustomerContact2Column) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' After SetfldCustomerActiveNull, reading this property throws StrongTypingException rather
    ''' than returning False. Use IsfldCustomerActiveNull to tell the two states apart.
    ''' </summary>
    Public Property fldCustomerActive() As Boolean
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerActiveColumn), Boolean)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerActive' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Boolean)
            Me(m_dtCustomer.fldCustomerActiveColumn) = value
        End Set
    End Property

    Public Function IsfldCustomerActiveNull() As Boolean
        Return IsNull(m_dtCustomer.fldCustomerActiveColumn)
    End Function

    ''' <summary>
    ''' Sets the cell to DBNull, which the column permits because AllowDBNull is True.
    ''' </summary>
    Public Sub SetfldCustomerActiveNull()
        Me(m_dtCustomer.fldCustomerActiveColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' A DBNull cell makes this getter throw StrongTypingException rather than return 0. Before
    ''' reading, test the cell with the inherited IsNull, using the table's fldCustomerPointsColumn.
    ''' </summary>
    Public Property fldCustomerPoints() As Long
        Get
            Try
                Return CType(Me(m_dtCustomer.fldCustomerPointsColumn), Long)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldCustomerPoints' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Long)
            Me(m_dtCustomer.fldCustomerPointsColumn) = value
        End Set
    End Property

End Class 'clsDrCustomer

End Class 'clsDbCustomer
