Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

    Partial Friend Class clsRalbetoDrOrdersDetails
        Inherits DataRow


        ''' <summary>
        ''' Both reads and writes go through the DataRow indexer with column objects taken from
        ''' m_dtOrdersDetails, so the row must belong to that table.
        ''' </summary>
        Public Property OrderItemStatusCode() As String
            Get
                Try
                    ' A DBNull value fails the cast with InvalidCastException, which is rethrown
                    ' as StrongTypingException. Callers should check IsOrderItemStatusCodeNull
                    ' first.
                    Return CType(Me(Me.m_dtOrdersDetails.OrderItemStatusCodeColumn), String)
                Catch e As InvalidCastException
                    ' The original InvalidCastException is kept as the inner exception, and the
                    ' message names the column so the caller can tell which field was empty.
                    Throw New StrongTypingException("The value for column 'OrderItemStatusCode' in table 'dtDataTable' is DBNul" & _
                            "l.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Writing through the indexer applies the column's constraints and marks an
                ' unchanged row as Modified.
                Me(Me.m_dtOrdersDetails.OrderItemStatusCodeColumn) = value
            End Set
        End Property


        Public Function IsOrderItemStatusCodeNull() As Boolean
            ' This is the guard callers use before reading the getter.
            Return Me.IsNull(Me.m_dtOrdersDetails.OrderItemStatusCodeColumn)
        End Function


        Public Sub SetOrderItemStatusCodeNull()
            ' DBNull, not Nothing, is what makes IsOrderItemStatusCodeNull return True.
            Me(Me.m_dtOrdersDetails.OrderItemStatusCodeColumn) = System.Convert.DBNull
        End Sub


        ''' <summary>
        ''' A Boolean has no empty state, so only the IsOrderItemReadyNull and SetOrderItemReadyNull
        ''' pair can detect or store a missing flag.
        ''' </summary>
        Public Property OrderItemReady() As Boolean
            Get
                Try
                    ' DBNull cannot become a Boolean, so reading an empty flag throws. Check
                    ' IsOrderItemReadyNull first.
                    Return CType(Me(Me.m_dtOrdersDetails.OrderItemReadyColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OrderItemReady' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                ' Storing True or False always leaves a non-null value, so IsOrderItemReadyNull
                ' returns False afterwards.
                Me(Me.m_dtOrdersDetails.OrderItemReadyColumn) = value
            End Set
        End Property

        Public Function IsOrderItemReadyNull() As Boolean
            Return Me.IsNull(Me.m_dtOrdersDetails.OrderItemReadyColumn)
        End Function

        Public Sub SetOrderItemReadyNull()
            ' After this, the getter throws until a Boolean is assigned again.
            Me(Me.m_dtOrdersDetails.OrderItemReadyColumn) = System.Convert.DBNull
        End Sub


    End Class


End Class
