' Gives typed access to product row fields. Each column of the row type clsDrProduct is wrapped in
' a property that reads through the DataRow indexer and casts to the field's .NET type, and most
' fields also get an Is...Null test and a Set...Null writer. Every column lookup goes through the
' column objects exposed by m_dtProduct, so that field must be set before any member here is used.
' Callers should run the Is...Null test before a getter, because a DBNull cell makes these getters
' throw instead of returning a default. A separate event-args type carries a row together with the
' DataRowAction applied to it.
Partial Friend NotInheritable Class clsDbProduct

	Partial Friend Class clsDrProduct
		Inherits System.Data.DataRow

		''' <summary>
		''' DataRow.IsNull reports True only for a DBNull cell, so this test lets a caller skip
		''' reading an unset price 3 value.
		''' </summary>
		Public Function IsfldPriceRetailPrice3Null() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldPriceRetailPrice3Column)
		End Function

		Public Sub SetfldPriceRetailPrice3Null()
			' Convert.DBNull is the DBNull.Value singleton; writing it through the indexer marks
			' the cell as null, and IsfldPriceRetailPrice3Null then returns True.
			Me(Me.m_dtProduct.fldPriceRetailPrice3Column) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Decimal is a value type, so this setter cannot store null; clearing the cell has to go
		''' through SetfldPriceRetailPrice4Null.
		''' </summary>
		Public Property fldPriceRetailPrice4() As Decimal
			Get
				Try
					' The indexer returns Object, and a DBNull cell cannot convert to Decimal, so
					' CType raises InvalidCastException here; for example, after
					' SetfldPriceRetailPrice4Null this line throws and the catch below rewraps the
					' error.
					Return CType(Me(Me.m_dtProduct.fldPriceRetailPrice4Column),Decimal)
				Catch e As System.InvalidCastException
					' The original cast failure is kept as the inner exception, so a caller
					' catching StrongTypingException can still see what failed.
					Throw New System.Data.StrongTypingException("The value for column 'fldPriceRetailPrice4' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				' The write goes through the DataRow indexer rather than a private field, so the
				' value lands in the row's current version and the table's column-change events
				' fire as for any other edit.
				Me(Me.m_dtProduct.fldPriceRetailPrice4Column) = value
			End Set
		End Property

		Public Function IsfldPriceRetailPrice4Null() As Boolean
			' The same column object as the getter is used, so the test and the read always look
			' at the same cell.
			Return Me.IsNull(Me.m_dtProduct.fldPriceRetailPrice4Column)
		End Function

		Public Sub SetfldPriceRetailPrice4Null()
			' After this call, reading fldPriceRetailPrice4 throws until a Decimal is assigned
			' again.
			Me(Me.m_dtProduct.fldPriceRetailPrice4Column) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Price 5 follows the same rules as price 4: the getter throws on DBNull, and only the
		''' Set...Null method can clear the cell.
		''' </summary>
		Public Property fldPriceRetailPrice5() As Decimal
			Get
				Try
					Return CType(Me(Me.m_dtProduct.fldPriceRetailPrice5Column),Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldPriceRetailPrice5' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldPriceRetailPrice5Column) = value
			End Set
		End Property

		Public Function IsfldPriceRetailPrice5Null() As Boolean
			' Call this before reading fldPriceRetailPrice5 when the price may be unset.
			Return Me.IsNull(Me.m_dtProduct.fldPriceRetailPrice5Column)
		End Function

		Public Sub SetfldPriceRetailPrice5Null()
			Me(Me.m_dtProduct.fldPriceRetailPrice5Column) = System.Convert.DBNull
		End Sub

		Public Property fldPriceRetailPrice6() As Decimal
			Get
				Try
					' Price 6 is read and cast in the same way; a null cell never yields 0 here.
					Return CType(Me(Me.m_dtProduct.fldPriceRetailPrice6Column),Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldPriceRetailPrice6' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldPriceRetailPrice6Column) = value
			End Set
		End Property

		Public Function IsfldPriceRetailPrice6Null() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldPriceRetailPrice6Column)
		End Function

		Public Sub SetfldPriceRetailPrice6Null()
			Me(Me.m_dtProduct.fldPriceRetailPrice6Column) = System.Convert.DBNull
		End Sub

		Public Property fldProductRetailReadyDescription() As String
			Get
				Try
					' In VB, CType from DBNull to String throws InvalidCastException rather than
					' returning Nothing or an empty string, so an unset description also fails in
					' this getter.
					Return CType(Me(Me.m_dtProduct.fldProductRetailReadyDescriptionColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldProductRetailReadyDescription' in table 'dtDataTable' is " & _
							"DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldProductRetailReadyDescriptionColumn) = value
			End Set
		End Property

		Public Function IsfldProductRetailReadyDescriptionNull() As Boolean
			' This is the only way to tell an unset description from one that holds text, because
			' the getter throws on null.
			Return Me.IsNull(Me.m_dtProduct.fldProductRetailReadyDescriptionColumn)
		End Function

		Public Sub SetfldProductRetailReadyDescriptionNull()
			Me(Me.m_dtProduct.fldProductRetailReadyDescriptionColumn) = System.Convert.DBNull
		End Sub

		Public Property fldProductPickedTarget() As Integer
			Get
				Try
					' A DBNull cell throws here instead of giving 0, so a zero returned by this
					' getter is a stored zero.
					Return CType(Me(Me.m_dtProduct.fldProductPickedTargetColumn),Integer)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldProductPickedTarget' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				' An Integer is boxed into the cell; to remove the target, use
				' SetfldProductPickedTargetNull, because no Integer value means empty.
				Me(Me.m_dtProduct.fldProductPickedTargetColumn) = value
			End Set
		End Property

		Public Function IsfldProductPickedTargetNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldProductPickedTargetColumn)
		End Function

		Public Sub SetfldProductPickedTargetNull()
			Me(Me.m_dtProduct.fldProductPickedTargetColumn) = System.Convert.DBNull
		End Sub

		Public Property fldProductPickedTargetWeight() As Decimal
			Get
				Try
					' The weight is read as Decimal and has the same null rule as the prices: test
					' with IsfldProductPickedTargetWeightNull first.
					Return CType(Me(Me.m_dtProduct.fldProductPickedTargetWeightColumn),Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldProductPickedTargetWeight' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldProductPickedTargetWeightColumn) = value
			End Set
		End Property

		Public Function IsfldProductPickedTargetWeightNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldProductPickedTargetWeightColumn)
		End Function

		Public Sub SetfldProductPickedTargetWeightNull()
			Me(Me.m_dtProduct.fldProductPickedTargetWeightColumn) = System.Convert.DBNull
		End Sub

		Public Property fldProductRetailReadyFixWeight() As Decimal
			Get
				Try
					' A null fixed weight throws at this cast, and the catch below turns it into
					' StrongTypingException.
					Return CType(Me(Me.m_dtProduct.fldProductRetailReadyFixWeightColumn),Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldProductRetailReadyFixWeight' in table 'dtDataTable' is DBNu" & _
							"ll.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldProductRetailReadyFixWeightColumn) = value
			End Set
		End Property

		Public Function IsfldProductRetailReadyFixWeightNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldProductRetailReadyFixWeightColumn)
		End Function

		Public Sub SetfldProductRetailReadyFixWeightNull()
			Me(Me.m_dtProduct.fldProductRetailReadyFixWeightColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' DBNull is not read as False: an unset flag throws in the getter, so a column whose flag
		''' may be unset needs IsfldProductPiecesDependentNull checked first.
		''' </summary>
		Public Property fldProductPiecesDependent() As Boolean
			Get
				Try
					Return CType(Me(Me.m_dtProduct.fldProductPiecesDependentColumn),Boolean)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldProductPiecesDependent' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldProductPiecesDependentColumn) = value
			End Set
		End Property

		Public Function IsfldProductPiecesDependentNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldProductPiecesDependentColumn)
		End Function

		Public Sub SetfldProductPiecesDependentNull()
			Me(Me.m_dtProduct.fldProductPiecesDependentColumn) = System.Convert.DBNull
		End Sub

		Public Property fldPriceRetailPrice7() As Decimal
			Get
				Try
					' Prices 7 to 10 repeat the pattern of price 4, each bound to its own column
					' object on m_dtProduct.
					Return CType(Me(Me.m_dtProduct.fldPriceRetailPrice7Column),Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldPriceRetailPrice7' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldPriceRetailPrice7Column) = value
			End Set
		End Property

		Public Function IsfldPriceRetailPrice7Null() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldPriceRetailPrice7Column)
		End Function

		Public Sub SetfldPriceRetailPrice7Null()
			Me(Me.m_dtProduct.fldPriceRetailPrice7Column) = System.Convert.DBNull
		End Sub

		Public Property fldPriceRetailPrice8() As Decimal
			Get
				Try
					Return CType(Me(Me.m_dtProduct.fldPriceRetailPrice8Column),Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldPriceRetailPrice8' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldPriceRetailPrice8Column) = value
			End Set
		End Property

		Public Function IsfldPriceRetailPrice8Null() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldPriceRetailPrice8Column)
		End Function

		Public Sub SetfldPriceRetailPrice8Null()
			Me(Me.m_dtProduct.fldPriceRetailPrice8Column) = System.Convert.DBNull
		End Sub

		Public Property fldPriceRetailPrice9() As Decimal
			Get
				Try
					Return CType(Me(Me.m_dtProduct.fldPriceRetailPrice9Column),Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldPriceRetailPrice9' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldPriceRetailPrice9Column) = value
			End Set
		End Property

		Public Function IsfldPriceRetailPrice9Null() As Boolean
			' The test reads price 9's own column, so clearing another price does not affect this
			' result.
			Return Me.IsNull(Me.m_dtProduct.fldPriceRetailPrice9Column)
		End Function

		Public Sub SetfldPriceRetailPrice9Null()
			Me(Me.m_dtProduct.fldPriceRetailPrice9Column) = System.Convert.DBNull
		End Sub

		Public Property fldPriceRetailPrice10() As Decimal
			Get
				Try
					Return CType(Me(Me.m_dtProduct.fldPriceRetailPrice10Column),Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldPriceRetailPrice10' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldPriceRetailPrice10Column) = value
			End Set
		End Property

		Public Function IsfldPriceRetailPrice10Null() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldPriceRetailPrice10Column)
		End Function

		Public Sub SetfldPriceRetailPrice10Null()
			' Setting price 10 to null leaves the other price columns untouched, since each
			' Set...Null writes only its own cell.
			Me(Me.m_dtProduct.fldPriceRetailPrice10Column) = System.Convert.DBNull
		End Sub

		Public Property fldProductHideReplenishment() As Boolean
			Get
				Try
					' A null replenishment flag throws here rather than reading as False.
					Return CType(Me(Me.m_dtProduct.fldProductHideReplenishmentColumn),Boolean)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldProductHideReplenishment' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldProductHideReplenishmentColumn) = value
			End Set
		End Property

		Public Function IsfldProductHideReplenishmentNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldProductHideReplenishmentColumn)
		End Function

		Public Sub SetfldProductHideReplenishmentNull()
			Me(Me.m_dtProduct.fldProductHideReplenishmentColumn) = System.Convert.DBNull
		End Sub

		Public Property fldProductWarningDays() As Integer
			Get
				Try
					' A DBNull warning-days cell throws here; 0 is returned only when 0 is stored.
					Return CType(Me(Me.m_dtProduct.fldProductWarningDaysColumn),Integer)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldProductWarningDays' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldProductWarningDaysColumn) = value
			End Set
		End Property

		Public Function IsfldProductWarningDaysNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldProductWarningDaysColumn)
		End Function

		Public Sub SetfldProductWarningDaysNull()
			Me(Me.m_dtProduct.fldProductWarningDaysColumn) = System.Convert.DBNull
		End Sub

		''' <summary>
		''' Unlike the properties around it, this column has no try/catch and no Is...Null or
		''' Set...Null helpers.
		''' </summary>
		Public Property fldMSAShabuShabuGradeID() As Long
			Get
				' If this cell held DBNull, the CType would raise a plain InvalidCastException
				' rather than a StrongTypingException.
				Return CType(Me(Me.m_dtProduct.fldMSAShabuShabuGradeIDColumn),Long)
			End Get
			Set
				Me(Me.m_dtProduct.fldMSAShabuShabuGradeIDColumn) = value
			End Set
		End Property

		''' <summary>
		''' Like the ShabuShabu grade, this Long property has no null helpers, and its getter casts
		''' the raw cell directly.
		''' </summary>
		Public Property fldMSAYakinikuGradeID() As Long
			Get
				Return CType(Me(Me.m_dtProduct.fldMSAYakinikuGradeIDColumn),Long)
			End Get
			Set
				Me(Me.m_dtProduct.fldMSAYakinikuGradeIDColumn) = value
			End Set
		End Property

		Public Property fldProductFrozen() As Boolean
			Get
				Try
					' Reading an unset frozen flag throws; test IsfldProductFrozenNull first.
					Return CType(Me(Me.m_dtProduct.fldProductFrozenColumn),Boolean)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldProductFrozen' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldProductFrozenColumn) = value
			End Set
		End Property

		Public Function IsfldProductFrozenNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldProductFrozenColumn)
		End Function

		Public Sub SetfldProductFrozenNull()
			Me(Me.m_dtProduct.fldProductFrozenColumn) = System.Convert.DBNull
		End Sub

		Public Property fldProductExport() As Boolean
			Get
				Try
					' The export flag follows the same Boolean rule: DBNull throws and is never
					' read as False.
					Return CType(Me(Me.m_dtProduct.fldProductExportColumn),Boolean)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldProductExport' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldProductExportColumn) = value
			End Set
		End Property

		Public Function IsfldProductExportNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldProductExportColumn)
		End Function

		Public Sub SetfldProductExportNull()
			Me(Me.m_dtProduct.fldProductExportColumn) = System.Convert.DBNull
		End Sub

		Public Property fldProductCustom4() As String
			Get
				Try
					' A null custom text cell throws here; an empty string is returned only when
					' an empty string is stored.
					Return CType(Me(Me.m_dtProduct.fldProductCustom4Column),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldProductCustom4' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldProductCustom4Column) = value
			End Set
		End Property

		Public Function IsfldProductCustom4Null() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldProductCustom4Column)
		End Function

		Public Sub SetfldProductCustom4Null()
			Me(Me.m_dtProduct.fldProductCustom4Column) = System.Convert.DBNull
		End Sub

		Public Property fldProductCustom5() As String
			Get
				Try
					' Custom field 5 has the same rules as custom field 4, on its own column.
					Return CType(Me(Me.m_dtProduct.fldProductCustom5Column),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'fldProductCustom5' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.fldProductCustom5Column) = value
			End Set
		End Property

		Public Function IsfldProductCustom5Null() As Boolean
			Return Me.IsNull(Me.m_dtProduct.fldProductCustom5Column)
		End Function

		Public Sub SetfldProductCustom5Null()
			Me(Me.m_dtProduct.fldProductCustom5Column) = System.Convert.DBNull
		End Sub

		Public Property ProductIsSynch() As Boolean
			Get
				Try
					' The sync flag throws on DBNull, so code that checks it should call
					' IsProductIsSynchNull first.
					Return CType(Me(Me.m_dtProduct.ProductIsSynchColumn),Boolean)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'ProductIsSynch' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.ProductIsSynchColumn) = value
			End Set
		End Property

		Public Function IsProductIsSynchNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.ProductIsSynchColumn)
		End Function

		Public Sub SetProductIsSynchNull()
			Me(Me.m_dtProduct.ProductIsSynchColumn) = System.Convert.DBNull
		End Sub

		Public Property ProductLabel() As String
			Get
				Try
					' The label is returned as the stored text; a DBNull cell throws rather than
					' giving Nothing.
					Return CType(Me(Me.m_dtProduct.ProductLabelColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'ProductLabel' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.ProductLabelColumn) = value
			End Set
		End Property

		Public Function IsProductLabelNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.ProductLabelColumn)
		End Function

		Public Sub SetProductLabelNull()
			Me(Me.m_dtProduct.ProductLabelColumn) = System.Convert.DBNull
		End Sub

		Public Property ProductPrice2() As Decimal
			Get
				Try
					' Price 2 is read as Decimal and has the same DBNull behaviour as the
					' fldPriceRetailPrice properties.
					Return CType(Me(Me.m_dtProduct.ProductPrice2Column),Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'ProductPrice2' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.ProductPrice2Column) = value
			End Set
		End Property

		Public Function IsProductPrice2Null() As Boolean
			Return Me.IsNull(Me.m_dtProduct.ProductPrice2Column)
		End Function

		Public Sub SetProductPrice2Null()
			Me(Me.m_dtProduct.ProductPrice2Column) = System.Convert.DBNull
		End Sub

		Public Property ProductPosForeColor() As String
			Get
				Try
					' The fore colour is stored and returned as raw text; this getter does no
					' parsing into a colour.
					Return CType(Me(Me.m_dtProduct.ProductPosForeColorColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'ProductPosForeColor' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.ProductPosForeColorColumn) = value
			End Set
		End Property

		Public Function IsProductPosForeColorNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.ProductPosForeColorColumn)
		End Function

		Public Sub SetProductPosForeColorNull()
			Me(Me.m_dtProduct.ProductPosForeColorColumn) = System.Convert.DBNull
		End Sub

		Public Property ProductPosBackColor() As String
			Get
				Try
					' The back colour is also raw text and throws when the cell is DBNull.
					Return CType(Me(Me.m_dtProduct.ProductPosBackColorColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'ProductPosBackColor' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.ProductPosBackColorColumn) = value
			End Set
		End Property

		Public Function IsProductPosBackColorNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.ProductPosBackColorColumn)
		End Function

		Public Sub SetProductPosBackColorNull()
			Me(Me.m_dtProduct.ProductPosBackColorColumn) = System.Convert.DBNull
		End Sub

		Public Property ProductPosSortOrder() As Integer
			Get
				Try
					' A null sort order throws here; code that sorts rows must test
					' IsProductPosSortOrderNull first or handle the exception.
					Return CType(Me(Me.m_dtProduct.ProductPosSortOrderColumn),Integer)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'ProductPosSortOrder' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.ProductPosSortOrderColumn) = value
			End Set
		End Property

		Public Function IsProductPosSortOrderNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.ProductPosSortOrderColumn)
		End Function

		Public Sub SetProductPosSortOrderNull()
			Me(Me.m_dtProduct.ProductPosSortOrderColumn) = System.Convert.DBNull
		End Sub

		Public Property ProductMinPrice() As Decimal
			Get
				Try
					' The minimum price is read as Decimal; reading an unset value throws, so 0
					' here means a stored zero.
					Return CType(Me(Me.m_dtProduct.ProductMinPriceColumn),Decimal)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'ProductMinPrice' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtProduct.ProductMinPriceColumn) = value
			End Set
		End Property

		Public Function IsProductMinPriceNull() As Boolean
			Return Me.IsNull(Me.m_dtProduct.ProductMinPriceColumn)
		End Function

		Public Sub SetProductMinPriceNull()
			' Clearing the minimum price writes DBNull, after which IsProductMinPriceNull returns
			' True.
			Me(Me.m_dtProduct.ProductMinPriceColumn) = System.Convert.DBNull
		End Sub
	End Class

	''' <summary>
	''' This type carries a changed clsDrProduct and the System.Data.DataRowAction applied to it,
	''' such as Add, Change or Delete.
	''' </summary>
	Friend Class clsDtProductRowChangeEventArgs
		Inherits System.EventArgs

		''' <summary>
		''' This field is assigned only in the constructor, so the row an instance reports never
		''' changes.
		''' </summary>
		Private eventRow As clsDbProduct.clsDrProduct

		''' <summary>
		''' This field is also fixed at construction, so Action always returns the action given to
		''' New.
		''' </summary>
		Private eventAction As System.Data.DataRowAction

		''' <summary>
		''' No check is made on row, so an instance built with Nothing returns Nothing from Row.
		''' </summary>
		Public Sub New(ByVal row As clsDbProduct.clsDrProduct, ByVal action As System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		''' <summary>
		''' This returns the same row reference passed to the constructor, so edits made through it
		''' affect the row in its table.
		''' </summary>
		Public ReadOnly Property Row() As clsDbProduct.clsDrProduct
			Get
				Return Me.eventRow
			End Get
		End Property

		''' <summary>
		''' The DataRowAction tells a handler what happened to Row; for example, a handler can
		''' ignore rows whose action is Delete.
		''' </summary>
		Public ReadOnly Property Action() As System.Data.DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
	End Class

End Class
