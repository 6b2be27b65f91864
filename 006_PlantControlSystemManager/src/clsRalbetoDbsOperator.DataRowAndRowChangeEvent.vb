' Wraps one record of the operator table so its three columns (an active flag, a creation date and
' a modification date) can be read and written as typed values, and supplies the event arguments
' that carry such a row with its DataRowAction. The getters cast the stored value and turn a
' failed cast, such as one on DBNull, into a StrongTypingException, so callers test the matching
' IsXxxNull function first. The SetXxxNull subs store DBNull and are the only way to clear a
' column. The event argument class is the payload type of the row-change delegate declared in the
' data set class.
Partial Friend NotInheritable Class clsRalbetoDbsOperator
    Partial Friend Class clsRalbetoDrsOperator
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Owning typed table; every accessor reaches its column object through this field, so it
        ''' must refer to the table the row belongs to before any property is used.
        ''' </summary>
        Private m_dtsOperator As clsRalbetoDtsOperator

        Public Property OperatorIsActive() As Boolean
            Get
                Try
                    ' CType fails with InvalidCastException when the cell holds DBNull, and the
                    ' Catch below rewraps that failure.
                    Return CType(Me(Me.m_dtsOperator.OperatorIsActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'OperatorIsActive' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtsOperator.OperatorIsActiveColumn) = value
            End Set
        End Property

        Public Function IsOperatorIsActiveNull() As Boolean
            ' IsNull checks the current row version, so a column just cleared with
            ' SetOperatorIsActiveNull reports True here.
            Return Me.IsNull(Me.m_dtsOperator.OperatorIsActiveColumn)
        End Function

        Public Sub SetOperatorIsActiveNull()
            ' Convert.DBNull is the marker DataRow uses for a missing value; assigning it is how
            ' the column is cleared, since the typed setter accepts only a Boolean.
            Me(Me.m_dtsOperator.OperatorIsActiveColumn) = System.Convert.DBNull
        End Sub

        Public Property OperatorCreated() As Date
            Get
                Try
                    Return CType(Me(Me.m_dtsOperator.OperatorCreatedColumn), Date)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'OperatorCreated' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtsOperator.OperatorCreatedColumn) = value
            End Set
        End Property

        Public Function IsOperatorCreatedNull() As Boolean
            ' Returns True for a row whose creation date was never set or was cleared, which is
            ' exactly when the OperatorCreated getter would throw.
            Return Me.IsNull(Me.m_dtsOperator.OperatorCreatedColumn)
        End Function

        Public Sub SetOperatorCreatedNull()
            Me(Me.m_dtsOperator.OperatorCreatedColumn) = System.Convert.DBNull
        End Sub

        Public Property OperatorModified() As Date
            Get
                Try
                    Return CType(Me(Me.m_dtsOperator.OperatorModifiedColumn), Date)
                Catch e As InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'OperatorModified' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.m_dtsOperator.OperatorModifiedColumn) = value
            End Set
        End Property

        Public Function IsOperatorModifiedNull() As Boolean
            Return Me.IsNull(Me.m_dtsOperator.OperatorModifiedColumn)
        End Function

        Public Sub SetOperatorModifiedNull()
            Me(Me.m_dtsOperator.OperatorModifiedColumn) = System.Convert.DBNull
        End Sub
    End Class

    Friend Class clsRalbetoDtsOperatorRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsRalbetoDrsOperator

        Private eventAction As System.Data.DataRowAction

        ''' <summary>
        ''' Row and action are captured once here and exposed only through read-only properties, so
        ''' handlers cannot change what the event reports.
        ''' </summary>
        Public Sub New(ByVal row As clsRalbetoDrsOperator, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrsOperator
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
