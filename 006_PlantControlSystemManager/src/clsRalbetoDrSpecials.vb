' Typed row for the Specials table. Each property reads or writes one column through the column
' objects the owning table exposes, cached once in the constructor, which only the table's
' NewRowFromBuilder calls. Getters convert with CInt, CStr, CDate or CBool, so reading a field
' still holding DBNull, as on a fresh NewSpecialsRow, throws InvalidCastException. Setters go
' through the DataRow indexer, which applies the column's type and non-null rules. If InitVars
' found no column of that name, the cached column is Nothing and every access to it fails.
Partial Class clsRalbetoDbSpecials
    Friend Class clsRalbetoDrSpecials
        Inherits DataRow

        Private m_dtSpecials As clsRalbetoDtSpecials

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Rows made by a builder always belong to a clsRalbetoDtSpecials, so the cast holds and
            ' the table is cached once.
            Me.m_dtSpecials = CType(Me.Table, clsRalbetoDtSpecials)
        End Sub

        Public Property SpecialID() As Integer
            Get
                Return CInt(Me(Me.m_dtSpecials.SpecialIDColumn))
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtSpecials.SpecialIDColumn) = value
            End Set
        End Property

        Public Property SpecialDescription() As String
            Get
                Return CStr(Me(Me.m_dtSpecials.SpecialDescriptionColumn))
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtSpecials.SpecialDescriptionColumn) = value
            End Set
        End Property

        Public Property SpecialStartDate() As Date
            Get
                Return CDate(Me(Me.m_dtSpecials.SpecialStartDateColumn))
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtSpecials.SpecialStartDateColumn) = value
            End Set
        End Property

        Public Property SpecialEndDate() As Date
            Get
                Return CDate(Me(Me.m_dtSpecials.SpecialEndDateColumn))
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtSpecials.SpecialEndDateColumn) = value
            End Set
        End Property

        Public Property SpecialActive() As Boolean
            Get
                Return CBool(Me(Me.m_dtSpecials.SpecialActiveColumn))
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtSpecials.SpecialActiveColumn) = value
            End Set
        End Property

        Public Property SpecialAllLevels() As Boolean
            Get
                Return CBool(Me(Me.m_dtSpecials.SpecialAllLevelsColumn))
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtSpecials.SpecialAllLevelsColumn) = value
            End Set
        End Property

    End Class
End Class
