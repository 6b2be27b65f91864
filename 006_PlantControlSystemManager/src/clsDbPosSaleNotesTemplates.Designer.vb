Partial Friend NotInheritable Class clsDbPosSaleNotesTemplates

    Partial Friend Class clsDtPosSaleNotesTemplates
        Inherits TypedTableBase(Of clsDrPosSaleNotesTemplates)

        Private m_dcSaleNotesTemplateID As DataColumn
        Private m_dcSaleNotesTemplateText As DataColumn

        Public Event PosSaleNotesTemplatesRowDeleting As PosSaleNotesTemplatesRowChangeEventHandler

        Public Event PosSaleNotesTemplatesRowDeleted As PosSaleNotesTemplatesRowChangeEventHandler

        Public Overloads Sub AddPosSaleNotesTemplatesRow(ByVal row As clsDrPosSaleNotesTemplates)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddPosSaleNotesTemplatesRow(ByVal SaleNotesTemplateID As Integer, ByVal SaleNotesTemplateText As String) As clsDrPosSaleNotesTemplates
            Dim rowclsDrPosSaleNotesTemplates As clsDrPosSaleNotesTemplates = CType(Me.NewRow, clsDrPosSaleNotesTemplates)
            Dim columnValuesArray() As Object = New Object() {SaleNotesTemplateID, SaleNotesTemplateText}
            rowclsDrPosSaleNotesTemplates.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrPosSaleNotesTemplates)
            Return rowclsDrPosSaleNotesTemplates
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtPosSaleNotesTemplates = CType(MyBase.Clone, clsDtPosSaleNotesTemplates)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosSaleNotesTemplates()
        End Function

        Friend Sub InitVars()
            Me.m_dcSaleNotesTemplateID = MyBase.Columns(FieldNameSaleNotesTemplateID)
            Me.m_dcSaleNotesTemplateText = MyBase.Columns(FieldNameSaleNotesTemplateText)
        End Sub

        Private Sub InitClass()
            Me.m_dcSaleNotesTemplateID = New DataColumn(FieldNameSaleNotesTemplateID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcSaleNotesTemplateID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSaleNotesTemplateID)
            Me.m_dcSaleNotesTemplateText = New DataColumn(FieldNameSaleNotesTemplateText, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSaleNotesTemplateText.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSaleNotesTemplateText)
        End Sub

        Public Function NewPosSaleNotesTemplatesRow() As clsDrPosSaleNotesTemplates
            Return CType(Me.NewRow, clsDrPosSaleNotesTemplates)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPosSaleNotesTemplates(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPosSaleNotesTemplates)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PosSaleNotesTemplatesRowChangedEvent) Is Nothing) Then
                RaiseEvent PosSaleNotesTemplatesRowChanged(Me, New clsDtPosSaleNotesTemplatesRowChangeEventArgs(CType(e.Row, clsDrPosSaleNotesTemplates), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PosSaleNotesTemplatesRowChangingEvent) Is Nothing) Then
                RaiseEvent PosSaleNotesTemplatesRowChanging(Me, New clsDtPosSaleNotesTemplatesRowChangeEventArgs(CType(e.Row, clsDrPosSaleNotesTemplates), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PosSaleNotesTemplatesRowDeletedEvent) Is Nothing) Then
                RaiseEvent PosSaleNotesTemplatesRowDeleted(Me, New clsDtPosSaleNotesTemplatesRowChangeEventArgs(CType(e.Row, clsDrPosSaleNotesTemplates), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PosSaleNotesTemplatesRowDeletingEvent) Is Nothing) Then
                RaiseEvent PosSaleNotesTemplatesRowDeleting(Me, New clsDtPosSaleNotesTemplatesRowChangeEventArgs(CType(e.Row, clsDrPosSaleNotesTemplates), e.Action))
            End If
        End Sub

        Public Sub RemovePosSaleNotesTemplatesRow(ByVal row As clsDrPosSaleNotesTemplates)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub PosSaleNotesTemplatesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosSaleNotesTemplatesRowChangeEventArgs)
    End Class



    Friend Class clsDrPosSaleNotesTemplates
        Inherits DataRow

        Private m_dtPosSaleNotesTemplates As clsDtPosSaleNotesTemplates

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPosSaleNotesTemplates = CType(Me.Table, clsDtPosSaleNotesTemplates)
        End Sub

        Public Property SaleNotesTemplateID() As Integer
            Get
                Return CType(Me(Me.m_dtPosSaleNotesTemplates.SaleNotesTemplateIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPosSaleNotesTemplates.SaleNotesTemplateIDColumn) = value
            End Set
        End Property

        Public Property SaleNotesTemplateText() As String
            Get
                Return CType(Me(Me.m_dtPosSaleNotesTemplates.SaleNotesTemplateTextColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPosSaleNotesTemplates.SaleNotesTemplateTextColumn) = value
            End Set
        End Property

    End Class

    Friend Class clsDtPosSaleNotesTemplatesRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrPosSaleNotesTemplates

        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPosSaleNotesTemplates, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPosSaleNotesTemplates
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
