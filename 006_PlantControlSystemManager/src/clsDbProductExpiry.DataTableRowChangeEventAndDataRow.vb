' Defines the typed table, row and event-argument classes for product-expiry records, nested
' inside clsDbProductExpiry. The table raises its own typed delete events after the base DataTable
' handling has run, wrapping the affected row and action in clsDtProductExpiryRowChangeEventArgs.
' Each row caches its owning table when it is built, so its properties can index values by that
' table's column objects and cast each stored value to a typed result.
Partial Friend NotInheritable Class clsDbProductExpiry

#Region "ProductExpiry DataTable"
            Partial Friend Class clsDtProductExpiry
                Inherits TypedTableBase(Of clsDrProductExpiry)

                Public Delegate Sub ProductExpiryRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProductExpiryRowChangeEventArgs)

                ''' <summary>
                ''' The base handler runs first, so the standard RowDeleted notification fires
                ''' before the typed one. The typed event is raised only when a handler is attached,
                ''' and e.Row is cast to the typed row class.
                ''' </summary>
                Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
                    MyBase.OnRowDeleted(e)
                    If (Not (Me.ProductExpiryRowDeletedEvent) Is Nothing) Then
                        RaiseEvent ProductExpiryRowDeleted(Me, New clsDtProductExpiryRowChangeEventArgs(CType(e.Row, clsDrProductExpiry), e.Action))
                    End If
                End Sub
                ''' <summary>
                ''' Fires while the row is still in the table, before deletion completes. This lets
                ''' typed handlers read the row's values, following the same base-first order as
                ''' OnRowDeleted.
                ''' </summary>
                Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
                    MyBase.OnRowDeleting(e)
                    If (Not (Me.ProductExpiryRowDeletingEvent) Is Nothing) Then
                        RaiseEvent ProductExpiryRowDeleting(Me, New clsDtProductExpiryRowChangeEventArgs(CType(e.Row, clsDrProductExpiry), e.Action))
                    End If
                End Sub

                ''' <summary>
                ''' DataRowCollection.Remove detaches the row outright. Unlike calling Delete on the
                ''' row, it leaves no Deleted row behind for a later update to send.
                ''' </summary>
                Public Sub RemoveProductExpiryRow(ByVal row As clsDrProductExpiry)
                    Me.Rows.Remove(row)
                End Sub

            End Class

#End Region

#Region "ProductExpiry DataRow"
            Friend Class clsDrProductExpiry
                Inherits DataRow

                ''' <summary>
                ''' Set once in the constructor. Every property reaches its column objects through
                ''' this field.
                ''' </summary>
                Private m_dtProductExpiry As clsDtProductExpiry

                ''' <summary>
                ''' The table supplies the DataRowBuilder when it creates rows, so Me.Table is
                ''' already set here. The cast throws if the row belongs to a table of any other
                ''' type.
                ''' </summary>
                Friend Sub New(ByVal rb As DataRowBuilder)
                    MyBase.New(rb)
                    Me.m_dtProductExpiry = CType(Me.Table, clsDtProductExpiry)
                End Sub

                Public Property fldProductCode() As String
                    Get
                        ' No DBNull check is made, so reading a null column throws
                        ' InvalidCastException. The same holds for every getter in this class.
                        Return CType(Me(Me.m_dtProductExpiry.fldProductCodeColumn), String)
                    End Get
                    Set(ByVal value As String)
                        Me(Me.m_dtProductExpiry.fldProductCodeColumn) = value
                    End Set
                End Property

                Public Property fldProductFresh() As Boolean
                    Get
                        Return CType(Me(Me.m_dtProductExpiry.fldProductFreshColumn), Boolean)
                    End Get
                    Set(ByVal value As Boolean)
                        Me(Me.m_dtProductExpiry.fldProductFreshColumn) = value
                    End Set
                End Property

                Public Property fldPackageCode() As String
                    Get
                        Return CType(Me(Me.m_dtProductExpiry.fldPackageCodeColumn), String)
                    End Get
                    Set(ByVal value As String)
                        Me(Me.m_dtProductExpiry.fldPackageCodeColumn) = value
                    End Set
                End Property

                ''' <summary>
                ''' Stored and returned as a plain Integer with no range check, so negative values
                ''' pass through unchanged.
                ''' </summary>
                Public Property fldProductBestBeforeOffset() As Integer
                    Get
                        Return CType(Me(Me.m_dtProductExpiry.fldProductBestBeforeOffsetColumn), Integer)
                    End Get
                    Set(ByVal value As Integer)
                        Me(Me.m_dtProductExpiry.fldProductBestBeforeOffsetColumn) = value
                    End Set
                End Property
            End Class

#End Region

#Region "ProductExpiry RowChangeEvent"
            ''' <summary>
            ''' Carries the typed row and its DataRowAction to handlers of the table's typed delete
            ''' events. Both are fixed at construction and exposed read-only.
            ''' </summary>
            Friend Class clsDtProductExpiryRowChangeEventArgs
                Inherits EventArgs

                Private eventRow As clsDrProductExpiry
                Private eventAction As DataRowAction

                Public Sub New(ByVal row As clsDrProductExpiry, ByVal action As DataRowAction)
                    MyBase.New()
                    Me.eventRow = row
                    Me.eventAction = action
                End Sub

                Public ReadOnly Property Row() As clsDrProductExpiry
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
#End Region

End Class
