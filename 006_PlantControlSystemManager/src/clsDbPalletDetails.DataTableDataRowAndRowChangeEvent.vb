' Defines the typed pallet-details pieces: a table that raises its own row-deleting event, a row
' class with typed column access, and the event args passed to handlers. Each row caches its
' owning table when it is built, and its properties read and write cells through that table's
' column objects. Columns that may be empty wrap failed casts in a StrongTypingException and offer
' paired Is…Null and Set…Null helpers.
Partial Friend NotInheritable Class clsDbPalletDetails

    Partial Friend Class clsDtPalletDetails
        Inherits Global.System.Data.TypedTableBase(Of clsDrPalletDetails)

        ''' <summary>
        ''' The base call runs first, so the untyped RowDeleting event fires before the typed one.
        ''' The event's backing delegate is checked so the args object is built only when a handler
        ''' is attached.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PalletDetailsRowDeletingEvent) Is Nothing) Then
                RaiseEvent PalletDetailsRowDeleting(Me, New clsDtPalletDetailsRowChangeEventArgs(CType(e.Row, clsDrPalletDetails), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once, so unlike Delete it leaves no
        ''' Deleted-state row behind for a later update.
        ''' </summary>
        Public Sub RemovePalletDetailsRow(ByVal row As clsDrPalletDetails)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub PalletDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbPalletDetails.clsDtPalletDetailsRowChangeEventArgs)

    End Class

    Friend Class clsDrPalletDetails
        Inherits Global.System.Data.DataRow

        Private m_dtPalletDetails As clsDtPalletDetails

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The builder supplies the owning table, so a row created for any other table type
            ' fails this cast during construction.
            Me.m_dtPalletDetails = CType(Me.Table, clsDtPalletDetails)
        End Sub

        Public Property fldPalletID() As Long
            Get
                ' Neither ID getter has a null guard, so a DBNull cell surfaces as a bare
                ' InvalidCastException rather than a StrongTypingException.
                Return CType(Me(Me.m_dtPalletDetails.fldPalletIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtPalletDetails.fldPalletIDColumn) = value
            End Set
        End Property

        Public Property fldTransactionID() As Long
            Get
                Return CType(Me(Me.m_dtPalletDetails.fldTransactionIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtPalletDetails.fldTransactionIDColumn) = value
            End Set
        End Property

        Public Property fldPalletCartonSold() As Boolean
            Get
                ' DBNull cannot convert to Boolean, so the cast failure is rethrown as a
                ' StrongTypingException. Callers should test IsfldPalletCartonSoldNull before
                ' reading.
                Try
                    Return CType(Me(Me.m_dtPalletDetails.fldPalletCartonSoldColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldPalletCartonSold' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtPalletDetails.fldPalletCartonSoldColumn) = value
            End Set
        End Property

        Public Function IsfldPalletCartonSoldNull() As Boolean
            Return Me.IsNull(Me.m_dtPalletDetails.fldPalletCartonSoldColumn)
        End Function

        Public Sub SetfldPalletCartonSoldNull()
            ' After DBNull is written here, IsfldPalletCartonSoldNull returns True and the getter
            ' throws.
            Me(Me.m_dtPalletDetails.fldPalletCartonSoldColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property PalletDetailDatetime() As Date
            Get
                ' Like the carton flag, this getter turns an empty cell into a
                ' StrongTypingException. Check IsPalletDetailDatetimeNull first.
                Try
                    Return CType(Me(Me.m_dtPalletDetails.PalletDetailDatetimeColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PalletDetailDatetime' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtPalletDetails.PalletDetailDatetimeColumn) = value
            End Set
        End Property

        Public Function IsPalletDetailDatetimeNull() As Boolean
            Return Me.IsNull(Me.m_dtPalletDetails.PalletDetailDatetimeColumn)
        End Function

        Public Sub SetPalletDetailDatetimeNull()
            Me(Me.m_dtPalletDetails.PalletDetailDatetimeColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' These args pair the affected row, already cast to the typed class, with the DataRowAction
    ''' the base table reported, such as Delete during OnRowDeleting.
    ''' </summary>
    Friend Class clsDtPalletDetailsRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrPalletDetails

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrPalletDetails, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPalletDetails
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class
