Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbBatchProductTemplate

    Partial Friend Class clsDtBatchProductTemplate
        Inherits Global.System.Data.TypedTableBase(Of clsDrBatchProductTemplate)

        Public Event BatchProductTemplateRowChanging As BatchProductTemplateRowChangeEventHandler

        Public Event BatchProductTemplateRowChanged As BatchProductTemplateRowChangeEventHandler

        Public Event BatchProductTemplateRowDeleting As BatchProductTemplateRowChangeEventHandler

        Public Event BatchProductTemplateRowDeleted As BatchProductTemplateRowChangeEventHandler

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.BatchProductTemplateRowChangedEvent) Is Nothing) Then
                RaiseEvent BatchProductTemplateRowChanged(Me, New clsDtBatchProductTemplateRowChangeEventArgs(CType(e.Row, clsDrBatchProductTemplate), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.BatchProductTemplateRowChangingEvent) Is Nothing) Then
                RaiseEvent BatchProductTemplateRowChanging(Me, New clsDtBatchProductTemplateRowChangeEventArgs(CType(e.Row, clsDrBatchProductTemplate), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.BatchProductTemplateRowDeletedEvent) Is Nothing) Then
                RaiseEvent BatchProductTemplateRowDeleted(Me, New clsDtBatchProductTemplateRowChangeEventArgs(CType(e.Row, clsDrBatchProductTemplate), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.BatchProductTemplateRowDeletingEvent) Is Nothing) Then
                RaiseEvent BatchProductTemplateRowDeleting(Me, New clsDtBatchProductTemplateRowChangeEventArgs(CType(e.Row, clsDrBatchProductTemplate), e.Action))
            End If
        End Sub

        Public Sub RemoveBatchProductTemplateRow(ByVal row As clsDrBatchProductTemplate)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub BatchProductTemplateRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtBatchProductTemplateRowChangeEventArgs)

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrBatchProductTemplate
        Inherits Global.System.Data.DataRow

        Private m_dtBatchProductTemplate As clsDtBatchProductTemplate

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtBatchProductTemplate = CType(Me.Table, clsDtBatchProductTemplate)
        End Sub

        Public Property fldBatchProductTemplateID() As Long
            Get
                Return CType(Me(Me.m_dtBatchProductTemplate.fldBatchProductTemplateIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtBatchProductTemplate.fldBatchProductTemplateIDColumn) = value
            End Set
        End Property

        Public Property fldBatchProductTemplateName() As String
            Get
                Return CType(Me(Me.m_dtBatchProductTemplate.fldBatchProductTemplateNameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtBatchProductTemplate.fldBatchProductTemplateNameColumn) = value
            End Set
        End Property

        Public Property fldBatchProductTemplateActive() As Boolean
            Get
                Return CType(Me(Me.m_dtBatchProductTemplate.fldBatchProductTemplateActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtBatchProductTemplate.fldBatchProductTemplateActiveColumn) = value
            End Set
        End Property

        Public Property fldBatchProductTemplateProductCode() As String
            Get
                Return CType(Me(Me.m_dtBatchProductTemplate.fldBatchProductTemplateProductCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtBatchProductTemplate.fldBatchProductTemplateProductCodeColumn) = value
            End Set
        End Property

        Public Property BatchProductTemplateButtonOrder() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtBatchProductTemplate.BatchProductTemplateButtonOrderColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BatchProductTemplateButtonOrder' in table 'dtDataTable' is DBNu" & _
                            "ll.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtBatchProductTemplate.BatchProductTemplateButtonOrderColumn) = value
            End Set
        End Property

        Public Function IsBatchProductTemplateButtonOrderNull() As Boolean
            Return Me.IsNull(Me.m_dtBatchProductTemplate.BatchProductTemplateButtonOrderColumn)
        End Function

        Public Sub SetBatchProductTemplateButtonOrderNull()
            Me(Me.m_dtBatchProductTemplate.BatchProductTemplateButtonOrderColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property BatchProductTemplateTotal() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtBatchProductTemplate.BatchProductTemplateTotalColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BatchProductTemplateTotal' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtBatchProductTemplate.BatchProductTemplateTotalColumn) = value
            End Set
        End Property

        Public Function IsBatchProductTemplateTotalNull() As Boolean
            Return Me.IsNull(Me.m_dtBatchProductTemplate.BatchProductTemplateTotalColumn)
        End Function

        Public Sub SetBatchProductTemplateTotalNull()
            Me(Me.m_dtBatchProductTemplate.BatchProductTemplateTotalColumn) = Global.System.Convert.DBNull
        End Sub

        Public Property BatchProductTemplatePerKilo() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtBatchProductTemplate.BatchProductTemplatePerKiloColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BatchProductTemplatePerKilo' in table 'dtDataTable' is DBNull." & _
                            "", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtBatchProductTemplate.BatchProductTemplatePerKiloColumn) = value
            End Set
        End Property

        Public Function IsBatchProductTemplatePerKiloNull() As Boolean
            Return Me.IsNull(Me.m_dtBatchProductTemplate.BatchProductTemplatePerKiloColumn)
        End Function

        Public Sub SetBatchProductTemplatePerKiloNull()
            Me(Me.m_dtBatchProductTemplate.BatchProductTemplatePerKiloColumn) = Global.System.Convert.DBNull
        End Sub
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtBatchProductTemplateRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrBatchProductTemplate

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrBatchProductTemplate, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrBatchProductTemplate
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
