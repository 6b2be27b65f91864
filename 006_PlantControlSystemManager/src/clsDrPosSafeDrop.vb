Partial Friend NotInheritable Class clsDbPosSafeDrop

    Partial Friend Class clsDtPosSafeDrop

        ''' <summary>
        ''' Performs the same rebinding as the product menu table. It looks up the six existing
        ''' columns by name after the base clone has copied them, so the m_dc fields refer to the
        ''' clone's columns.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcSafeDropGuid = MyBase.Columns(FieldNameSafeDropGuid)
            Me.m_dcSafeDropDate = MyBase.Columns(FieldNameSafeDropDate)
            Me.m_dcSafeDropShiftID = MyBase.Columns(FieldNameSafeDropShiftID)
            Me.m_dcSafeDropUser = MyBase.Columns(FieldNameSafeDropUser)
            Me.m_dcSafeDropTerminal = MyBase.Columns(FieldNameSafeDropTerminal)
            Me.m_dcSafeDropAmount = MyBase.Columns(FieldNameSafeDropAmount)
        End Sub

        ''' <summary>
        ''' Creates the six columns in order. None of them allows DBNull and none has a default, so
        ''' a row from NewPosSafeDropRow must have all six set before AddPosSafeDropRow, or Rows.Add
        ''' raises NoNullAllowedException.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcSafeDropGuid = New DataColumn(FieldNameSafeDropGuid, GetType(Guid), Nothing, MappingType.Element)
            Me.m_dcSafeDropGuid.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSafeDropGuid)
            Me.m_dcSafeDropDate = New DataColumn(FieldNameSafeDropDate, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcSafeDropDate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSafeDropDate)
            ' The shift ID is a 64-bit Long, unlike the Integer columns of the product menu table.
            Me.m_dcSafeDropShiftID = New DataColumn(FieldNameSafeDropShiftID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcSafeDropShiftID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSafeDropShiftID)
            Me.m_dcSafeDropUser = New DataColumn(FieldNameSafeDropUser, GetType(String), Nothing, MappingType.Element)
            Me.m_dcSafeDropUser.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSafeDropUser)
            Me.m_dcSafeDropTerminal = New DataColumn(FieldNameSafeDropTerminal, GetType(String), Nothing, MappingType.Element)
            Me.m_dcSafeDropTerminal.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSafeDropTerminal)
            ' The amount is Decimal, so a value such as 0.1 is held exactly rather than as a
            ' binary floating-point approximation.
            Me.m_dcSafeDropAmount = New DataColumn(FieldNameSafeDropAmount, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcSafeDropAmount.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSafeDropAmount)
        End Sub

        ''' <summary>
        ''' Rows.Add throws if the row already belongs to a table or still has any column at DBNull.
        ''' On success the typed Changing and Changed events fire with action Add.
        ''' </summary>
        Public Overloads Sub AddPosSafeDropRow(ByVal row As clsDrPosSafeDrop)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' MyBase.Clone copies only the schema, through CreateInstance. InitVars then rebinds the
        ''' clone's column fields to its own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtPosSafeDrop = CType(MyBase.Clone, clsDtPosSafeDrop)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosSafeDrop()
        End Function

        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder always returns a clsDrPosSafeDrop; the new
        ''' row stays detached until it is added.
        ''' </summary>
        Public Function NewPosSafeDropRow() As clsDrPosSafeDrop
            Return CType(Me.NewRow, clsDrPosSafeDrop)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPosSafeDrop(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPosSafeDrop)
        End Function

        ''' <summary>
        ''' The base handlers run first. The typed event is raised only when its backing field holds
        ''' a handler, which avoids building event args needlessly.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PosSafeDropRowChangedEvent) Is Nothing) Then
                RaiseEvent PosSafeDropRowChanged(Me, New clsDtPosSafeDropRowChangeEventArgs(CType(e.Row, clsDrPosSafeDrop), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PosSafeDropRowChangingEvent) Is Nothing) Then
                RaiseEvent PosSafeDropRowChanging(Me, New clsDtPosSafeDropRowChangeEventArgs(CType(e.Row, clsDrPosSafeDrop), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' After a delete the row's current values can no longer be read, so handlers must use the
        ''' Original version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PosSafeDropRowDeletedEvent) Is Nothing) Then
                RaiseEvent PosSafeDropRowDeleted(Me, New clsDtPosSafeDropRowChangeEventArgs(CType(e.Row, clsDrPosSafeDrop), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before the delete takes effect, so the row's values are still readable through the
        ''' typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PosSafeDropRowDeletingEvent) Is Nothing) Then
                RaiseEvent PosSafeDropRowDeleting(Me, New clsDtPosSafeDropRowChangeEventArgs(CType(e.Row, clsDrPosSafeDrop), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row at once, equivalent to Delete followed by AcceptChanges, so it leaves no
        ''' Deleted row behind to propagate.
        ''' </summary>
        Public Sub RemovePosSafeDropRow(ByVal row As clsDrPosSafeDrop)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub PosSafeDropRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosSafeDropRowChangeEventArgs)

    End Class

    Friend Class clsDrPosSafeDrop
        Inherits DataRow

        Private m_dtPosSafeDrop As clsDtPosSafeDrop

        ''' <summary>
        ''' The builder ties the row to its table, so the cached cast is valid from construction
        ''' onward.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPosSafeDrop = CType(Me.Table, clsDtPosSafeDrop)
        End Sub

        Public Property SafeDropGuid() As Guid
            Get
                ' No getter in this class guards its cast, because every column disallows DBNull
                ' once the row is in the table. A detached new row still holding DBNull gives a
                ' plain InvalidCastException instead.
                Return CType(Me(Me.m_dtPosSafeDrop.SafeDropGuidColumn), Guid)
            End Get
            Set(ByVal Value As Guid)
                Me(Me.m_dtPosSafeDrop.SafeDropGuidColumn) = Value
            End Set
        End Property

        Public Property SafeDropDate() As Date
            Get
                Return CType(Me(Me.m_dtPosSafeDrop.SafeDropDateColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dtPosSafeDrop.SafeDropDateColumn) = Value
            End Set
        End Property

        Public Property SafeDropShiftID() As Long
            Get
                Return CType(Me(Me.m_dtPosSafeDrop.SafeDropShiftIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtPosSafeDrop.SafeDropShiftIDColumn) = Value
            End Set
        End Property

        Public Property SafeDropUser() As String
            Get
                Return CType(Me(Me.m_dtPosSafeDrop.SafeDropUserColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosSafeDrop.SafeDropUserColumn) = Value
            End Set
        End Property

        Public Property SafeDropTerminal() As String
            Get
                Return CType(Me(Me.m_dtPosSafeDrop.SafeDropTerminalColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosSafeDrop.SafeDropTerminalColumn) = Value
            End Set
        End Property

        Public Property SafeDropAmount() As Decimal
            Get
                Return CType(Me(Me.m_dtPosSafeDrop.SafeDropAmountColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPosSafeDrop.SafeDropAmountColumn) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Event data for the typed safe-drop events: the row and the action are fixed at construction
    ''' and read-only afterwards.
    ''' </summary>
    Friend Class clsDtPosSafeDropRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrPosSafeDrop
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPosSafeDrop, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPosSafeDrop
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
