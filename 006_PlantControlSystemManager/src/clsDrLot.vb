' Typed row for the lot table. Each column gets a strongly typed property, an Is...Null test and a
' Set...Null method, and all of them reach the cell through the column objects held by m_dtLot. A
' getter casts the cell to the column's .NET type. If the cell holds DBNull, the cast fails and is
' rethrown as StrongTypingException, so callers should test Is...Null first on nullable columns.
' Setters write the value straight into the row, and the DataTable applies its own type and
' constraint rules. The nested event-args class pairs a row with the DataRowAction for row-change
' notifications.
NotInheritable Partial Friend Class clsDbLot

	Partial Friend Class clsDrLot
		Inherits DataRow

		''' <summary>
		''' Typed table whose column objects are used as the index for every cell read and write in
		''' this row.
		''' </summary>
		Private m_dtLot As clsDbLot.clsDtLot

		Public Property fldPricingCode() As String
			Get
				' A DBNull cell cannot be cast to String, so the cast raises InvalidCastException
				' here rather than returning Nothing or an empty string.
				Try
					Return CType(Me(m_dtLot.fldPricingCodeColumn), String)
				Catch e As InvalidCastException
					' The original cast failure is kept as the inner exception, so the stack trace
					' still shows which conversion failed.
					Throw New StrongTypingException("The value for column 'fldPricingCode' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				' The row's column rules decide whether the write is accepted, and
				' RowChanging/RowChanged fire as for any DataRow edit.
				Me(Me.m_dtLot.fldPricingCodeColumn) = value
			End Set
		End Property

		''' <summary>
		''' True only when the current version of the cell is DBNull; callers use this to avoid the
		''' exception thrown by the getter.
		''' </summary>
		Public Function IsfldPricingCodeNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldPricingCodeColumn)
		End Function

		Public Sub SetfldPricingCodeNull()
			' Convert.DBNull is the same DBNull.Value that IsNull tests for, so a later
			' IsfldPricingCodeNull returns True.
			Me(Me.m_dtLot.fldPricingCodeColumn) = System.Convert.DBNull
		End Sub

		Public Property fldLotFileMSA() As String
			Get
				Try
					Return CType(Me(m_dtLot.fldLotFileMSAColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldLotFileMSA' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldLotFileMSAColumn) = value
			End Set
		End Property

		Public Function IsfldLotFileMSANull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldLotFileMSAColumn)
		End Function

		Public Sub SetfldLotFileMSANull()
			Me(Me.m_dtLot.fldLotFileMSAColumn) = System.Convert.DBNull
		End Sub

		Public Property fldLotFileNVD() As String
			Get
				Try
					Return CType(Me(m_dtLot.fldLotFileNVDColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldLotFileNVD' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldLotFileNVDColumn) = value
			End Set
		End Property

		Public Function IsfldLotFileNVDNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldLotFileNVDColumn)
		End Function

		Public Sub SetfldLotFileNVDNull()
			Me(Me.m_dtLot.fldLotFileNVDColumn) = System.Convert.DBNull
		End Sub

		Public Property fldLotFileOrganic() As String
			Get
				Try
					Return CType(Me(m_dtLot.fldLotFileOrganicColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldLotFileOrganic' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldLotFileOrganicColumn) = value
			End Set
		End Property

		Public Function IsfldLotFileOrganicNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldLotFileOrganicColumn)
		End Function

		Public Sub SetfldLotFileOrganicNull()
			Me(Me.m_dtLot.fldLotFileOrganicColumn) = System.Convert.DBNull
		End Sub

		Public Property fldLotLevyBIO() As Decimal
			Get
				Try
					' Converts the boxed cell to Decimal; a DBNull cell throws, so a missing levy
					' never reads as 0.
					Return CType(Me(m_dtLot.fldLotLevyBIOColumn), Decimal)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldLotLevyBIO' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldLotLevyBIOColumn) = value
			End Set
		End Property

		Public Function IsfldLotLevyBIONull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldLotLevyBIOColumn)
		End Function

		Public Sub SetfldLotLevyBIONull()
			Me(Me.m_dtLot.fldLotLevyBIOColumn) = System.Convert.DBNull
		End Sub

		Public Property fldLotExport() As Boolean
			Get
				Try
					' A DBNull flag throws instead of reading as False, so unset and False stay
					' distinct only if callers check IsfldLotExportNull first.
					Return CType(Me(m_dtLot.fldLotExportColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldLotExport' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldLotExportColumn) = value
			End Set
		End Property

		Public Function IsfldLotExportNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldLotExportColumn)
		End Function

		Public Sub SetfldLotExportNull()
			Me(Me.m_dtLot.fldLotExportColumn) = System.Convert.DBNull
		End Sub

		Public Property fldLotTimeOwned() As String
			Get
				Try
					' Handled as plain text; nothing here parses it as a date or duration.
					Return CType(Me(m_dtLot.fldLotTimeOwnedColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldLotTimeOwned' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldLotTimeOwnedColumn) = value
			End Set
		End Property

		Public Function IsfldLotTimeOwnedNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldLotTimeOwnedColumn)
		End Function

		Public Sub SetfldLotTimeOwnedNull()
			Me(Me.m_dtLot.fldLotTimeOwnedColumn) = System.Convert.DBNull
		End Sub

		Public Property fldLotVendorBread() As Boolean
			Get
				Try
					' A DBNull cell throws here rather than defaulting to False.
					Return CType(Me(m_dtLot.fldLotVendorBreadColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldLotVendorBread' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldLotVendorBreadColumn) = value
			End Set
		End Property

		Public Function IsfldLotVendorBreadNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldLotVendorBreadColumn)
		End Function

		Public Sub SetfldLotVendorBreadNull()
			Me(Me.m_dtLot.fldLotVendorBreadColumn) = System.Convert.DBNull
		End Sub

		Public Property fldLotBrand() As String
			Get
				Try
					Return CType(Me(m_dtLot.fldLotBrandColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldLotBrand' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldLotBrandColumn) = value
			End Set
		End Property

		Public Function IsfldLotBrandNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldLotBrandColumn)
		End Function

		Public Sub SetfldLotBrandNull()
			Me(Me.m_dtLot.fldLotBrandColumn) = System.Convert.DBNull
		End Sub

		Public Property fldLotNLISUploaded() As Boolean
			Get
				Try
					' A DBNull cell raises StrongTypingException, so a row that was never marked
					' for this flag cannot silently read as not uploaded.
					Return CType(Me(m_dtLot.fldLotNLISUploadedColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldLotNLISUploaded' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldLotNLISUploadedColumn) = value
			End Set
		End Property

		Public Function IsfldLotNLISUploadedNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldLotNLISUploadedColumn)
		End Function

		Public Sub SetfldLotNLISUploadedNull()
			Me(Me.m_dtLot.fldLotNLISUploadedColumn) = System.Convert.DBNull
		End Sub

		Public Property fldMSAFeedType() As String
			Get
				Try
					Return CType(Me(m_dtLot.fldMSAFeedTypeColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldMSAFeedType' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldMSAFeedTypeColumn) = value
			End Set
		End Property

		Public Function IsfldMSAFeedTypeNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldMSAFeedTypeColumn)
		End Function

		Public Sub SetfldMSAFeedTypeNull()
			Me(Me.m_dtLot.fldMSAFeedTypeColumn) = System.Convert.DBNull
		End Sub

		Public Property fldMSANoDaysOnFeed() As Integer
			Get
				Try
					' For example, a cell holding 120 returns 120, while a DBNull cell throws
					' StrongTypingException instead of giving 0.
					Return CType(Me(m_dtLot.fldMSANoDaysOnFeedColumn), Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldMSANoDaysOnFeed' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldMSANoDaysOnFeedColumn) = value
			End Set
		End Property

		Public Function IsfldMSANoDaysOnFeedNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldMSANoDaysOnFeedColumn)
		End Function

		Public Sub SetfldMSANoDaysOnFeedNull()
			Me(Me.m_dtLot.fldMSANoDaysOnFeedColumn) = System.Convert.DBNull
		End Sub

		Public Property fldMSAVendorDecCount() As Integer
			Get
				Try
					' Read as a 32-bit Integer; a DBNull cell throws rather than giving a zero
					' count.
					Return CType(Me(m_dtLot.fldMSAVendorDecCountColumn), Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldMSAVendorDecCount' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldMSAVendorDecCountColumn) = value
			End Set
		End Property

		Public Function IsfldMSAVendorDecCountNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldMSAVendorDecCountColumn)
		End Function

		Public Sub SetfldMSAVendorDecCountNull()
			Me(Me.m_dtLot.fldMSAVendorDecCountColumn) = System.Convert.DBNull
		End Sub

		Public Property fldMSAVendorDecSerial() As Long
			Get
				Try
					' Read as Long, so serial values beyond the Integer range come back intact.
					Return CType(Me(m_dtLot.fldMSAVendorDecSerialColumn), Long)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldMSAVendorDecSerial' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldMSAVendorDecSerialColumn) = value
			End Set
		End Property

		Public Function IsfldMSAVendorDecSerialNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldMSAVendorDecSerialColumn)
		End Function

		Public Sub SetfldMSAVendorDecSerialNull()
			Me(Me.m_dtLot.fldMSAVendorDecSerialColumn) = System.Convert.DBNull
		End Sub

		Public Property fldMSANVDSNPrefix() As String
			Get
				Try
					Return CType(Me(m_dtLot.fldMSANVDSNPrefixColumn), String)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldMSANVDSNPrefix' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldMSANVDSNPrefixColumn) = value
			End Set
		End Property

		Public Function IsfldMSANVDSNPrefixNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldMSANVDSNPrefixColumn)
		End Function

		Public Sub SetfldMSANVDSNPrefixNull()
			Me(Me.m_dtLot.fldMSANVDSNPrefixColumn) = System.Convert.DBNull
		End Sub

		Public Property fldLotLineNo() As Integer
			Get
				Try
					' A DBNull line number throws, so code that sorts or numbers lines should test
					' IsfldLotLineNoNull first.
					Return CType(Me(m_dtLot.fldLotLineNoColumn), Integer)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldLotLineNo' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldLotLineNoColumn) = value
			End Set
		End Property

		Public Function IsfldLotLineNoNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldLotLineNoColumn)
		End Function

		Public Sub SetfldLotLineNoNull()
			Me(Me.m_dtLot.fldLotLineNoColumn) = System.Convert.DBNull
		End Sub

		Public Property fldEnableHideCredit() As Boolean
			Get
				Try
					' The same DBNull rule applies: test IsfldEnableHideCreditNull before reading,
					' or a null cell throws.
					Return CType(Me(m_dtLot.fldEnableHideCreditColumn), Boolean)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldEnableHideCredit' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtLot.fldEnableHideCreditColumn) = value
			End Set
		End Property

		Public Function IsfldEnableHideCreditNull() As Boolean
			Return Me.IsNull(Me.m_dtLot.fldEnableHideCreditColumn)
		End Function

		Public Sub SetfldEnableHideCreditNull()
			Me(Me.m_dtLot.fldEnableHideCreditColumn) = System.Convert.DBNull
		End Sub
	End Class

	''' <summary>
	''' Immutable carrier for one row-change notification; both values are set once by the
	''' constructor and exposed read-only.
	''' </summary>
	Friend Class clsDtLotRowChangeEventArgs
		Inherits EventArgs

		Private eventRow As clsDrLot
		Private eventAction As DataRowAction

		''' <summary>
		''' Stores the affected row and the action exactly as given; no check is made on either
		''' argument.
		''' </summary>
		Public Sub New(ByVal row As clsDrLot, ByVal action As DataRowAction)
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		Public ReadOnly Property Row() As clsDrLot
			Get
				Return Me.eventRow
			End Get
		End Property

		''' <summary>
		''' The DataRowAction that triggered the event, for example Add, Change or Delete.
		''' </summary>
		Public ReadOnly Property Action() As DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
	End Class
End Class
