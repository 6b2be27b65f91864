' Gives typed, per-column access to string cells of a row in the MSA master test file table, for a
' group of columns ending in TSL, SC and one CN. Each column has a property whose getter reads the
' cell and whose setter writes it, plus a method that tests the cell for DBNull and a method that
' stores DBNull in it. Every member reaches its cell through the DataColumn objects held by the
' table field m_dtMSAMasterTestFile, so that field must be set before any member is used. Callers
' should check the IsXxxNull method before reading a property, because reading a DBNull cell
' throws.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbMSAMasterTestFile
	
	Partial Friend Class clsDrMSAMasterTestFile
		Inherits System.Data.DataRow
		
		''' <summary>
		''' Stores DBNull.Value in the KNU100TSL cell. The DataRow indexer takes the DataColumn
		''' object from the table field rather than a name string, so no name lookup is done.
		''' Afterwards IsNull for this column returns True.
		''' </summary>
		Public Sub SetKNU100TSLNull()
			Me(m_dtMSAMasterTestFile.KNU100TSLColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' The getter reads the OUT005TSL cell as Object and converts it to String. For example, a
		''' cell holding "12.5" comes back as "12.5". An empty cell holds DBNull, and that
		''' conversion fails.
		''' </summary>
		Public Property OUT005TSL() As String
			Get
				Try 
					' The Try is needed because CType cannot turn DBNull into a String. It raises
					' InvalidCastException, and the Catch below maps that to the typed-row
					' exception.
					Return CType(Me(m_dtMSAMasterTestFile.OUT005TSLColumn),String)
				Catch e As System.InvalidCastException
					' Rethrows as StrongTypingException with the original exception kept as
					' InnerException. The message always names the table as 'dtDataTable',
					' whatever the table's actual name is.
					Throw New System.Data.StrongTypingException("The value for column 'OUT005TSL' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				' The setter writes through the DataRow indexer. The usual DataRow rules therefore
				' apply: the row's RowState changes, for example from Unchanged to Modified, and
				' column-change events fire on the table.
				Me(m_dtMSAMasterTestFile.OUT005TSLColumn) = value
			End Set
		End Property
		
		''' <summary>
		''' Returns True when the OUT005TSL cell holds DBNull. This is the check to make before
		''' reading OUT005TSL, since the getter throws for exactly that case.
		''' </summary>
		Public Function IsOUT005TSLNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.OUT005TSLColumn)
		End Function
		
		''' <summary>
		''' Clears OUT005TSL to DBNull. This is the only member here that explicitly stores the
		''' database null for this column, and IsOUT005TSLNull then returns True.
		''' </summary>
		Public Sub SetOUT005TSLNull()
			Me(m_dtMSAMasterTestFile.OUT005TSLColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Same read, convert and rethrow pattern as OUT005TSL, applied to the OUT029TSL column. An
		''' empty cell makes the getter throw StrongTypingException, not return Nothing.
		''' </summary>
		Public Property OUT029TSL() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.OUT029TSLColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'OUT029TSL' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.OUT029TSLColumn) = value
			End Set
		End Property
		
		''' <summary>
		''' True when OUT029TSL holds DBNull. Testing this first avoids the exception from the
		''' getter.
		''' </summary>
		Public Function IsOUT029TSLNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.OUT029TSLColumn)
		End Function
		
		Public Sub SetOUT029TSLNull()
			Me(m_dtMSAMasterTestFile.OUT029TSLColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to EYE075TSL. A stored string is returned unchanged, and DBNull raises
		''' StrongTypingException with the cast failure as its inner exception.
		''' </summary>
		Public Property EYE075TSL() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.EYE075TSLColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'EYE075TSL' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.EYE075TSLColumn) = value
			End Set
		End Property
		
		Public Function IsEYE075TSLNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.EYE075TSLColumn)
		End Function
		
		''' <summary>
		''' Marks EYE075TSL as null by storing DBNull.Value, which IsEYE075TSLNull then reports as
		''' True.
		''' </summary>
		Public Sub SetEYE075TSLNull()
			Me(m_dtMSAMasterTestFile.EYE075TSLColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to TOP001TSL, keyed by the DataColumn object from the table field. The
		''' setter changes the row's state just as any indexer write does.
		''' </summary>
		Public Property TOP001TSL() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.TOP001TSLColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'TOP001TSL' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.TOP001TSLColumn) = value
			End Set
		End Property
		
		Public Function IsTOP001TSLNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.TOP001TSLColumn)
		End Function
		
		Public Sub SetTOP001TSLNull()
			Me(m_dtMSAMasterTestFile.TOP001TSLColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to TOP033TSL. Reading it on a row whose cell is DBNull throws, so pair the
		''' read with IsTOP033TSLNull.
		''' </summary>
		Public Property TOP033TSL() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.TOP033TSLColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'TOP033TSL' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.TOP033TSLColumn) = value
			End Set
		End Property
		
		Public Function IsTOP033TSLNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.TOP033TSLColumn)
		End Function
		
		Public Sub SetTOP033TSLNull()
			Me(m_dtMSAMasterTestFile.TOP033TSLColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to TOP073TSL, the last TOP column of the TSL group. Behaviour matches the
		''' other TSL properties.
		''' </summary>
		Public Property TOP073TSL() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.TOP073TSLColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'TOP073TSL' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.TOP073TSLColumn) = value
			End Set
		End Property
		
		Public Function IsTOP073TSLNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.TOP073TSLColumn)
		End Function
		
		Public Sub SetTOP073TSLNull()
			Me(m_dtMSAMasterTestFile.TOP073TSLColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to CHK068TSL. Only an InvalidCastException is caught and wrapped; any other
		''' exception from the indexer passes through unchanged.
		''' </summary>
		Public Property CHK068TSL() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.CHK068TSLColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'CHK068TSL' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.CHK068TSLColumn) = value
			End Set
		End Property
		
		Public Function IsCHK068TSLNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.CHK068TSLColumn)
		End Function
		
		Public Sub SetCHK068TSLNull()
			Me(m_dtMSAMasterTestFile.CHK068TSLColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to CHK074TSL using the same getter, setter and null-handling pattern.
		''' </summary>
		Public Property CHK074TSL() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.CHK074TSLColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'CHK074TSL' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.CHK074TSLColumn) = value
			End Set
		End Property
		
		Public Function IsCHK074TSLNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.CHK074TSLColumn)
		End Function
		
		Public Sub SetCHK074TSLNull()
			Me(m_dtMSAMasterTestFile.CHK074TSLColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to CHK078TSL. An SC counterpart, CHK078SC, appears further down and is
		''' stored in its own separate column.
		''' </summary>
		Public Property CHK078TSL() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.CHK078TSLColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'CHK078TSL' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.CHK078TSLColumn) = value
			End Set
		End Property
		
		Public Function IsCHK078TSLNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.CHK078TSLColumn)
		End Function
		
		Public Sub SetCHK078TSLNull()
			Me(m_dtMSAMasterTestFile.CHK078TSLColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to BRI056TSL. Its SC counterpart BRI056SC is stored separately, so clearing
		''' one leaves the other untouched.
		''' </summary>
		Public Property BRI056TSL() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.BRI056TSLColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'BRI056TSL' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.BRI056TSLColumn) = value
			End Set
		End Property
		
		Public Function IsBRI056TSLNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.BRI056TSLColumn)
		End Function
		
		Public Sub SetBRI056TSLNull()
			Me(m_dtMSAMasterTestFile.BRI056TSLColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to BRI057TSL, the last TSL column in this group. The SC columns follow.
		''' </summary>
		Public Property BRI057TSL() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.BRI057TSLColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'BRI057TSL' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.BRI057TSLColumn) = value
			End Set
		End Property
		
		Public Function IsBRI057TSLNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.BRI057TSLColumn)
		End Function
		
		Public Sub SetBRI057TSLNull()
			Me(m_dtMSAMasterTestFile.BRI057TSLColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Starts the SC columns. BLD096SC follows the same pattern: the string comes back as
		''' stored, and DBNull raises StrongTypingException.
		''' </summary>
		Public Property BLD096SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.BLD096SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'BLD096SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.BLD096SCColumn) = value
			End Set
		End Property
		
		Public Function IsBLD096SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.BLD096SCColumn)
		End Function
		
		''' <summary>
		''' Stores DBNull in BLD096SC. The Set...Null methods change only their own column, never
		''' the whole row.
		''' </summary>
		Public Sub SetBLD096SCNull()
			Me(m_dtMSAMasterTestFile.BLD096SCColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to CTR085SC. Check IsCTR085SCNull before reading to avoid the exception on
		''' an empty cell.
		''' </summary>
		Public Property CTR085SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.CTR085SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'CTR085SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.CTR085SCColumn) = value
			End Set
		End Property
		
		Public Function IsCTR085SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.CTR085SCColumn)
		End Function
		
		Public Sub SetCTR085SCNull()
			Me(m_dtMSAMasterTestFile.CTR085SCColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to KNU066SC, the first of four KNU SC columns (066, 098, 099, 100).
		''' </summary>
		Public Property KNU066SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.KNU066SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'KNU066SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.KNU066SCColumn) = value
			End Set
		End Property
		
		Public Function IsKNU066SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.KNU066SCColumn)
		End Function
		
		Public Sub SetKNU066SCNull()
			Me(m_dtMSAMasterTestFile.KNU066SCColumn) = System.Convert.DBNull
		End Sub
		
		Public Property KNU098SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.KNU098SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'KNU098SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.KNU098SCColumn) = value
			End Set
		End Property
		
		Public Function IsKNU098SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.KNU098SCColumn)
		End Function
		
		Public Sub SetKNU098SCNull()
			Me(m_dtMSAMasterTestFile.KNU098SCColumn) = System.Convert.DBNull
		End Sub
		
		Public Property KNU099SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.KNU099SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'KNU099SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.KNU099SCColumn) = value
			End Set
		End Property
		
		Public Function IsKNU099SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.KNU099SCColumn)
		End Function
		
		Public Sub SetKNU099SCNull()
			Me(m_dtMSAMasterTestFile.KNU099SCColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to KNU100SC. This column is separate from KNU100TSL, whose null setter is
		''' at the top of this part of the class.
		''' </summary>
		Public Property KNU100SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.KNU100SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'KNU100SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.KNU100SCColumn) = value
			End Set
		End Property
		
		Public Function IsKNU100SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.KNU100SCColumn)
		End Function
		
		Public Sub SetKNU100SCNull()
			Me(m_dtMSAMasterTestFile.KNU100SCColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to OUT005SC. This is a different column from OUT005TSL and OUT005CN, so
		''' each has its own null flag.
		''' </summary>
		Public Property OUT005SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.OUT005SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'OUT005SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.OUT005SCColumn) = value
			End Set
		End Property
		
		Public Function IsOUT005SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.OUT005SCColumn)
		End Function
		
		Public Sub SetOUT005SCNull()
			Me(m_dtMSAMasterTestFile.OUT005SCColumn) = System.Convert.DBNull
		End Sub
		
		Public Property OUT029SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.OUT029SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'OUT029SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.OUT029SCColumn) = value
			End Set
		End Property
		
		Public Function IsOUT029SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.OUT029SCColumn)
		End Function
		
		Public Sub SetOUT029SCNull()
			Me(m_dtMSAMasterTestFile.OUT029SCColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to EYE075SC, with the same cast-and-wrap getter and indexer-based setter.
		''' </summary>
		Public Property EYE075SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.EYE075SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'EYE075SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.EYE075SCColumn) = value
			End Set
		End Property
		
		Public Function IsEYE075SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.EYE075SCColumn)
		End Function
		
		Public Sub SetEYE075SCNull()
			Me(m_dtMSAMasterTestFile.EYE075SCColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to TOP001SC. Writing through the setter sets the cell directly, and no
		''' validation is done here.
		''' </summary>
		Public Property TOP001SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.TOP001SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'TOP001SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.TOP001SCColumn) = value
			End Set
		End Property
		
		Public Function IsTOP001SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.TOP001SCColumn)
		End Function
		
		Public Sub SetTOP001SCNull()
			Me(m_dtMSAMasterTestFile.TOP001SCColumn) = System.Convert.DBNull
		End Sub
		
		Public Property TOP033SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.TOP033SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'TOP033SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.TOP033SCColumn) = value
			End Set
		End Property
		
		Public Function IsTOP033SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.TOP033SCColumn)
		End Function
		
		Public Sub SetTOP033SCNull()
			Me(m_dtMSAMasterTestFile.TOP033SCColumn) = System.Convert.DBNull
		End Sub
		
		Public Property TOP073SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.TOP073SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'TOP073SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.TOP073SCColumn) = value
			End Set
		End Property
		
		Public Function IsTOP073SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.TOP073SCColumn)
		End Function
		
		Public Sub SetTOP073SCNull()
			Me(m_dtMSAMasterTestFile.TOP073SCColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to CHK078SC, the only CHK column in the SC group.
		''' </summary>
		Public Property CHK078SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.CHK078SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'CHK078SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.CHK078SCColumn) = value
			End Set
		End Property
		
		Public Function IsCHK078SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.CHK078SCColumn)
		End Function
		
		Public Sub SetCHK078SCNull()
			Me(m_dtMSAMasterTestFile.CHK078SCColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to TFL051SC. The TFL columns, 051 and 064, appear only in the SC group.
		''' </summary>
		Public Property TFL051SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.TFL051SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'TFL051SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.TFL051SCColumn) = value
			End Set
		End Property
		
		Public Function IsTFL051SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.TFL051SCColumn)
		End Function
		
		Public Sub SetTFL051SCNull()
			Me(m_dtMSAMasterTestFile.TFL051SCColumn) = System.Convert.DBNull
		End Sub
		
		Public Property TFL064SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.TFL064SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'TFL064SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.TFL064SCColumn) = value
			End Set
		End Property
		
		Public Function IsTFL064SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.TFL064SCColumn)
		End Function
		
		Public Sub SetTFL064SCNull()
			Me(m_dtMSAMasterTestFile.TFL064SCColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to BRI056SC, paired by name with BRI056TSL but stored independently.
		''' </summary>
		Public Property BRI056SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.BRI056SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'BRI056SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.BRI056SCColumn) = value
			End Set
		End Property
		
		Public Function IsBRI056SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.BRI056SCColumn)
		End Function
		
		Public Sub SetBRI056SCNull()
			Me(m_dtMSAMasterTestFile.BRI056SCColumn) = System.Convert.DBNull
		End Sub
		
		Public Property BRI057SC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.BRI057SCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'BRI057SC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.BRI057SCColumn) = value
			End Set
		End Property
		
		Public Function IsBRI057SCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.BRI057SCColumn)
		End Function
		
		Public Sub SetBRI057SCNull()
			Me(m_dtMSAMasterTestFile.BRI057SCColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to FQshinSC. Its name does not follow the three-letters-plus-number form of
		''' the others, but its access pattern is identical.
		''' </summary>
		Public Property FQshinSC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.FQshinSCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'FQshinSC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.FQshinSCColumn) = value
			End Set
		End Property
		
		Public Function IsFQshinSCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.FQshinSCColumn)
		End Function
		
		Public Sub SetFQshinSCNull()
			Me(m_dtMSAMasterTestFile.FQshinSCColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to HQshinSC. An empty cell makes the getter throw, so check IsHQshinSCNull
		''' first.
		''' </summary>
		Public Property HQshinSC() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.HQshinSCColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'HQshinSC' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.HQshinSCColumn) = value
			End Set
		End Property
		
		Public Function IsHQshinSCNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.HQshinSCColumn)
		End Function
		
		Public Sub SetHQshinSCNull()
			Me(m_dtMSAMasterTestFile.HQshinSCColumn) = System.Convert.DBNull
		End Sub
		
		''' <summary>
		''' Typed access to OUT005CN, the only CN column in this part of the class. Its getter,
		''' setter and null handling match the TSL and SC properties.
		''' </summary>
		Public Property OUT005CN() As String
			Get
				Try 
					Return CType(Me(m_dtMSAMasterTestFile.OUT005CNColumn),String)
				Catch e As System.InvalidCastException
					Throw New System.Data.StrongTypingException("The value for column 'OUT005CN' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(m_dtMSAMasterTestFile.OUT005CNColumn) = value
			End Set
		End Property
		
		''' <summary>
		''' True when OUT005CN holds DBNull. The OUT005CN getter throws StrongTypingException in
		''' exactly that case.
		''' </summary>
		Public Function IsOUT005CNNull() As Boolean
			Return Me.IsNull(m_dtMSAMasterTestFile.OUT005CNColumn)
		End Function
		
		''' <summary>
		''' Clears OUT005CN by storing DBNull.Value through the column object from the table field.
		''' </summary>
		Public Sub SetOUT005CNNull()
			Me(m_dtMSAMasterTestFile.OUT005CNColumn) = System.Convert.DBNull
		End Sub
		
	End Class
	
End Class
