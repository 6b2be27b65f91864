Partial Friend NotInheritable Class clsDbPosAdvert

    Partial Friend Class clsDtPosAdvert

        ''' <summary>
        ''' The base DataTable handling runs first, then the typed event is raised. The Is Nothing
        ''' test on the hidden event field skips building the args object when no handler is
        ''' attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PosAdvertRowChangingEvent) Is Nothing) Then
                ' The CType assumes every row in this table is a clsDrPosAdvert; a row of any
                ' other DataRow type would throw InvalidCastException here.
                RaiseEvent PosAdvertRowChanging(Me, New clsDtPosAdvertRowChangeEventArgs(CType(e.Row, clsDrPosAdvert), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' This is raised after the base handling, once the row's state has already changed, so
        ''' handlers should not read its current column values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PosAdvertRowDeletedEvent) Is Nothing) Then
                RaiseEvent PosAdvertRowDeleted(Me, New clsDtPosAdvertRowChangeEventArgs(CType(e.Row, clsDrPosAdvert), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' This is raised before the delete takes effect, so handlers can still read the row's
        ''' values here.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PosAdvertRowDeletingEvent) Is Nothing) Then
                RaiseEvent PosAdvertRowDeleting(Me, New clsDtPosAdvertRowChangeEventArgs(CType(e.Row, clsDrPosAdvert), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once instead of flagging it Deleted,
        ''' so no pending delete is kept for a later save. The deleting and deleted events still
        ''' fire.
        ''' </summary>
        Public Sub RemovePosAdvertRow(ByVal row As clsDrPosAdvert)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub PosAdvertRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosAdvertRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row: each property reads or writes one column through the column objects cached from
    ''' the owning table, with a plain CType in each getter. A DBNull cell makes that cast throw
    ''' InvalidCastException.
    ''' </summary>
    Friend Class clsDrPosAdvert
        Inherits DataRow

        Private m_dtPosAdvert As clsDtPosAdvert

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning table so every property can reach its column objects; the cast
            ' assumes the builder belongs to a clsDtPosAdvert.
            Me.m_dtPosAdvert = CType(Me.Table, clsDtPosAdvert)
        End Sub

        Public Property AdvertGuid() As Guid
            Get
                Return CType(Me(Me.m_dtPosAdvert.AdvertGuidColumn), Guid)
            End Get
            Set(ByVal Value As Guid)
                Me(Me.m_dtPosAdvert.AdvertGuidColumn) = Value
            End Set
        End Property

        Public Property AdvertLength() As Date
            Get
                Return CType(Me(Me.m_dtPosAdvert.AdvertLengthColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dtPosAdvert.AdvertLengthColumn) = Value
            End Set
        End Property

        Public Property AdvertFrequency() As Double
            Get
                Return CType(Me(Me.m_dtPosAdvert.AdvertFrequencyColumn), Double)
            End Get
            Set(ByVal Value As Double)
                Me(Me.m_dtPosAdvert.AdvertFrequencyColumn) = Value
            End Set
        End Property

        Public Property AdvertDisplayCount() As Integer
            Get
                Return CType(Me(Me.m_dtPosAdvert.AdvertDisplayCountColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosAdvert.AdvertDisplayCountColumn) = Value
            End Set
        End Property

        Public Property AdvertFileName() As String
            Get
                Return CType(Me(Me.m_dtPosAdvert.AdvertFileNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosAdvert.AdvertFileNameColumn) = Value
            End Set
        End Property

        Public Property AdvertEnabled() As Boolean
            Get
                Return CType(Me(Me.m_dtPosAdvert.AdvertEnabledColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPosAdvert.AdvertEnabledColumn) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Pairs the typed advert row with the DataRowAction reported by the table, for the typed row
    ''' events raised above.
    ''' </summary>
    Friend Class clsDtPosAdvertRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrPosAdvert
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPosAdvert, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPosAdvert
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
