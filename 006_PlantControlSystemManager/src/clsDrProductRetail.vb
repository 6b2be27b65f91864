Partial Friend NotInheritable Class clsDbProductRetail

    Partial Friend Class clsDtProductRetail

        ''' <summary>
        ''' Handler signature for the typed row events of clsDtProductRetail, carrying the typed
        ''' event args.
        ''' </summary>
        Public Delegate Sub ProductRetailRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProductRetailRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row over clsDtProductRetail. Some getters wrap failed casts and others do not, so
    ''' callers may see either exception type.
    ''' </summary>
    Friend Class clsDrProductRetail
        Inherits DataRow

        Private m_dtProductRetail As clsDtProductRetail

        ''' <summary>
        ''' The owning table is cached once, because every accessor needs its column properties.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtProductRetail = CType(Me.Table, clsDtProductRetail)
        End Sub

        ''' <summary>
        ''' There is no try block, so a DBNull value here throws a plain InvalidCastException rather
        ''' than a StrongTypingException.
        ''' </summary>
        Public Property fldProductRetailCompanyID() As Long
            Get
                Return CType(Me(Me.m_dtProductRetail.fldProductRetailCompanyIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtProductRetail.fldProductRetailCompanyIDColumn) = Value
            End Set
        End Property

        Public Property fldProductRetailLevel() As Integer
            Get
                Return CType(Me(Me.m_dtProductRetail.fldProductRetailLevelColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtProductRetail.fldProductRetailLevelColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' A failed cast, such as one on DBNull, is rethrown as a StrongTypingException that names
        ''' the column and table and keeps the InvalidCastException as its inner exception. The
        ''' setter takes a Decimal, so it cannot write DBNull back.
        ''' </summary>
        Public Property ProductRetailMargin() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProductRetail.ProductRetailMarginColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductRetailMargin' in table 'ProductRetail' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtProductRetail.ProductRetailMarginColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Same wrapping as for the margin: any InvalidCastException from the Guid cast becomes a
        ''' StrongTypingException with the original as its inner exception.
        ''' </summary>
        Public Property ProductRetailGroup() As Guid
            Get
                Try
                    Return CType(Me(Me.m_dtProductRetail.ProductRetailGroupColumn), Guid)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductRetailGroup' in table 'ProductRetail' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Guid)
                Me(Me.m_dtProductRetail.ProductRetailGroupColumn) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Immutable pairing of a typed row and its DataRowAction, built by the table before it raises
    ''' an event.
    ''' </summary>
    Friend Class clsDtProductRetailRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrProductRetail
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrProductRetail, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrProductRetail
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
