' Defines a strongly typed discount-type table, its row class and a change-event argument class,
' all nested in clsDbDiscountType. The table builds its four columns in InitClass and keeps them
' in column fields. InitVars re-reads those fields from an existing Columns collection, which
' Clone relies on. NewRowFromBuilder makes every row the table creates a clsDrDiscountType, and
' each row caches its owning table to reach the column objects in its property accessors. The
' table's row-event overrides run the base handler first and then re-raise each event with
' clsDtDiscountTypeRowChangeEventArgs, which carries the typed row and the action.
Partial Friend NotInheritable Class clsDbDiscountType

#Region "DataTable"

    Partial Friend Class clsDtDiscountType
        Inherits TypedTableBase(Of clsDrDiscountType)

        ''' <summary>
        ''' The row must come from this table, for example from NewDiscountTypeRow;
        ''' DataRowCollection.Add throws for a row of another table or one already added.
        ''' </summary>
        Public Overloads Sub AddDiscountTypeRow(ByVal row As clsDrDiscountType)
            Rows.Add(row)
        End Sub
        ''' <summary>
        ''' Values go in by position, so the array order (ID, description, active flag, percentage)
        ''' must match the column order InitClass creates; the added row is returned.
        ''' </summary>
        Public Overloads Function AddDiscountTypeRow(ByVal fldDiscountTypeID As Long, ByVal fldDiscountTypeDescription As String, ByVal fldDiscountTypeActive As Boolean, ByVal fldDiscountTypePercentage As Decimal) As clsDrDiscountType
            Dim rowclsDrDiscountType As clsDrDiscountType = DirectCast(NewRow, clsDrDiscountType)
            Dim columnValuesArray() As Object = New Object() {fldDiscountTypeID, fldDiscountTypeDescription, fldDiscountTypeActive, fldDiscountTypePercentage}
            ' Setting ItemArray fills all four columns at once; a value that cannot convert to its
            ' column type throws here, before the row is added.
            rowclsDrDiscountType.ItemArray = columnValuesArray
            Rows.Add(rowclsDrDiscountType)
            Return rowclsDrDiscountType
        End Function

        Public Overrides Function Clone() As DataTable
            ' The base Clone builds the copy through CreateInstance, so the cast holds; InitVars
            ' then points the copy's column fields at its own columns.
            Dim cln As clsDtDiscountType = DirectCast(MyBase.Clone, clsDtDiscountType)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtDiscountType
        End Function

        Friend Sub InitVars()
            ' Looks columns up by name, so a name absent from Columns leaves the matching field
            ' Nothing and the row accessors that use it fail.
            m_dcfldDiscountTypeID = Columns(clsDbDiscountType.FieldNamefldDiscountTypeID)
            m_dcfldDiscountTypeDescription = Columns(clsDbDiscountType.FieldNamefldDiscountTypeDescription)
            m_dcfldDiscountTypeActive = Columns(clsDbDiscountType.FieldNamefldDiscountTypeActive)
            m_dcfldDiscountTypePercentage = Columns(clsDbDiscountType.FieldNamefldDiscountTypePercentage)
        End Sub

        Private Sub InitClass()
            ' ID, description and active flag reject DBNull; the percentage column alone allows
            ' it. Columns are added in the order AddDiscountTypeRow's value array expects.
            m_dcfldDiscountTypeID = New DataColumn(FieldNamefldDiscountTypeID, GetType(Long), Nothing, MappingType.Element)
            m_dcfldDiscountTypeID.AllowDBNull = False
            Columns.Add(m_dcfldDiscountTypeID)
            m_dcfldDiscountTypeDescription = New DataColumn(FieldNamefldDiscountTypeDescription, GetType(String), Nothing, MappingType.Element)
            m_dcfldDiscountTypeDescription.AllowDBNull = False
            Columns.Add(m_dcfldDiscountTypeDescription)
            m_dcfldDiscountTypeActive = New DataColumn(FieldNamefldDiscountTypeActive, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldDiscountTypeActive.AllowDBNull = False
            Columns.Add(m_dcfldDiscountTypeActive)
            m_dcfldDiscountTypePercentage = New DataColumn(FieldNamefldDiscountTypePercentage, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldDiscountTypePercentage.AllowDBNull = True
            Columns.Add(m_dcfldDiscountTypePercentage)
        End Sub

        Public Function NewDiscountTypeRow() As clsDrDiscountType
            ' The new row is detached; it joins the table only when passed to AddDiscountTypeRow.
            Return DirectCast(NewRow, clsDrDiscountType)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Makes every NewRow call yield the typed row, which the DirectCasts in
            ' AddDiscountTypeRow and NewDiscountTypeRow depend on.
            Return New clsDrDiscountType(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrDiscountType)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' Plain RowChanged subscribers are notified before the typed event; the CType on e.Row
            ' holds because rows are built by NewRowFromBuilder. The three overrides below follow
            ' the same order.
            MyBase.OnRowChanged(e)
            RaiseEvent DiscountTypeRowChanged(Me, New clsDtDiscountTypeRowChangeEventArgs(CType(e.Row, clsDrDiscountType), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent DiscountTypeRowChanging(Me, New clsDtDiscountTypeRowChangeEventArgs(CType(e.Row, clsDrDiscountType), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent DiscountTypeRowDeleted(Me, New clsDtDiscountTypeRowChangeEventArgs(CType(e.Row, clsDrDiscountType), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent DiscountTypeRowDeleting(Me, New clsDtDiscountTypeRowChangeEventArgs(CType(e.Row, clsDrDiscountType), e.Action))
        End Sub

        Public Sub RemoveDiscountTypeRow(ByVal row As clsDrDiscountType)
            Rows.Remove(row)
        End Sub

        Public Delegate Sub DiscountTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtDiscountTypeRowChangeEventArgs)

    End Class

#End Region
#Region "DataRow"

    Friend Class clsDrDiscountType
        Inherits DataRow

        ''' <summary>
        ''' Set once in the constructor; every accessor reaches its column object through this
        ''' table's column fields, so those fields must already be set by InitClass or InitVars.
        ''' </summary>
        Private m_dtDiscountType As clsDtDiscountType

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtDiscountType = CType(Me.Table, clsDtDiscountType)
        End Sub

        Public Property fldDiscountTypeID() As Long
            Get
                Return CType(Me(m_dtDiscountType.fldDiscountTypeIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(m_dtDiscountType.fldDiscountTypeIDColumn) = value
            End Set
        End Property

        Public Property fldDiscountTypeDescription() As String
            Get
                Return CType(Me(m_dtDiscountType.fldDiscountTypeDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtDiscountType.fldDiscountTypeDescriptionColumn) = value
            End Set
        End Property

        Public Property fldDiscountTypeActive() As Boolean
            Get
                Return CType(Me(m_dtDiscountType.fldDiscountTypeActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtDiscountType.fldDiscountTypeActiveColumn) = value
            End Set
        End Property

        Public Property fldDiscountTypePercentage() As Decimal
            Get
                ' Percentage is the only nullable column: converting DBNull throws
                ' InvalidCastException, which is rethrown as StrongTypingException, so callers
                ' should test IsfldDiscountTypePercentageNull first.
                Try
                    Return CType(Me(m_dtDiscountType.fldDiscountTypePercentageColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldDiscountTypePercentage' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtDiscountType.fldDiscountTypePercentageColumn) = value
            End Set
        End Property

        Public Function IsfldDiscountTypePercentageNull() As Boolean
            Return IsNull(m_dtDiscountType.fldDiscountTypePercentageColumn)
        End Function

        Public Sub SetfldDiscountTypePercentageNull()
            ' Allowed because the percentage column has AllowDBNull True; afterwards the getter
            ' throws until a value is set again.
            Me(m_dtDiscountType.fldDiscountTypePercentageColumn) = DBNull.Value
        End Sub

    End Class

#End Region
#Region "EventArgs"

    ''' <summary>
    ''' Carries the typed row and the DataRowAction, such as Add, Change or Delete, to handlers of
    ''' the table's typed row events.
    ''' </summary>
    Friend Class clsDtDiscountTypeRowChangeEventArgs
        Inherits EventArgs

        Private m_eventRow As clsDrDiscountType
        Private m_eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrDiscountType, ByVal action As DataRowAction)
            MyBase.New()
            m_eventRow = row
            m_eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrDiscountType
            Get
                Return m_eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return m_eventAction
            End Get
        End Property

    End Class

#End Region

End Class
