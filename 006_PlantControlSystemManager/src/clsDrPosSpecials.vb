Partial Friend NotInheritable Class clsDbPosSpecials

    Partial Friend Class clsDtPosSpecials

        ''' <summary>
        ''' The base handling runs first, then the typed event with the row cast to
        ''' clsDrPosSpecials, and only when a handler is attached so that idle deletions allocate no
        ''' event args.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PosSpecialsRowDeletedEvent) Is Nothing) Then
                RaiseEvent PosSpecialsRowDeleted(Me, New clsDtPosSpecialsRowChangeEventArgs(CType(e.Row, clsDrPosSpecials), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before the row is marked deleted, while its values are still readable by handlers.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PosSpecialsRowDeletingEvent) Is Nothing) Then
                RaiseEvent PosSpecialsRowDeleting(Me, New clsDtPosSpecialsRowChangeEventArgs(CType(e.Row, clsDrPosSpecials), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove is Delete plus AcceptChanges for the row, so the removal is final in the
        ''' table and is not queued as a pending deletion.
        ''' </summary>
        Public Sub RemovePosSpecialsRow(ByVal row As clsDrPosSpecials)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature shared by the typed row events of clsDtPosSpecials.
        ''' </summary>
        Public Delegate Sub PosSpecialsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosSpecialsRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row for clsDtPosSpecials, and every property goes through the column fields of the
    ''' cached owning table.
    ''' </summary>
    Friend Class clsDrPosSpecials
        Inherits DataRow

        Private m_dtPosSpecials As clsDtPosSpecials

        ''' <summary>
        ''' MyBase.New has already attached the row to its table, so the cast gives the typed table
        ''' whose column properties the accessors use.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPosSpecials = CType(Me.Table, clsDtPosSpecials)
        End Sub

        ''' <summary>
        ''' There is no DBNull check here, so a DBNull value makes CType throw a raw
        ''' InvalidCastException; the same holds for every property in this row.
        ''' </summary>
        Public Property SpecialID() As Guid
            Get
                Return CType(Me(Me.m_dtPosSpecials.SpecialIDColumn), Guid)
            End Get
            Set(ByVal Value As Guid)
                Me(Me.m_dtPosSpecials.SpecialIDColumn) = Value
            End Set
        End Property

        Public Property SpecialName() As String
            Get
                Return CType(Me(Me.m_dtPosSpecials.SpecialNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosSpecials.SpecialNameColumn) = Value
            End Set
        End Property

        Public Property SpecialTotal() As Decimal
            Get
                Return CType(Me(Me.m_dtPosSpecials.SpecialTotalColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPosSpecials.SpecialTotalColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Conversion here follows VB CType rules for Boolean, so a stored non-Boolean value is
        ''' converted rather than rejected.
        ''' </summary>
        Public Property SpecialEnabled() As Boolean
            Get
                Return CType(Me(Me.m_dtPosSpecials.SpecialEnabledColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPosSpecials.SpecialEnabledColumn) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Pairs the typed row with the action that triggered the event; both are read-only after
    ''' construction.
    ''' </summary>
    Friend Class clsDtPosSpecialsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrPosSpecials
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPosSpecials, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPosSpecials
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
