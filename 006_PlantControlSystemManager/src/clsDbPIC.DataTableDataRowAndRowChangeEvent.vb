' Defines the typed table, row and event-argument classes for a two-column string table. A
' clsDrPIC row caches its owning clsDtPIC so its properties read and write through that table's
' column objects. The table raises PICRowDeleting with a clsDtPICRowChangeEventArgs that pairs the
' typed row with its DataRowAction.
Partial Friend NotInheritable Class clsDbPIC

    Partial Friend Class clsDtPIC
        Inherits TypedTableBase(Of clsDrPIC)

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' The base call runs first, so ordinary RowDeleting handlers fire before the typed
            ' event; a row that is not a clsDrPIC would make the cast throw InvalidCastException.
            MyBase.OnRowDeleting(e)
            RaiseEvent PICRowDeleting(Me, New clsDtPICRowChangeEventArgs(CType(e.Row, clsDrPIC), e.Action))
        End Sub

        Public Sub RemovePICRow(ByVal row As clsDrPIC)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub PICRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPICRowChangeEventArgs)

    End Class

    Friend Class clsDrPIC
        Inherits DataRow

        Private m_dtPIC As clsDtPIC

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Cached once here because each property accessor below needs the typed table's column
            ' objects.
            Me.m_dtPIC = CType(Me.Table, clsDtPIC)
        End Sub

        Public Property fldPICCode() As String
            Get
                ' CStr on a DBNull value throws InvalidCastException, so reading an unset field
                ' fails instead of returning Nothing.
                Return CStr(MyBase.Item(Me.m_dtPIC.fldPICCodeColumn))
            End Get
            Set(ByVal value As String)
                MyBase.Item(Me.m_dtPIC.fldPICCodeColumn) = value
            End Set
        End Property

        Public Property fldPICName() As String
            Get
                Return CStr(MyBase.Item(Me.m_dtPIC.fldPICNameColumn))
            End Get
            Set(ByVal value As String)
                MyBase.Item(Me.m_dtPIC.fldPICNameColumn) = value
            End Set
        End Property

    End Class

    Friend Class clsDtPICRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrPIC

        Private eventAction As DataRowAction

        ''' <summary>
        ''' Immutable after construction; both values are exposed read-only.
        ''' </summary>
        Public Sub New(ByVal row As clsDrPIC, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPIC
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
