' Wraps one table of delivery events in strongly typed ADO.NET classes: a DataTable subclass, its
' DataRow subclass and the arguments for its row events. The table overrides the base row-change
' hooks and re-raises each one as a typed event that carries the row already cast to
' clsRalbetoDrDeliveryEvent. Each row caches its owning table when it is built and reads and
' writes every field through that table's column objects, casting the stored Object to the
' property type. Five columns (HooksUsed, HooksReturned, GpsLongitude, GpsLatitude, DeviceID) may
' hold DBNull, so each has an Is…Null check and a Set…Null writer, and callers should test before
' they read.
Partial Friend NotInheritable Class clsRalbetoDbDeliveryEvent
#Region "Tabellen"
    ''' <summary>
    ''' Delivery Event
    ''' </summary>
    Partial Friend Class clsRalbetoDtDeliveryEvent
        Inherits TypedTableBase(Of clsRalbetoDrDeliveryEvent)

        ''' <summary>
        ''' Runs the base hook first, so handlers attached to the untyped RowChanging event are
        ''' called before the typed one; e.Action tells a handler whether an add, a change or
        ''' another action is under way.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            ' The hidden backing field of a VB event is Nothing while no handler is attached, so
            ' the typed arguments are only created when someone is listening.
            If (Not (Me.DeliveryEventRowChangingEvent) Is Nothing) Then
                RaiseEvent DeliveryEventRowChanging(Me, New clsRalbetoDtDeliveryEventRowChangeEventArgs(CType(e.Row, clsRalbetoDrDeliveryEvent), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after the row has been deleted; the row in the arguments is then in the Deleted
        ''' state, so reading its column properties through the current version fails.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DeliveryEventRowDeletedEvent) Is Nothing) Then
                RaiseEvent DeliveryEventRowDeleted(Me, New clsRalbetoDtDeliveryEventRowChangeEventArgs(CType(e.Row, clsRalbetoDrDeliveryEvent), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the delete takes effect, while the row's values can still be read through
        ''' the typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DeliveryEventRowDeletingEvent) Is Nothing) Then
                RaiseEvent DeliveryEventRowDeleting(Me, New clsRalbetoDtDeliveryEventRowChangeEventArgs(CType(e.Row, clsRalbetoDrDeliveryEvent), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection and accepts the change, so no pending
        ''' delete remains for a later database update; use the row's Delete method when that is
        ''' needed. The delete events above still fire.
        ''' </summary>
        Public Sub RemoveDeliveryEventRow(ByVal row As clsRalbetoDrDeliveryEvent)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' The typed handlers receive the row already cast to clsRalbetoDrDeliveryEvent, so they need
        ''' no cast of their own.
        ''' </summary>
        Public Delegate Sub DeliveryEventRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtDeliveryEventRowChangeEventArgs)
    End Class

#End Region

#Region "Datenzeilen"
    ''' <summary>
    ''' Delivery Event
    ''' </summary>
    Friend Class clsRalbetoDrDeliveryEvent
        Inherits DataRow

        ''' <summary>
        ''' Set once in the constructor and not reassigned in this code, so every property below
        ''' relies on the row belonging to a clsRalbetoDtDeliveryEvent table.
        ''' </summary>
        Private m_dtDeliveryEvent As clsRalbetoDtDeliveryEvent

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning table so the column properties can be looked up without a cast on
            ' every access. The cast fails unless the row is built by a clsRalbetoDtDeliveryEvent
            ' table.
            Me.m_dtDeliveryEvent = CType(Me.Table, clsRalbetoDtDeliveryEvent)
        End Sub

        ''' <summary>
        ''' This and the next ten properties have no null handling: a DBNull in their column makes
        ''' the cast to the property type fail instead of returning a default.
        ''' </summary>
        Public Property DeliveryEventID() As Integer
            Get
                Return CType(Me(Me.m_dtDeliveryEvent.DeliveryEventIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDeliveryEvent.DeliveryEventIDColumn) = value
            End Set
        End Property

        Public Property DeliveryID() As Integer
            Get
                Return CType(Me(Me.m_dtDeliveryEvent.DeliveryIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDeliveryEvent.DeliveryIDColumn) = value
            End Set
        End Property

        Public Property OrderID() As Integer
            Get
                Return CType(Me(Me.m_dtDeliveryEvent.OrderIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDeliveryEvent.OrderIDColumn) = value
            End Set
        End Property

        Public Property DeliveryAcceptPerson() As String
            Get
                Return CType(Me(Me.m_dtDeliveryEvent.DeliveryAcceptPersonColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtDeliveryEvent.DeliveryAcceptPersonColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the array object held in the row, so changing its bytes in place alters the
        ''' row's data without going through the setter or raising the change events.
        ''' </summary>
        Public Property DeliveryAcceptSignature() As Byte()
            Get
                Return CType(Me(Me.m_dtDeliveryEvent.DeliveryAcceptSignatureColumn), Byte())
            End Get
            Set(ByVal value As Byte())
                Me(Me.m_dtDeliveryEvent.DeliveryAcceptSignatureColumn) = value
            End Set
        End Property

        Public Property PaymentType() As String
            Get
                Return CType(Me(Me.m_dtDeliveryEvent.PaymentTypeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtDeliveryEvent.PaymentTypeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The value is kept as Decimal, so amounts such as 12.50 are stored without binary
        ''' rounding.
        ''' </summary>
        Public Property PaymentAmount() As Decimal
            Get
                Return CType(Me(Me.m_dtDeliveryEvent.PaymentAmountColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtDeliveryEvent.PaymentAmountColumn) = value
            End Set
        End Property

        Public Property DeliveryAcceptTimestamp() As Date
            Get
                Return CType(Me(Me.m_dtDeliveryEvent.DeliveryAcceptTimestampColumn), Date)
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtDeliveryEvent.DeliveryAcceptTimestampColumn) = value
            End Set
        End Property

        Public Property DeliverEmployeeID() As Integer
            Get
                Return CType(Me(Me.m_dtDeliveryEvent.DeliverEmployeeIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDeliveryEvent.DeliverEmployeeIDColumn) = value
            End Set
        End Property

        Public Property DeliveredCartonCount() As Integer
            Get
                Return CType(Me(Me.m_dtDeliveryEvent.DeliveredCartonCountColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDeliveryEvent.DeliveredCartonCountColumn) = value
            End Set
        End Property

        Public Property DeliveredHookCount() As Integer
            Get
                Return CType(Me(Me.m_dtDeliveryEvent.DeliveredHookCountColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDeliveryEvent.DeliveredHookCountColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' For the nullable columns a failed cast is rethrown as StrongTypingException with the
        ''' InvalidCastException as its inner exception. For example, a row whose HooksUsed is
        ''' DBNull gives True from IsHooksUsedNull and throws on this getter; after HooksUsed = 3
        ''' the check gives False and the getter returns 3.
        ''' </summary>
        Public Property HooksUsed() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtDeliveryEvent.HooksUsedColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'HooksUsed' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDeliveryEvent.HooksUsedColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Call this before reading HooksUsed to avoid the exception from the getter.
        ''' </summary>
        Public Function IsHooksUsedNull() As Boolean
            Return Me.IsNull(Me.m_dtDeliveryEvent.HooksUsedColumn)
        End Function

        ''' <summary>
        ''' Writing Convert.DBNull goes through the same indexer as the setter, so it also counts as
        ''' a change to the row and raises the change events.
        ''' </summary>
        Public Sub SetHooksUsedNull()
            Me(Me.m_dtDeliveryEvent.HooksUsedColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same pattern as HooksUsed: reading throws StrongTypingException while the column holds
        ''' DBNull.
        ''' </summary>
        Public Property HooksReturned() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtDeliveryEvent.HooksReturnedColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'HooksReturned' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDeliveryEvent.HooksReturnedColumn) = value
            End Set
        End Property

        Public Function IsHooksReturnedNull() As Boolean
            Return Me.IsNull(Me.m_dtDeliveryEvent.HooksReturnedColumn)
        End Function

        Public Sub SetHooksReturnedNull()
            Me(Me.m_dtDeliveryEvent.HooksReturnedColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The coordinates are Decimal and may both be missing. Check IsGpsLongitudeNull and
        ''' IsGpsLatitudeNull before reading, because one may be set while the other is still
        ''' DBNull.
        ''' </summary>
        Public Property GpsLongitude() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtDeliveryEvent.GpsLongitudeColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'GpsLongitude' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtDeliveryEvent.GpsLongitudeColumn) = value
            End Set
        End Property

        Public Function IsGpsLongitudeNull() As Boolean
            Return Me.IsNull(Me.m_dtDeliveryEvent.GpsLongitudeColumn)
        End Function

        Public Sub SetGpsLongitudeNull()
            Me(Me.m_dtDeliveryEvent.GpsLongitudeColumn) = Convert.DBNull
        End Sub

        Public Property GpsLatitude() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtDeliveryEvent.GpsLatitudeColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'GpsLatitude' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtDeliveryEvent.GpsLatitudeColumn) = value
            End Set
        End Property

        Public Function IsGpsLatitudeNull() As Boolean
            Return Me.IsNull(Me.m_dtDeliveryEvent.GpsLatitudeColumn)
        End Function

        Public Sub SetGpsLatitudeNull()
            Me(Me.m_dtDeliveryEvent.GpsLatitudeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Nullable like the GPS columns, so a row with no value here reports True from
        ''' IsDeviceIDNull until a number is assigned.
        ''' </summary>
        Public Property DeviceID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtDeliveryEvent.DeviceIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'DeviceID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtDeliveryEvent.DeviceIDColumn) = value
            End Set
        End Property

        Public Function IsDeviceIDNull() As Boolean
            Return Me.IsNull(Me.m_dtDeliveryEvent.DeviceIDColumn)
        End Function

        Public Sub SetDeviceIDNull()
            Me(Me.m_dtDeliveryEvent.DeviceIDColumn) = Convert.DBNull
        End Sub

    End Class

#End Region

#Region "Dateninhalte bei ChangeEvent"
    ''' <summary>
    ''' Delivery Event
    ''' </summary>
    Friend Class clsRalbetoDtDeliveryEventRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Both values are set only by the constructor and exposed read-only, so a handler cannot
        ''' swap the row or the action seen by later handlers.
        ''' </summary>
        Private eventRow As clsRalbetoDrDeliveryEvent
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Called by the table's overridden hooks with the row cast from the untyped arguments and
        ''' the action passed on unchanged.
        ''' </summary>
        Public Sub New(ByVal row As clsRalbetoDrDeliveryEvent, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrDeliveryEvent
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Tells handlers which kind of change raised the event, for example Delete in the deleting
        ''' and deleted events.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

#End Region

End Class
