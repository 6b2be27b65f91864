' Defines a typed pallet table and its typed row. clsDtPallet describes eighteen columns, keeps a
' DataColumn reference for each in a field, and makes every new row a clsDrPallet through
' NewRowFromBuilder. clsDrPallet reads and writes its values through those cached columns of its
' owning table. InitClass builds the columns in a fixed order, and that order is the positional
' layout AddPalletRow relies on. InitVars re-binds the cached fields by name after cloning or
' deserialization, because the column properties return those fields. Base row events are
' re-raised as typed Pallet* events, and only when a handler is attached.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbPallet
	
	Partial Friend Class clsDtPallet
		Inherits TypedTableBase(Of clsDrPallet)
		
		''' <summary>
		''' Copies only table-level settings from the given table; no columns or rows are taken
		''' over. The table must belong to a DataSet, or the comparisons below throw a
		''' NullReferenceException.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New
			Me.TableName = table.TableName
			' A setting is copied only when it differs from the DataSet's value, so an equal
			' setting stays unset here and keeps following the DataSet's.
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			' Locales are compared by their culture names through ToString, not by reference, so
			' two equal CultureInfo instances count as the same.
			If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			' Prefix and MinimumCapacity are copied every time, with no comparison against the
			' DataSet.
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub
		
		''' <summary>
		''' The base constructor restores the column collection from the serialized data, but the
		''' cached column fields stay Nothing until InitVars looks the columns up by name.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars
		End Sub
		
		''' <summary>
		''' Each column property returns its cached field, so it yields Nothing until InitClass or
		''' InitVars has run on this instance.
		''' </summary>
		Public ReadOnly Property fldPalletIDColumn As DataColumn
			Get
				Return Me.m_dcfldPalletID
			End Get
		End Property
		
		Public ReadOnly Property fldPalletQuantityColumn As DataColumn
			Get
				Return Me.m_dcfldPalletQuantity
			End Get
		End Property
		
		Public ReadOnly Property fldPalletWeightColumn As DataColumn
			Get
				Return Me.m_dcfldPalletWeight
			End Get
		End Property
		
		Public ReadOnly Property fldPalletStateColumn As DataColumn
			Get
				Return Me.m_dcfldPalletState
			End Get
		End Property
		
		Public ReadOnly Property fldPalletDateTimeColumn As DataColumn
			Get
				Return Me.m_dcfldPalletDateTime
			End Get
		End Property
		
		Public ReadOnly Property fldOperatorCodeColumn As DataColumn
			Get
				Return Me.m_dcfldOperatorCode
			End Get
		End Property
		
		Public ReadOnly Property fldPalletProductCodeColumn As DataColumn
			Get
				Return Me.m_dcfldPalletProductCode
			End Get
		End Property
		
		Public ReadOnly Property fldPalletBatchNoColumn As DataColumn
			Get
				Return Me.m_dcfldPalletBatchNo
			End Get
		End Property
		
		Public ReadOnly Property fldPalletUsedByColumn As DataColumn
			Get
				Return Me.m_dcfldPalletUsedBy
			End Get
		End Property
		
		Public ReadOnly Property fldPalletBayCodeColumn As DataColumn
			Get
				Return Me.m_dcfldPalletBayCode
			End Get
		End Property
		
		Public ReadOnly Property fldPalletLocationIDColumn As DataColumn
			Get
				Return Me.m_dcfldPalletLocationID
			End Get
		End Property
		
		Public ReadOnly Property fldPalletNoteColumn As DataColumn
			Get
				Return Me.m_dcfldPalletNote
			End Get
		End Property
		
		Public ReadOnly Property fldPalletCompletedColumn As DataColumn
			Get
				Return Me.m_dcfldPalletCompleted
			End Get
		End Property
		
		Public ReadOnly Property fldPalletProductDescriptionColumn As DataColumn
			Get
				Return Me.m_dcfldPalletProductDescription
			End Get
		End Property
		
		Public ReadOnly Property PalletTotalQtyColumn As DataColumn
			Get
				Return Me.m_dcPalletTotalQty
			End Get
		End Property
		
		Public ReadOnly Property PalletTotalWgtColumn As DataColumn
			Get
				Return Me.m_dcPalletTotalWgt
			End Get
		End Property
		
		Public ReadOnly Property BrandIDColumn As DataColumn
			Get
				Return Me.m_dcBrandID
			End Get
		End Property
		
		Public ReadOnly Property PalletIsStocktakeColumn As DataColumn
			Get
				Return Me.m_dcPalletIsStocktake
			End Get
		End Property
		
		''' <summary>
		''' Rows.Count also counts rows marked Deleted that have not yet been accepted.
		''' </summary>
		Public ReadOnly Property Count As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property
		
		''' <summary>
		''' The cast cannot fail for rows made by this table, because NewRowFromBuilder creates
		''' every row as a clsDrPallet; an index out of range throws from Rows.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPallet
			Get
				Return CType(Me.Rows(index),clsDrPallet)
			End Get
		End Property
		
		''' <summary>
		''' The row must be detached and created by this table; DataRowCollection.Add rejects a row
		''' that already belongs to a table.
		''' </summary>
		Public Overloads Sub AddPalletRow(ByVal row As clsDrPallet)
			Me.Rows.Add(row)
		End Sub
		
		''' <summary>
		''' Values are assigned by position, so the array order must match the column order in
		''' InitClass; for example, the seventeenth value, BrandID, lands in the Guid column. Every
		''' nullable column receives a value here, so to store DBNull call the matching Set...Null
		''' method afterwards.
		''' </summary>
		Public Overloads Function AddPalletRow(ByVal fldPalletID As Long, ByVal fldPalletQuantity As Decimal, ByVal fldPalletWeight As Decimal, ByVal fldPalletState As Boolean, ByVal fldPalletDateTime As Date, ByVal fldOperatorCode As Short, ByVal fldPalletProductCode As String, ByVal fldPalletBatchNo As String, ByVal fldPalletUsedBy As Date, ByVal fldPalletBayCode As String, ByVal fldPalletLocationID As Long, ByVal fldPalletNote As String, ByVal fldPalletCompleted As Boolean, ByVal fldPalletProductDescription As String, ByVal PalletTotalQty As Integer, ByVal PalletTotalWgt As Decimal, ByVal BrandID As Guid, ByVal PalletIsStocktake As Boolean) As clsDrPallet
			Dim rowclsDrPallet As clsDrPallet = CType(Me.NewRow,clsDrPallet)
			Dim columnValuesArray() As Object = New Object() {fldPalletID, fldPalletQuantity, fldPalletWeight, fldPalletState, fldPalletDateTime, fldOperatorCode, fldPalletProductCode, fldPalletBatchNo, fldPalletUsedBy, fldPalletBayCode, fldPalletLocationID, fldPalletNote, fldPalletCompleted, fldPalletProductDescription, PalletTotalQty, PalletTotalWgt, BrandID, PalletIsStocktake}
			' ItemArray is filled before the row is added, so the row enters the table complete
			' and the non-null columns are checked when it joins Rows.
			rowclsDrPallet.ItemArray = columnValuesArray
			Me.Rows.Add(rowclsDrPallet)
			Return rowclsDrPallet
		End Function
		
		''' <summary>
		''' The base Clone copies the schema into a new instance from CreateInstance, but that
		''' instance's cached column fields are not set, so InitVars must bind them before the clone
		''' is used.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As clsDtPallet = CType(MyBase.Clone,clsDtPallet)
			cln.InitVars
			Return cln
		End Function
		
		''' <summary>
		''' The base class calls this to create the empty typed instance used by Clone and Copy, so
		''' they return clsDtPallet and not a plain DataTable.
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsDtPallet
		End Function
		
		''' <summary>
		''' Binds each field by column name. The DataColumnCollection string indexer returns Nothing
		''' for a missing name, so a renamed or missing column leaves its field Nothing, and row
		''' access through that column then fails.
		''' </summary>
		Friend Sub InitVars()
			Me.m_dcfldPalletID = Columns(FieldNamefldPalletID)
			Me.m_dcfldPalletQuantity = Columns(FieldNamefldPalletQuantity)
			Me.m_dcfldPalletWeight = Columns(FieldNamefldPalletWeight)
			Me.m_dcfldPalletState = Columns(FieldNamefldPalletState)
			Me.m_dcfldPalletDateTime = Columns(FieldNamefldPalletDateTime)
			Me.m_dcfldOperatorCode = Columns(FieldNamefldOperatorCode)
			Me.m_dcfldPalletProductCode = Columns(FieldNamefldPalletProductCode)
			Me.m_dcfldPalletBatchNo = Columns(FieldNamefldPalletBatchNo)
			Me.m_dcfldPalletUsedBy = Columns(FieldNamefldPalletUsedBy)
			Me.m_dcfldPalletBayCode = Columns(FieldNamefldPalletBayCode)
			Me.m_dcfldPalletLocationID = Columns(FieldNamefldPalletLocationID)
			Me.m_dcfldPalletNote = Columns(FieldNamefldPalletNote)
			Me.m_dcfldPalletCompleted = Columns(FieldNamefldPalletCompleted)
			Me.m_dcfldPalletProductDescription = Columns(FieldNamefldPalletProductDescription)
			Me.m_dcPalletTotalQty = Columns(FieldNamePalletTotalQty)
			Me.m_dcPalletTotalWgt = Columns(FieldNamePalletTotalWgt)
			Me.m_dcBrandID = Columns(FieldNameBrandID)
			Me.m_dcPalletIsStocktake = Columns(FieldNamePalletIsStocktake)
		End Sub
		
		''' <summary>
		''' Builds the schema. The first six columns, from fldPalletID through fldOperatorCode,
		''' reject DBNull, and the remaining twelve allow it. Calling this on a table that already
		''' has these columns throws on the duplicate names.
		''' </summary>
		Private Sub InitClass()
			Me.m_dcfldPalletID = New DataColumn(FieldNamefldPalletID, GetType(Long), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletID.AllowDBNull = false
			Columns.Add(Me.m_dcfldPalletID)
			Me.m_dcfldPalletQuantity = New DataColumn(FieldNamefldPalletQuantity, GetType(Decimal), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletQuantity.AllowDBNull = false
			Columns.Add(Me.m_dcfldPalletQuantity)
			Me.m_dcfldPalletWeight = New DataColumn(FieldNamefldPalletWeight, GetType(Decimal), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletWeight.AllowDBNull = false
			Columns.Add(Me.m_dcfldPalletWeight)
			Me.m_dcfldPalletState = New DataColumn(FieldNamefldPalletState, GetType(Boolean), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletState.AllowDBNull = false
			Columns.Add(Me.m_dcfldPalletState)
			Me.m_dcfldPalletDateTime = New DataColumn(FieldNamefldPalletDateTime, GetType(Date), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletDateTime.AllowDBNull = false
			Columns.Add(Me.m_dcfldPalletDateTime)
			Me.m_dcfldOperatorCode = New DataColumn(FieldNamefldOperatorCode, GetType(Short), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldOperatorCode.AllowDBNull = false
			Columns.Add(Me.m_dcfldOperatorCode)
			Me.m_dcfldPalletProductCode = New DataColumn(FieldNamefldPalletProductCode, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletProductCode.AllowDBNull = true
			Columns.Add(Me.m_dcfldPalletProductCode)
			Me.m_dcfldPalletBatchNo = New DataColumn(FieldNamefldPalletBatchNo, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletBatchNo.AllowDBNull = true
			Columns.Add(Me.m_dcfldPalletBatchNo)
			Me.m_dcfldPalletUsedBy = New DataColumn(FieldNamefldPalletUsedBy, GetType(Date), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletUsedBy.AllowDBNull = true
			Columns.Add(Me.m_dcfldPalletUsedBy)
			Me.m_dcfldPalletBayCode = New DataColumn(FieldNamefldPalletBayCode, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletBayCode.AllowDBNull = true
			Columns.Add(Me.m_dcfldPalletBayCode)
			Me.m_dcfldPalletLocationID = New DataColumn(FieldNamefldPalletLocationID, GetType(Long), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletLocationID.AllowDBNull = true
			Columns.Add(Me.m_dcfldPalletLocationID)
			Me.m_dcfldPalletNote = New DataColumn(FieldNamefldPalletNote, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletNote.AllowDBNull = true
			Columns.Add(Me.m_dcfldPalletNote)
			Me.m_dcfldPalletCompleted = New DataColumn(FieldNamefldPalletCompleted, GetType(Boolean), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletCompleted.AllowDBNull = true
			Columns.Add(Me.m_dcfldPalletCompleted)
			Me.m_dcfldPalletProductDescription = New DataColumn(FieldNamefldPalletProductDescription, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcfldPalletProductDescription.AllowDBNull = true
			Columns.Add(Me.m_dcfldPalletProductDescription)
			Me.m_dcPalletTotalQty = New DataColumn(FieldNamePalletTotalQty, GetType(Integer), Nothing, System.Data.MappingType.Element)
			Me.m_dcPalletTotalQty.AllowDBNull = true
			Columns.Add(Me.m_dcPalletTotalQty)
			Me.m_dcPalletTotalWgt = New DataColumn(FieldNamePalletTotalWgt, GetType(Decimal), Nothing, System.Data.MappingType.Element)
			Me.m_dcPalletTotalWgt.AllowDBNull = true
			Columns.Add(Me.m_dcPalletTotalWgt)
			Me.m_dcBrandID = New DataColumn(FieldNameBrandID, GetType(Guid), Nothing, System.Data.MappingType.Element)
			Me.m_dcBrandID.AllowDBNull = true
			Columns.Add(Me.m_dcBrandID)
			Me.m_dcPalletIsStocktake = New DataColumn(FieldNamePalletIsStocktake, GetType(Boolean), Nothing, System.Data.MappingType.Element)
			Me.m_dcPalletIsStocktake.AllowDBNull = true
			Columns.Add(Me.m_dcPalletIsStocktake)
		End Sub
		
		''' <summary>
		''' The returned row is detached and holds no values yet; it becomes part of the table only
		''' through AddPalletRow.
		''' </summary>
		Public Function NewPalletRow() As clsDrPallet
			Return CType(Me.NewRow,clsDrPallet)
		End Function
		
		''' <summary>
		''' NewRow and the other row-creating paths of the base class come here, which makes every
		''' row a clsDrPallet and keeps the casts in Item and in the event overrides valid.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsDrPallet(builder)
		End Function
		
		''' <summary>
		''' The base class uses this type when it builds typed arrays of rows.
		''' </summary>
		Protected Overrides Function GetRowType() As Type
			Return GetType(clsDrPallet)
		End Function
		
		''' <summary>
		''' The base handler runs first, so plain RowChanged subscribers are notified before typed
		''' PalletRowChanged subscribers. The check on the hidden event field skips creating event
		''' arguments when nobody listens.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If (Not (Me.PalletRowChangedEvent) Is Nothing) Then
				RaiseEvent PalletRowChanged(Me, New clsDtPalletRowChangeEventArgs(CType(e.Row,clsDrPallet), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Raised before the change is committed, so a handler that throws here stops the change.
		''' </summary>
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.PalletRowChangingEvent) Is Nothing) Then
				RaiseEvent PalletRowChanging(Me, New clsDtPalletRowChangeEventArgs(CType(e.Row,clsDrPallet), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Raised after the row's state has become Deleted, so its current values can no longer be
		''' read normally.
		''' </summary>
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.PalletRowDeletedEvent) Is Nothing) Then
				RaiseEvent PalletRowDeleted(Me, New clsDtPalletRowChangeEventArgs(CType(e.Row,clsDrPallet), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Raised before the delete takes effect, while the row's values are still readable.
		''' </summary>
		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.PalletRowDeletingEvent) Is Nothing) Then
				RaiseEvent PalletRowDeleting(Me, New clsDtPalletRowChangeEventArgs(CType(e.Row,clsDrPallet), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Remove detaches the row at once and does not leave it in the Deleted state, so a data
		''' adapter update afterwards has no deleted row to send.
		''' </summary>
		Public Sub RemovePalletRow(ByVal row As clsDrPallet)
			Me.Rows.Remove(row)
		End Sub
		
		Public Delegate Sub PalletRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPalletRowChangeEventArgs)
		
	End Class
	
	Partial Friend Class clsDrPallet
		Inherits DataRow
		
		''' <summary>
		''' Typed reference to the owning table, set once in the constructor; every property reaches
		''' its column through it.
		''' </summary>
		Private m_dtPallet As clsDtPallet
		
		''' <summary>
		''' Me.Table is already set by the builder when the base constructor returns, so the cast to
		''' the owning typed table can be done here.
		''' </summary>
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			Me.m_dtPallet = CType(Me.Table,clsDtPallet)
		End Sub
		
		''' <summary>
		''' Non-nullable columns are read with a direct cast. On a new row whose value has not been
		''' set yet, the DBNull causes a plain InvalidCastException that is not wrapped.
		''' </summary>
		Public Property fldPalletID As Long
			Get
				Return CType(Me(Me.m_dtPallet.fldPalletIDColumn),Long)
			End Get
			Set
				' Each setter goes through the DataRow indexer, so the table's OnRowChanging and
				' OnRowChanged overrides fire and the typed events are raised.
				Me(Me.m_dtPallet.fldPalletIDColumn) = value
			End Set
		End Property
		
		Public Property fldPalletQuantity As Decimal
			Get
				Return CType(Me(Me.m_dtPallet.fldPalletQuantityColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtPallet.fldPalletQuantityColumn) = value
			End Set
		End Property
		
		Public Property fldPalletWeight As Decimal
			Get
				Return CType(Me(Me.m_dtPallet.fldPalletWeightColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtPallet.fldPalletWeightColumn) = value
			End Set
		End Property
		
		Public Property fldPalletState As Boolean
			Get
				Return CType(Me(Me.m_dtPallet.fldPalletStateColumn),Boolean)
			End Get
			Set
				Me(Me.m_dtPallet.fldPalletStateColumn) = value
			End Set
		End Property
		
		Public Property fldPalletDateTime As Date
			Get
				Return CType(Me(Me.m_dtPallet.fldPalletDateTimeColumn),Date)
			End Get
			Set
				Me(Me.m_dtPallet.fldPalletDateTimeColumn) = value
			End Set
		End Property
		
		Public Property fldOperatorCode As Short
			Get
				Return CType(Me(Me.m_dtPallet.fldOperatorCodeColumn),Short)
			End Get
			Set
				Me(Me.m_dtPallet.fldOperatorCodeColumn) = value
			End Set
		End Property
		
		''' <summary>
		''' For a nullable column, casting DBNull throws InvalidCastException, which is rethrown as
		''' a StrongTypingException; call IsfldPalletProductCodeNull first to avoid it.
		''' </summary>
		Public Property fldPalletProductCode As String
			Get
				Try
					Return CType(Me(Me.m_dtPallet.fldPalletProductCodeColumn),String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldPalletProductCode' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtPallet.fldPalletProductCodeColumn) = value
			End Set
		End Property
		
		''' <summary>
		''' Reports whether the stored value is DBNull; this is the safe test before reading the
		''' property.
		''' </summary>
		Public Function IsfldPalletProductCodeNull() As Boolean
			Return Me.IsNull(Me.m_dtPallet.fldPalletProductCodeColumn)
		End Function
		
		''' <summary>
		''' Stores DBNull, which the property getter then reports by throwing.
		''' </summary>
		Public Sub SetfldPalletProductCodeNull()
			Me(Me.m_dtPallet.fldPalletProductCodeColumn) = System.Convert.DBNull
		End Sub
		
		Public Property fldPalletBatchNo As String
			Get
				Try
					Return CType(Me(Me.m_dtPallet.fldPalletBatchNoColumn),String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldPalletBatchNo' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtPallet.fldPalletBatchNoColumn) = value
			End Set
		End Property
		
		Public Function IsfldPalletBatchNoNull() As Boolean
			Return Me.IsNull(Me.m_dtPallet.fldPalletBatchNoColumn)
		End Function
		
		Public Sub SetfldPalletBatchNoNull()
			Me(Me.m_dtPallet.fldPalletBatchNoColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' A DBNull use-by date does not become Date.MinValue; the getter throws a
		''' StrongTypingException.
		''' </summary>
		Public Property fldPalletUsedBy As Date
			Get
				Try
					Return CType(Me(Me.m_dtPallet.fldPalletUsedByColumn),Date)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldPalletUsedBy' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtPallet.fldPalletUsedByColumn) = value
			End Set
		End Property
		
		Public Function IsfldPalletUsedByNull() As Boolean
			Return Me.IsNull(Me.m_dtPallet.fldPalletUsedByColumn)
		End Function
		
		Public Sub SetfldPalletUsedByNull()
			Me(Me.m_dtPallet.fldPalletUsedByColumn) = System.Convert.DBNull
		End Sub
		
		Public Property fldPalletBayCode As String
			Get
				Try
					Return CType(Me(Me.m_dtPallet.fldPalletBayCodeColumn),String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldPalletBayCode' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtPallet.fldPalletBayCodeColumn) = value
			End Set
		End Property
		
		Public Function IsfldPalletBayCodeNull() As Boolean
			Return Me.IsNull(Me.m_dtPallet.fldPalletBayCodeColumn)
		End Function
		
		Public Sub SetfldPalletBayCodeNull()
			Me(Me.m_dtPallet.fldPalletBayCodeColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' fldPalletLocationID is nullable and of type Long, so an unset location throws and does
		''' not read as 0.
		''' </summary>
		Public Property fldPalletLocationID As Long
			Get
				Try
					Return CType(Me(Me.m_dtPallet.fldPalletLocationIDColumn),Long)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldPalletLocationID' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtPallet.fldPalletLocationIDColumn) = value
			End Set
		End Property
		
		Public Function IsfldPalletLocationIDNull() As Boolean
			Return Me.IsNull(Me.m_dtPallet.fldPalletLocationIDColumn)
		End Function
		
		Public Sub SetfldPalletLocationIDNull()
			Me(Me.m_dtPallet.fldPalletLocationIDColumn) = System.Convert.DBNull
		End Sub
		
		Public Property fldPalletNote As String
			Get
				Try
					Return CType(Me(Me.m_dtPallet.fldPalletNoteColumn),String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldPalletNote' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtPallet.fldPalletNoteColumn) = value
			End Set
		End Property
		
		Public Function IsfldPalletNoteNull() As Boolean
			Return Me.IsNull(Me.m_dtPallet.fldPalletNoteColumn)
		End Function
		
		Public Sub SetfldPalletNoteNull()
			Me(Me.m_dtPallet.fldPalletNoteColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' A DBNull completion flag does not read as False; the getter throws, so test
		''' IsfldPalletCompletedNull to tell unknown apart from not completed.
		''' </summary>
		Public Property fldPalletCompleted As Boolean
			Get
				Try
					Return CType(Me(Me.m_dtPallet.fldPalletCompletedColumn),Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldPalletCompleted' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtPallet.fldPalletCompletedColumn) = value
			End Set
		End Property
		
		Public Function IsfldPalletCompletedNull() As Boolean
			Return Me.IsNull(Me.m_dtPallet.fldPalletCompletedColumn)
		End Function
		
		Public Sub SetfldPalletCompletedNull()
			Me(Me.m_dtPallet.fldPalletCompletedColumn) = System.Convert.DBNull
		End Sub
		
		Public Property fldPalletProductDescription As String
			Get
				Try
					Return CType(Me(Me.m_dtPallet.fldPalletProductDescriptionColumn),String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldPalletProductDescription' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtPallet.fldPalletProductDescriptionColumn) = value
			End Set
		End Property
		
		Public Function IsfldPalletProductDescriptionNull() As Boolean
			Return Me.IsNull(Me.m_dtPallet.fldPalletProductDescriptionColumn)
		End Function
		
		Public Sub SetfldPalletProductDescriptionNull()
			Me(Me.m_dtPallet.fldPalletProductDescriptionColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' The column has type Integer, although the table's other quantity column,
		''' fldPalletQuantity, has type Decimal; a DBNull total throws as in the other nullable
		''' getters.
		''' </summary>
		Public Property PalletTotalQty As Integer
			Get
				Try
					Return CType(Me(Me.m_dtPallet.PalletTotalQtyColumn),Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'PalletTotalQty' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtPallet.PalletTotalQtyColumn) = value
			End Set
		End Property
		
		''' <summary>
		''' Follows the same IsNull pattern as the other nullable columns; it lets a caller check
		''' before reading PalletTotalQty.
		''' </summary>
		Public Function IsPalletTotalQtyNull() As Boolean
			Return Me.IsNull(Me.m_dtPallet.PalletTotalQtyColumn)
		End Function
		
	End Class
	
End Class
