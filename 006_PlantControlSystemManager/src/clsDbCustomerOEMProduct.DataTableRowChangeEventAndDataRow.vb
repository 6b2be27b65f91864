' Defines a strongly typed ADO.NET table and row for customer OEM product records, with eleven
' columns: a customer ID, a product code, a price, an items-per-pack count, three Boolean label
' flags each paired with a name, and an optional alternate description. The table class creates
' its columns in InitClass and keeps each DataColumn in a field. The row class reads and writes
' its values through those cached columns. NewRowFromBuilder and CreateInstance make NewRow and
' Clone produce the typed classes, and Clone re-runs InitVars so the cached columns belong to the
' copy. Row change and delete notifications from the base table are passed on as typed events
' whose arguments carry the typed row and its action.
Partial Friend NotInheritable Class clsDbCustomerOEMProduct

    Partial Friend Class clsDtCustomerOEMProduct
        Inherits System.Data.TypedTableBase(Of clsDrCustomerOEMProduct)

        ''' <summary>
        ''' Returns the column object cached by InitClass or InitVars rather than looking it up by
        ''' name, so the row accessors always use the exact instance held by this table.
        ''' </summary>
        Public ReadOnly Property fldCustomerOEMProductLabel3Column() As System.Data.DataColumn
            Get
                Return m_dcfldCustomerOEMProductLabel3
            End Get
        End Property

        Public ReadOnly Property fldCustomerOEMProductLabel3NameColumn() As System.Data.DataColumn
            Get
                Return m_dcfldCustomerOEMProductLabel3Name
            End Get
        End Property

        ''' <summary>
        ''' This is the only column created with AllowDBNull set to True, which is why the row class
        ''' has null-test and null-set helpers for it alone.
        ''' </summary>
        Public ReadOnly Property fldCustomerOEMProductAltDescriptionColumn() As System.Data.DataColumn
            Get
                Return m_dcfldCustomerOEMProductAltDescription
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted but not yet accepted, because
        ''' DataRowCollection still holds those until AcceptChanges.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' An index outside 0 to Count - 1 makes Rows(index) throw before the cast runs. The cast
        ''' always succeeds because NewRowFromBuilder creates every row this table holds as the
        ''' typed class.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrCustomerOEMProduct
            Get
                Return CType(Me.Rows(index), clsDrCustomerOEMProduct)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from this table's NewRow or NewCustomerOEMProductRow. Adding it checks
        ''' the non-nullable columns, so a row with an unset required field is rejected at this
        ''' point.
        ''' </summary>
        Public Overloads Sub AddCustomerOEMProductRow(ByVal row As clsDrCustomerOEMProduct)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and adds a row in one call, then returns it so the caller can keep
        ''' working with the attached row.
        ''' </summary>
        Public Overloads Function AddCustomerOEMProductRow(ByVal fldCustomerOEMID As Long, ByVal fldProductCode As String, ByVal fldCustomerOEMProductPrice As Decimal, ByVal fldCustomerOEMProductITemsPack As Integer, ByVal fldCustomerOEMProductLabel1 As Boolean, ByVal fldCustomerOEMProductLabel1Name As String, ByVal fldCustomerOEMProductLabel2 As Boolean, ByVal fldCustomerOEMProductLabel2Name As String, ByVal fldCustomerOEMProductLabel3 As Boolean, ByVal fldCustomerOEMProductLabel3Name As String, ByVal fldCustomerOEMProductAltDescription As String) As clsDrCustomerOEMProduct
            Dim rowclsDrCustomerOEMProduct As clsDrCustomerOEMProduct = CType(Me.NewRow, clsDrCustomerOEMProduct)
            ' ItemArray assigns values by position, so this order has to match the order in which
            ' InitClass adds the columns: ID, product code, price, items per pack, then each label
            ' flag followed by its name, and the alternate description last. Reordering either
            ' list without the other would put values into the wrong columns or fail their type
            ' conversion.
            Dim columnValuesArray() As Object = New Object() {fldCustomerOEMID, fldProductCode, fldCustomerOEMProductPrice, fldCustomerOEMProductITemsPack, fldCustomerOEMProductLabel1, fldCustomerOEMProductLabel1Name, fldCustomerOEMProductLabel2, fldCustomerOEMProductLabel2Name, fldCustomerOEMProductLabel3, fldCustomerOEMProductLabel3Name, fldCustomerOEMProductAltDescription}
            rowclsDrCustomerOEMProduct.ItemArray = columnValuesArray
            ' The new row is attached here, so RowChanging and RowChanged fire with action Add
            ' before the function returns.
            Me.Rows.Add(rowclsDrCustomerOEMProduct)
            Return rowclsDrCustomerOEMProduct
        End Function

        Public Overrides Function Clone() As System.Data.DataTable
            ' The base Clone creates the copy through CreateInstance and copies the schema, which
            ' gives it new DataColumn objects. That is why the cast to the typed class works.
            Dim cln As clsDtCustomerOEMProduct = CType(MyBase.Clone, clsDtCustomerOEMProduct)
            ' The copied fields still point at the source table's columns. InitVars rebinds them
            ' by name so the clone's typed accessors use the clone's own columns.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Base operations that need a fresh table of the same kind, such as Clone, call this, so
        ''' they return the typed class instead of a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtCustomerOEMProduct()
        End Function

        ''' <summary>
        ''' Looks each column up by its shared field-name constant instead of creating it. Use this
        ''' when the columns already exist, as after Clone. Every field is reassigned, so a column
        ''' missing from the collection leaves its field as Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldCustomerOEMID = MyBase.Columns(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMID)
            Me.m_dcfldProductCode = MyBase.Columns(clsDbCustomerOEMProduct.FieldNamefldProductCode)
            Me.m_dcfldCustomerOEMProductPrice = MyBase.Columns(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductPrice)
            Me.m_dcfldCustomerOEMProductITemsPack = MyBase.Columns(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductITemsPack)
            Me.m_dcfldCustomerOEMProductLabel1 = MyBase.Columns(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductLabel1)
            Me.m_dcfldCustomerOEMProductLabel1Name = MyBase.Columns(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductLabel1Name)
            Me.m_dcfldCustomerOEMProductLabel2 = MyBase.Columns(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductLabel2)
            Me.m_dcfldCustomerOEMProductLabel2Name = MyBase.Columns(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductLabel2Name)
            Me.m_dcfldCustomerOEMProductLabel3 = MyBase.Columns(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductLabel3)
            Me.m_dcfldCustomerOEMProductLabel3Name = MyBase.Columns(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductLabel3Name)
            Me.m_dcfldCustomerOEMProductAltDescription = MyBase.Columns(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductAltDescription)
        End Sub

        ''' <summary>
        ''' Creates the eleven columns and adds them to the collection in the order
        ''' AddCustomerOEMProductRow relies on. Each column uses MappingType.Element, so it is
        ''' written as a child element in XML. All but the alternate description refuse DBNull.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldCustomerOEMID = New System.Data.DataColumn(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldCustomerOEMID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldCustomerOEMID)
            Me.m_dcfldProductCode = New System.Data.DataColumn(clsDbCustomerOEMProduct.FieldNamefldProductCode, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldProductCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldProductCode)
            Me.m_dcfldCustomerOEMProductPrice = New System.Data.DataColumn(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductPrice, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldCustomerOEMProductPrice.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldCustomerOEMProductPrice)
            Me.m_dcfldCustomerOEMProductITemsPack = New System.Data.DataColumn(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductITemsPack, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldCustomerOEMProductITemsPack.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldCustomerOEMProductITemsPack)
            Me.m_dcfldCustomerOEMProductLabel1 = New System.Data.DataColumn(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductLabel1, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldCustomerOEMProductLabel1.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldCustomerOEMProductLabel1)
            Me.m_dcfldCustomerOEMProductLabel1Name = New System.Data.DataColumn(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductLabel1Name, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldCustomerOEMProductLabel1Name.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldCustomerOEMProductLabel1Name)
            Me.m_dcfldCustomerOEMProductLabel2 = New System.Data.DataColumn(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductLabel2, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldCustomerOEMProductLabel2.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldCustomerOEMProductLabel2)
            Me.m_dcfldCustomerOEMProductLabel2Name = New System.Data.DataColumn(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductLabel2Name, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldCustomerOEMProductLabel2Name.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldCustomerOEMProductLabel2Name)
            Me.m_dcfldCustomerOEMProductLabel3 = New System.Data.DataColumn(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductLabel3, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldCustomerOEMProductLabel3.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldCustomerOEMProductLabel3)
            Me.m_dcfldCustomerOEMProductLabel3Name = New System.Data.DataColumn(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductLabel3Name, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcfldCustomerOEMProductLabel3Name.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldCustomerOEMProductLabel3Name)
            Me.m_dcfldCustomerOEMProductAltDescription = New System.Data.DataColumn(clsDbCustomerOEMProduct.FieldNamefldCustomerOEMProductAltDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            ' Of all the columns, only this one may hold DBNull, so a row can be added without an
            ' alternate description.
            Me.m_dcfldCustomerOEMProductAltDescription.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldCustomerOEMProductAltDescription)
        End Sub

        ''' <summary>
        ''' The returned row is detached and holds DBNull in every column until it is assigned. Its
        ''' required fields must be set before AddCustomerOEMProductRow will accept it.
        ''' </summary>
        Public Function NewCustomerOEMProductRow() As clsDrCustomerOEMProduct
            Return CType(Me.NewRow, clsDrCustomerOEMProduct)
        End Function

        ''' <summary>
        ''' NewRow calls this through the base class, so every row this table creates, loads or
        ''' imports is a clsDrCustomerOEMProduct.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New clsDrCustomerOEMProduct(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to the base table so arrays of rows it builds use the same
        ''' type.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrCustomerOEMProduct)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The base handler runs first, so the untyped RowChanged event fires before the typed
            ' one.
            MyBase.OnRowChanged(e)
            ' The hidden event field is Nothing when no handler is attached. The check skips
            ' building the typed arguments object in that case.
            If (Not (Me.CustomerOEMProductRowChangedEvent) Is Nothing) Then
                ' The cast is safe because every row of this table is created by
                ' NewRowFromBuilder. The action from the base arguments, such as Add, Change or
                ' Commit, is passed through unchanged.
                RaiseEvent CustomerOEMProductRowChanged(Me, New clsDtCustomerOEMProductRowChangeEventArgs(CType(e.Row, clsDrCustomerOEMProduct), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            ' RowChanging fires before the change is applied, so a handler that throws here stops
            ' the edit or add.
            If (Not (Me.CustomerOEMProductRowChangingEvent) Is Nothing) Then
                RaiseEvent CustomerOEMProductRowChanging(Me, New clsDtCustomerOEMProductRowChangeEventArgs(CType(e.Row, clsDrCustomerOEMProduct), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            ' When RowDeleted fires, the row is already in the Deleted state, so reading its
            ' current values through the typed properties raises an error.
            If (Not (Me.CustomerOEMProductRowDeletedEvent) Is Nothing) Then
                RaiseEvent CustomerOEMProductRowDeleted(Me, New clsDtCustomerOEMProductRowChangeEventArgs(CType(e.Row, clsDrCustomerOEMProduct), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            ' At this point the row has not yet been deleted, so handlers can still read its
            ' values.
            If (Not (Me.CustomerOEMProductRowDeletingEvent) Is Nothing) Then
                RaiseEvent CustomerOEMProductRowDeleting(Me, New clsDtCustomerOEMProductRowChangeEventArgs(CType(e.Row, clsDrCustomerOEMProduct), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' DataRowCollection.Remove deletes the row and accepts that change at once, so the row
        ''' leaves the table and no pending deletion is kept for a later database update. Marking
        ''' the row with Delete instead would keep it.
        ''' </summary>
        Public Sub RemoveCustomerOEMProductRow(ByVal row As clsDrCustomerOEMProduct)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' The signature shared by the four typed row events raised from the overrides above.
        ''' </summary>
        Public Delegate Sub CustomerOEMProductRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtCustomerOEMProductRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' A typed row whose properties convert each stored value to its column's .NET type.
    ''' </summary>
    Friend Class clsDrCustomerOEMProduct
        Inherits System.Data.DataRow

        ''' <summary>
        ''' The owning table, cast once when the row is built so each property can use the cached
        ''' column objects.
        ''' </summary>
        Private m_dtCustomerOEMProduct As clsDtCustomerOEMProduct

        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' DataRowBuilder already ties the row to its table, so Me.Table is valid here even
            ' though the row is not yet in Rows.
            Me.m_dtCustomerOEMProduct = CType(Me.Table, clsDtCustomerOEMProduct)
        End Sub

        Public Property fldCustomerOEMID() As Long
            Get
                ' CType of DBNull to Long throws InvalidCastException, which can happen only while
                ' the row is new and this field is still unset, since the column refuses DBNull
                ' once the row is added.
                Return CType(Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMIDColumn) = value
            End Set
        End Property

        Public Property fldProductCode() As String
            Get
                ' This string column does not allow DBNull, so the getter has no null wrapper. An
                ' unset value on a new row still raises InvalidCastException rather than returning
                ' Nothing.
                Return CType(Me(Me.m_dtCustomerOEMProduct.fldProductCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtCustomerOEMProduct.fldProductCodeColumn) = value
            End Set
        End Property

        Public Property fldCustomerOEMProductPrice() As Decimal
            Get
                ' The column type is Decimal, so the value is stored without floating-point
                ' rounding.
                Return CType(Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductPriceColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductPriceColumn) = value
            End Set
        End Property

        Public Property fldCustomerOEMProductITemsPack() As Integer
            Get
                Return CType(Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductITemsPackColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductITemsPackColumn) = value
            End Set
        End Property

        Public Property fldCustomerOEMProductLabel1() As Boolean
            Get
                Return CType(Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductLabel1Column), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductLabel1Column) = value
            End Set
        End Property

        Public Property fldCustomerOEMProductLabel1Name() As String
            Get
                Return CType(Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductLabel1NameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductLabel1NameColumn) = value
            End Set
        End Property

        Public Property fldCustomerOEMProductLabel2() As Boolean
            Get
                Return CType(Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductLabel2Column), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductLabel2Column) = value
            End Set
        End Property

        Public Property fldCustomerOEMProductLabel2Name() As String
            Get
                Return CType(Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductLabel2NameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductLabel2NameColumn) = value
            End Set
        End Property

        Public Property fldCustomerOEMProductLabel3() As Boolean
            Get
                Return CType(Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductLabel3Column), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductLabel3Column) = value
            End Set
        End Property

        Public Property fldCustomerOEMProductLabel3Name() As String
            Get
                Return CType(Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductLabel3NameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductLabel3NameColumn) = value
            End Set
        End Property

        Public Property fldCustomerOEMProductAltDescription() As String
            Get
                ' The try block exists because CType turns DBNull into an InvalidCastException.
                ' The catch rethrows it as StrongTypingException and keeps the original as the
                ' inner exception.
                Try
                    Return CType(Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductAltDescriptionColumn), String)
                Catch e As System.InvalidCastException

                    Throw New System.Data.StrongTypingException("The value for column 'fldCustomerOEMProductAltDescription' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductAltDescriptionColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Call this before the getter to tell an absent description from an empty string and avoid
        ''' the exception.
        ''' </summary>
        Public Function IsfldCustomerOEMProductAltDescriptionNull() As Boolean
            Return Me.IsNull(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductAltDescriptionColumn)
        End Function

        Public Sub SetfldCustomerOEMProductAltDescriptionNull()
            ' Writes DBNull instead of Nothing so IsfldCustomerOEMProductAltDescriptionNull
            ' reports True and the value is stored as a database null.
            Me(Me.m_dtCustomerOEMProduct.fldCustomerOEMProductAltDescriptionColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Typed arguments for the table's row events, holding the row and the action that triggered
    ''' them.
    ''' </summary>
    Friend Class clsDtCustomerOEMProductRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsDrCustomerOEMProduct

        Private eventAction As System.Data.DataRowAction

        ''' <summary>
        ''' Both values are stored once here and exposed only through read-only properties, so
        ''' handlers cannot change what other handlers see.
        ''' </summary>
        Public Sub New(ByVal row As clsDrCustomerOEMProduct, ByVal action As System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrCustomerOEMProduct
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Tells handlers what happened to the row, such as Add, Change, Delete or Commit, exactly
        ''' as the base table reported it.
        ''' </summary>
        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
