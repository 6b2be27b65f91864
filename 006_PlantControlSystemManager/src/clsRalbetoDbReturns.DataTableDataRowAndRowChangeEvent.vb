' Defines a strongly typed table of return records on top of the ADO.NET DataTable, with a row
' class that exposes each of its eleven columns as a typed property and an event-argument class
' that carries a typed row and its action. NewRow goes through NewRowFromBuilder, so every row the
' table creates is a clsRalbetoDrReturns that caches its owning table and reads its cells through
' that table's column fields. InitClass fixes the column order that the positional AddReturnsRow
' overload relies on, while InitVars re-binds the column fields by name after Clone. The row
' events of the base table are re-raised as typed events carrying the same row and action.
Partial Friend NotInheritable Class clsRalbetoDbReturns

    Partial Friend Class clsRalbetoDtReturns
        Inherits Global.System.Data.TypedTableBase(Of clsRalbetoDrReturns)

        ''' <summary>
        ''' Handlers of the typed row events receive the table as sender and a typed row with its
        ''' DataRowAction.
        ''' </summary>
        Public Delegate Sub ReturnsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtReturnsRowChangeEventArgs)

        ''' <summary>
        ''' Attaches a row built with NewReturnsRow; Rows.Add rejects a row that already belongs to
        ''' a table or breaks a column constraint.
        ''' </summary>
        Public Overloads Sub AddReturnsRow(ByVal row As clsRalbetoDrReturns)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are positional and must follow the column order laid down in InitClass: ReturnID
        ''' at index 0 through CompanyName at index 10.
        ''' </summary>
        Public Overloads Function AddReturnsRow(ByVal ReturnID As Integer, ByVal VehicleID As Integer, ByVal EmployeeID As Integer, ByVal InvoiceNo As String, ByVal TimeStamp As Date, ByVal CartonCount As Integer, ByVal HookCount As Integer, ByVal Notes As String, ByVal Emailed As Boolean, ByVal FailureReason As String, ByVal CompanyName As String) As clsRalbetoDrReturns
            Dim rowclsRalbetoDrReturns As clsRalbetoDrReturns = CType(Me.NewRow, clsRalbetoDrReturns)
            ' A Nothing entry takes the column default, DBNull here, so Nothing for InvoiceNo or
            ' Notes makes Rows.Add reject the row, while FailureReason and CompanyName accept it.
            Dim columnValuesArray() As Object = New Object() {ReturnID, VehicleID, EmployeeID, InvoiceNo, TimeStamp, CartonCount, HookCount, Notes, Emailed, FailureReason, CompanyName}
            rowclsRalbetoDrReturns.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsRalbetoDrReturns)
            Return rowclsRalbetoDrReturns
        End Function

        ''' <summary>
        ''' The base Clone copies the schema through CreateInstance, but the copy's cached column
        ''' fields stay unset until InitVars looks the columns up again, so the copy's row accessors
        ''' would fail without that call.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsRalbetoDtReturns = CType(MyBase.Clone, clsRalbetoDtReturns)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets the base class build empty copies of this derived type rather than a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsRalbetoDtReturns()
        End Function

        ''' <summary>
        ''' Rebinds each cached column field by name. Columns.Item returns Nothing for a name it
        ''' cannot find, and every row property that uses that field then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcReturnID = Me.Columns.Item(FieldNameReturnID)
            Me.m_dcVehicleID = Me.Columns.Item(FieldNameVehicleID)
            Me.m_dcEmployeeID = Me.Columns.Item(FieldNameEmployeeID)
            Me.m_dcInvoiceNo = Me.Columns.Item(FieldNameInvoiceNo)
            Me.m_dcTimeStamp = Me.Columns.Item(FieldNameTimeStamp)
            Me.m_dcCartonCount = Me.Columns.Item(FieldNameCartonCount)
            Me.m_dcHookCount = Me.Columns.Item(FieldNameHookCount)
            Me.m_dcNotes = Me.Columns.Item(FieldNameNotes)
            Me.m_dcEmailed = Me.Columns.Item(FieldNameEmailed)
            Me.m_dcFailureReason = Me.Columns.Item(FieldNameFailureReason)
            Me.m_dcCompanyName = Me.Columns.Item(FieldNameCompanyName)
        End Sub

        ''' <summary>
        ''' Column order here defines the ItemArray positions. Only FailureReason and CompanyName
        ''' allow DBNull, so they alone have IsNull and SetNull helpers on the row.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcReturnID = New Global.System.Data.DataColumn(FieldNameReturnID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcReturnID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcReturnID)
            Me.m_dcVehicleID = New Global.System.Data.DataColumn(FieldNameVehicleID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcVehicleID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcVehicleID)
            Me.m_dcEmployeeID = New Global.System.Data.DataColumn(FieldNameEmployeeID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcEmployeeID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcEmployeeID)
            Me.m_dcInvoiceNo = New Global.System.Data.DataColumn(FieldNameInvoiceNo, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcInvoiceNo.AllowDBNull = False
            Me.Columns.Add(Me.m_dcInvoiceNo)
            Me.m_dcTimeStamp = New Global.System.Data.DataColumn(FieldNameTimeStamp, GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcTimeStamp.AllowDBNull = False
            Me.Columns.Add(Me.m_dcTimeStamp)
            Me.m_dcCartonCount = New Global.System.Data.DataColumn(FieldNameCartonCount, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcCartonCount.AllowDBNull = False
            Me.Columns.Add(Me.m_dcCartonCount)
            Me.m_dcHookCount = New Global.System.Data.DataColumn(FieldNameHookCount, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcHookCount.AllowDBNull = False
            Me.Columns.Add(Me.m_dcHookCount)
            Me.m_dcNotes = New Global.System.Data.DataColumn(FieldNameNotes, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcNotes.AllowDBNull = False
            Me.Columns.Add(Me.m_dcNotes)
            Me.m_dcEmailed = New Global.System.Data.DataColumn(FieldNameEmailed, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcEmailed.AllowDBNull = False
            Me.Columns.Add(Me.m_dcEmailed)
            Me.m_dcFailureReason = New Global.System.Data.DataColumn(FieldNameFailureReason, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcFailureReason.AllowDBNull = True
            Me.Columns.Add(Me.m_dcFailureReason)
            Me.m_dcCompanyName = New Global.System.Data.DataColumn(FieldNameCompanyName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcCompanyName.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCompanyName)
        End Sub

        ''' <summary>
        ''' The row is detached and all of its cells hold DBNull. The caller sets the non-nullable
        ''' columns, then passes the row to AddReturnsRow.
        ''' </summary>
        Public Function NewReturnsRow() As clsRalbetoDrReturns
            Return CType(Me.NewRow, clsRalbetoDrReturns)
        End Function

        ''' <summary>
        ''' This makes NewRow return clsRalbetoDrReturns, which the casts in NewReturnsRow and
        ''' AddReturnsRow depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsRalbetoDrReturns(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row class to use when it creates typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsRalbetoDrReturns)
        End Function

        ''' <summary>
        ''' The base call runs first, so plain RowChanged handlers fire before the typed event. The
        ''' hidden ReturnsRowChangedEvent field is Nothing while no handler is attached, which skips
        ''' building the argument object.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ReturnsRowChangedEvent) Is Nothing) Then
                RaiseEvent ReturnsRowChanged(Me, New clsRalbetoDtReturnsRowChangeEventArgs(CType(e.Row, clsRalbetoDrReturns), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before the change is committed, so an exception from a handler here stops the
        ''' change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ReturnsRowChangingEvent) Is Nothing) Then
                RaiseEvent ReturnsRowChanging(Me, New clsRalbetoDtReturnsRowChangeEventArgs(CType(e.Row, clsRalbetoDrReturns), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' The row passed here is already in the Deleted state, so handlers that read its typed
        ''' properties hit DeletedRowInaccessibleException unless they ask for the original version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ReturnsRowDeletedEvent) Is Nothing) Then
                RaiseEvent ReturnsRowDeleted(Me, New clsRalbetoDtReturnsRowChangeEventArgs(CType(e.Row, clsRalbetoDrReturns), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before the row is marked deleted, so handlers can still read its current values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ReturnsRowDeletingEvent) Is Nothing) Then
                RaiseEvent ReturnsRowDeleting(Me, New clsRalbetoDtReturnsRowChangeEventArgs(CType(e.Row, clsRalbetoDrReturns), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row at once instead of marking it Deleted, so no delete for it
        ''' is left pending in the table's changes.
        ''' </summary>
        Public Sub RemoveReturnsRow(ByVal row As clsRalbetoDrReturns)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    '''Represents strongly named DataRow class.
    ''' </summary>
    Friend Class clsRalbetoDrReturns
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The owning table, cached so each property can reach its column objects without casting
        ''' Me.Table again.
        ''' </summary>
        Private m_dtReturns As clsRalbetoDtReturns

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The cast holds because the builder comes from a clsRalbetoDtReturns through
            ' NewRowFromBuilder.
            Me.m_dtReturns = CType(Me.Table, clsRalbetoDtReturns)
        End Sub

        Public Property ReturnID() As Integer
            Get
                ' CType of DBNull throws InvalidCastException, so reading ReturnID on a freshly
                ' created row before it is set throws.
                Return CType(Me(Me.m_dtReturns.ReturnIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                ' Assigning through the indexer raises the table's RowChanging and RowChanged
                ' events for an attached row.
                Me(Me.m_dtReturns.ReturnIDColumn) = value
            End Set
        End Property

        Public Property VehicleID() As Integer
            Get
                Return CType(Me(Me.m_dtReturns.VehicleIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtReturns.VehicleIDColumn) = value
            End Set
        End Property

        Public Property EmployeeID() As Integer
            Get
                Return CType(Me(Me.m_dtReturns.EmployeeIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtReturns.EmployeeIDColumn) = value
            End Set
        End Property

        Public Property InvoiceNo() As String
            Get
                ' InvoiceNo is non-nullable only once the row is in the table; before that, a
                ' detached row can still hold DBNull here.
                Return CType(Me(Me.m_dtReturns.InvoiceNoColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtReturns.InvoiceNoColumn) = value
            End Set
        End Property

        Public Property TimeStamp() As Date
            Get
                Return CType(Me(Me.m_dtReturns.TimeStampColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtReturns.TimeStampColumn) = value
            End Set
        End Property

        Public Property CartonCount() As Integer
            Get
                Return CType(Me(Me.m_dtReturns.CartonCountColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtReturns.CartonCountColumn) = value
            End Set
        End Property

        Public Property HookCount() As Integer
            Get
                Return CType(Me(Me.m_dtReturns.HookCountColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtReturns.HookCountColumn) = value
            End Set
        End Property

        Public Property Notes() As String
            Get
                Return CType(Me(Me.m_dtReturns.NotesColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtReturns.NotesColumn) = value
            End Set
        End Property

        Public Property Emailed() As Boolean
            Get
                Return CType(Me(Me.m_dtReturns.EmailedColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtReturns.EmailedColumn) = value
            End Set
        End Property

        Public Property FailureReason() As String
            Get
                ' An unset cell makes the cast throw. It is rethrown as StrongTypingException, so
                ' callers should test IsFailureReasonNull first.
                Try
                    Return CType(Me(Me.m_dtReturns.FailureReasonColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FailureReason' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtReturns.FailureReasonColumn) = value
            End Set
        End Property

        Public Function IsFailureReasonNull() As Boolean
            Return Me.IsNull(Me.m_dtReturns.FailureReasonColumn)
        End Function

        Public Sub SetFailureReasonNull()
            ' Convert.DBNull is DBNull.Value, which this column accepts because it allows DBNull.
            Me(Me.m_dtReturns.FailureReasonColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property CompanyName() As String
            Get
                Try
                    ' The same null guard as FailureReason applies; check IsCompanyNameNull before
                    ' reading.
                    Return CType(Me(Me.m_dtReturns.CompanyNameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CompanyName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtReturns.CompanyNameColumn) = value
            End Set
        End Property

        Public Function IsCompanyNameNull() As Boolean
            Return Me.IsNull(Me.m_dtReturns.CompanyNameColumn)
        End Function

        Public Sub SetCompanyNameNull()
            ' Clears CompanyName to DBNull, after which IsCompanyNameNull returns True and the
            ' getter throws.
            Me(Me.m_dtReturns.CompanyNameColumn) = Global.System.Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    '''Row event argument class
    ''' </summary>
    Friend Class clsRalbetoDtReturnsRowChangeEventArgs
        Inherits Global.System.EventArgs

        ''' <summary>
        ''' Holds the row and action passed in by the table's OnRow overrides; both are read-only
        ''' after construction.
        ''' </summary>
        Private eventRow As clsRalbetoDrReturns

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrReturns, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrReturns
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Tells handlers the kind of change, for example Add, Change or Delete, taken from the
        ''' base event's Action.
        ''' </summary>
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class
