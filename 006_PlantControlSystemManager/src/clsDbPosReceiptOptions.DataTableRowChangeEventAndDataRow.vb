' Holds receipt options in a strongly typed in-memory table, with its row type and the event
' arguments it raises. Each row has four columns in a fixed order: receipt name, option name, sort
' order and a boolean value. The row properties read and write those columns through column
' references that the table caches. The table overrides the DataTable factory hooks so that the
' rows it creates are clsDrPosReceiptOptions instances. It re-raises the base change and delete
' notifications as typed events that carry that row, and InitVars must run after cloning so the
' cached column references point at the table's own columns.
Partial Friend NotInheritable Class clsDbPosReceiptOptions

    Partial Friend Class clsDtPosReceiptOptions
        Inherits TypedTableBase(Of clsDrPosReceiptOptions)


        ''' <summary>
        ''' These typed events fire only when at least one handler is attached, and each carries the
        ''' row already cast to clsDrPosReceiptOptions along with the base DataRowAction.
        ''' </summary>
        Public Event PosReceiptOptionsRowChanged As PosReceiptOptionsRowChangeEventHandler


        Public Event PosReceiptOptionsRowDeleting As PosReceiptOptionsRowChangeEventHandler


        Public Event PosReceiptOptionsRowDeleted As PosReceiptOptionsRowChangeEventHandler


        ''' <summary>
        ''' The row must have been created by this table, for example through
        ''' NewPosReceiptOptionsRow, because DataRowCollection.Add rejects a row that belongs to
        ''' another table.
        ''' </summary>
        Public Overloads Sub AddPosReceiptOptionsRow(ByVal row As clsDrPosReceiptOptions)
            Rows.Add(row)
        End Sub


        Public Overloads Function AddPosReceiptOptionsRow(ByVal ReceiptName As String, ByVal ReceiptOptionName As String, ByVal ReceiptOptionSortOrder As Integer, ByVal ReceiptOptionValue As Boolean) As clsDrPosReceiptOptions
            ' NewRow goes through NewRowFromBuilder, so this cast to the typed row succeeds.
            Dim rowclsDrPosReceiptOptions As clsDrPosReceiptOptions = CType(NewRow, clsDrPosReceiptOptions)
            ' The array order must match the column order set up in InitClass. For example,
            ' ("Sales", "PrintLogo", 3, True) fills name, option name, sort order and value in
            ' that order. Reordering either side would put values into the wrong columns or fail
            ' type conversion.
            Dim rowClsDbPosReceiptOptionsArrayRow As Object() = {ReceiptName, ReceiptOptionName, ReceiptOptionSortOrder, ReceiptOptionValue}
            rowclsDrPosReceiptOptions.ItemArray = rowClsDbPosReceiptOptionsArrayRow
            Rows.Add(rowclsDrPosReceiptOptions)
            Return rowclsDrPosReceiptOptions
        End Function

        Public Overrides Function Clone() As DataTable
            ' The copy is built through CreateInstance with copied columns, and InitVars then
            ' rebinds the copy's cached column fields by name to the copy's own columns rather
            ' than this table's.
            Dim cln As clsDtPosReceiptOptions = CType(MyBase.Clone, clsDtPosReceiptOptions)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' Called by the DataTable base whenever it needs a new empty instance, such as during
            ' Clone, so copies keep this typed class.
            Return New clsDtPosReceiptOptions()
        End Function

        Friend Sub InitVars()
            ' Columns are looked up by name, so this must run after the columns exist. If a name
            ' is not found, the indexer returns Nothing and the field is left empty.
            m_dcReceiptName = MyBase.Columns(ClsDbPosReceiptOptions.FieldNameReceiptName)
            m_dcReceiptOptionName = MyBase.Columns(ClsDbPosReceiptOptions.FieldNameReceiptOptionName)
            m_dcReceiptOptionSortOrder = MyBase.Columns(ClsDbPosReceiptOptions.FieldNameReceiptOptionSortOrder)
            m_dcReceiptOptionValue = MyBase.Columns(ClsDbPosReceiptOptions.FieldNameReceiptOptionValue)
        End Sub

        Private Sub InitClass()
            ' The four-value AddPosReceiptOptionsRow array relies on this column order. Only the
            ' sort order column accepts DBNull, so only it has IsNull/SetNull helpers and a
            ' guarded getter.
            m_dcReceiptName = New DataColumn(ClsDbPosReceiptOptions.FieldNameReceiptName, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcReceiptName.AllowDBNull = false
            MyBase.Columns.Add(m_dcReceiptName)

            m_dcReceiptOptionName = New DataColumn(ClsDbPosReceiptOptions.FieldNameReceiptOptionName, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcReceiptOptionName.AllowDBNull = false
            MyBase.Columns.Add(m_dcReceiptOptionName)

            m_dcReceiptOptionSortOrder = New DataColumn(ClsDbPosReceiptOptions.FieldNameReceiptOptionSortOrder, GetType(Integer), Nothing, System.Data.MappingType.Element)
            m_dcReceiptOptionSortOrder.AllowDBNull = true
            MyBase.Columns.Add(m_dcReceiptOptionSortOrder)

            m_dcReceiptOptionValue = New DataColumn(ClsDbPosReceiptOptions.FieldNameReceiptOptionValue, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcReceiptOptionValue.AllowDBNull = false
            MyBase.Columns.Add(m_dcReceiptOptionValue)
        End Sub


        ''' <summary>
        ''' The new row is detached and carries this table's columns; it takes part in the table
        ''' only after it is passed to AddPosReceiptOptionsRow.
        ''' </summary>
        Public Function NewPosReceiptOptionsRow() As clsDrPosReceiptOptions
            Return CType(NewRow, clsDrPosReceiptOptions)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' NewRow calls this for each row it creates, which is what makes the casts to
            ' clsDrPosReceiptOptions in this class valid.
            Return New clsDrPosReceiptOptions(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPosReceiptOptions)
        End Function

        ''' <summary>
        ''' Each of the four overrides calls the base first, so untyped RowChanged, RowChanging,
        ''' RowDeleted and RowDeleting handlers run before the typed event is raised.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (PosReceiptOptionsRowChangedEvent) Is Nothing) Then
                RaiseEvent PosReceiptOptionsRowChanged(Me, New clsDtPosReceiptOptionsRowChangeEventArgs(CType(e.Row,clsDrPosReceiptOptions), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (PosReceiptOptionsRowChangingEvent) Is Nothing) Then
                RaiseEvent PosReceiptOptionsRowChanging(Me, New clsDtPosReceiptOptionsRowChangeEventArgs(CType(e.Row,clsDrPosReceiptOptions), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (PosReceiptOptionsRowDeletedEvent) Is Nothing) Then
                RaiseEvent PosReceiptOptionsRowDeleted(Me, New clsDtPosReceiptOptionsRowChangeEventArgs(CType(e.Row, clsDrPosReceiptOptions), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (PosReceiptOptionsRowDeletingEvent) Is Nothing) Then
                RaiseEvent PosReceiptOptionsRowDeleting(Me, New clsDtPosReceiptOptionsRowChangeEventArgs(CType(e.Row, clsDrPosReceiptOptions), e.Action))
            End If
        End Sub

        Public Sub RemovePosReceiptOptionsRow(ByVal row As clsDrPosReceiptOptions)
            ' The row is removed from the collection outright, unlike DataRow.Delete, which leaves
            ' it marked Deleted until AcceptChanges.
            Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' The typed events use this signature; e exposes the typed row and the DataRowAction taken
        ''' from the base event.
        ''' </summary>
        Public Delegate Sub PosReceiptOptionsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbPosReceiptOptions.clsDtPosReceiptOptionsRowChangeEventArgs)

    End Class

    Friend Class clsDrPosReceiptOptions
        Inherits DataRow

        ''' <summary>
        ''' Holds the owning table, set once in the constructor; every property uses it to reach the
        ''' column objects.
        ''' </summary>
        Private m_dtPosReceiptOptions As clsDtPosReceiptOptions

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The cast assumes the builder came from a clsDtPosReceiptOptions, which is what its
            ' NewRowFromBuilder supplies.
            m_dtPosReceiptOptions = CType(mybase.Table,clsDtPosReceiptOptions)
        End Sub

        Public Property ReceiptName() As String
            Get
                Return CType(Me(m_dtPosReceiptOptions.ReceiptNameColumn),String)
            End Get
            Set
                Me(m_dtPosReceiptOptions.ReceiptNameColumn) = value
            End Set
        End Property

        Public Property ReceiptOptionName() As String
            Get
                Return CType(Me(m_dtPosReceiptOptions.ReceiptOptionNameColumn),String)
            End Get
            Set
                Me(m_dtPosReceiptOptions.ReceiptOptionNameColumn) = value
            End Set
        End Property

        Public Property ReceiptOptionSortOrder() As Integer
            Get
                Try
                    ' DBNull cannot be cast to Integer, so a null sort order raises
                    ' InvalidCastException here, and the exception is rewrapped as
                    ' StrongTypingException. Call IsReceiptOptionSortOrderNull first to avoid it.
                    Return CType(Me(m_dtPosReceiptOptions.ReceiptOptionSortOrderColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ReceiptOptionSortOrder' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(m_dtPosReceiptOptions.ReceiptOptionSortOrderColumn) = value
            End Set
        End Property

        Public Function IsReceiptOptionSortOrderNull() As Boolean
            Return IsNull(m_dtPosReceiptOptions.ReceiptOptionSortOrderColumn)
        End Function

        Public Sub SetReceiptOptionSortOrderNull()
            ' This is the only way to clear the sort order, because the Integer property cannot
            ' hold a null.
            Me(m_dtPosReceiptOptions.ReceiptOptionSortOrderColumn) = System.Convert.DBNull
        End Sub

        Public Property ReceiptOptionValue() As Boolean
            Get
                Return CType(Me(m_dtPosReceiptOptions.ReceiptOptionValueColumn),Boolean)
            End Get
            Set
                Me(m_dtPosReceiptOptions.ReceiptOptionValueColumn) = value
            End Set
        End Property

    End Class

    Friend Class clsDtPosReceiptOptionsRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Both values are set once in the constructor and exposed read-only, so handlers cannot
        ''' swap the row or the action.
        ''' </summary>
        Private eventRow As clsDrPosReceiptOptions
        Private eventAction As DataRowAction


        Public Sub New(ByVal row As clsDrPosReceiptOptions, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPosReceiptOptions
            Get
                Return eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property

    End Class
End Class
