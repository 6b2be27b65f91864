' Gives typed access to a table of kill records. clsDtKill is a DataTable whose rows are
' clsDrKill, and each clsDrKill property reads or writes one cell through a DataColumn object that
' the owning clsDtKill exposes. The row caches its table once, in its constructor, and every
' accessor relies on that cached reference. Columns that may hold DBNull come with an Is...Null
' test and a Set...Null method, and their getters turn the InvalidCastException from casting
' DBNull into a StrongTypingException, so callers test before reading. The other properties cast
' without that wrapping.
Option Explicit On
Option Strict On 
Partial Friend NotInheritable Class clsDbKill

  Partial Friend Class clsDtKill
    Inherits TypedTableBase(Of clsDrKill)

    ''' <summary>
    ''' Handler signature for row-change notifications on this table: the sending object plus a
    ''' clsDtKillRowChangeEventArgs.
    ''' </summary>
    Public Delegate Sub KillRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtKillRowChangeEventArgs)

    ''' <summary>
    ''' DataRowCollection.Remove acts like Delete followed by AcceptChanges. The row leaves the
    ''' table at once and no Deleted state is kept, so a later data-adapter update has no delete to
    ''' send for it. Callers who need the removal to reach the database must call Delete on the row
    ''' instead.
    ''' </summary>
    Public Sub RemoveKillRow(ByVal row As clsDrKill)
      Me.Rows.Remove(row)
    End Sub


  End Class


  Partial Friend Class clsDrKill
    Inherits DataRow

    ''' <summary>
    ''' The owning table, cast once to clsDtKill so each property can reach its typed column object
    ''' without recasting Me.Table on every access.
    ''' </summary>
    Private m_dtKill As clsDtKill

    ''' <summary>
    ''' The DataTable passes in the DataRowBuilder when it creates a row, which is why the
    ''' constructor is Friend and takes no field values; the cells are filled through the properties
    ''' after construction.
    ''' </summary>
    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      ' The base constructor attaches the row to its table, so this cast must come after
      ' MyBase.New. If the table is not a clsDtKill, CType throws InvalidCastException and the row
      ' is never created.
      Me.m_dtKill = CType(Me.Table, clsDtKill)
    End Sub

    ''' <summary>
    ''' No DBNull guard and no IsfldKillNumberNull companion: a DBNull cell reaches the caller as
    ''' the cast's own InvalidCastException, not as a StrongTypingException.
    ''' </summary>
    Public Property fldKillNumber() As Long
      Get
        ' Option Strict On forbids implicit narrowing from Object, so each getter converts the
        ' cell with an explicit CType. The VB conversion also widens smaller integers, so a cell
        ' holding the Int32 42 comes back as 42L.
        Return CType(Me(m_dtKill.fldKillNumberColumn), Long)
      End Get
      Set(ByVal value As Long)
        ' The value is boxed into the cell. The DataRow indexer converts it to the column's
        ' DataType and raises the table's column-changing and row-changing events before storing
        ' it.
        Me(Me.m_dtKill.fldKillNumberColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' First of the nullable-column pattern that most properties below repeat: read the property
    ''' only after IsfldKillNLISNoNull returns False, otherwise the getter throws.
    ''' </summary>
    Public Property fldKillNLISNo() As String
      Get
        ' The Try catches only the cast failure caused by a DBNull cell. VB's conversion of DBNull
        ' to String throws InvalidCastException rather than returning Nothing.
        Try
          Return CType(Me(Me.m_dtKill.fldKillNLISNoColumn), String)
        Catch e As InvalidCastException
          ' The exception is rethrown with the original as InnerException, so callers can catch a
          ' single exception type for any null read through a typed column.
          Throw New StrongTypingException("The value for column 'fldKillNLISNo' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldKillNLISNoColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' Uses the DataColumn overload of IsNull, which checks the cell's current value without any
    ''' cast and does not throw when the cell holds DBNull.
    ''' </summary>
    Public Function IsfldKillNLISNoNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillNLISNoColumn)
    End Function

    Public Sub SetfldKillNLISNoNull()
      ' System.Convert.DBNull is the DBNull.Value singleton. After this call IsfldKillNLISNoNull
      ' returns True and the getter throws until a new value is assigned.
      Me(Me.m_dtKill.fldKillNLISNoColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' No null helpers exist for this column. A DBNull cell fails inside CType with an unwrapped
    ''' InvalidCastException.
    ''' </summary>
    Public Property fldKillDate() As Date
      Get
        Return CType(Me(Me.m_dtKill.fldKillDateColumn), Date)
      End Get
      Set(ByVal value As Date)
        Me(Me.m_dtKill.fldKillDateColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' Converted through VB's Decimal conversion. A stored Double of 312.5 comes back as 312.5D,
    ''' and a DBNull cell throws an unwrapped InvalidCastException.
    ''' </summary>
    Public Property fldKillWeight() As Decimal
      Get
        Return CType(Me(Me.m_dtKill.fldKillWeightColumn), Decimal)
      End Get
      Set(ByVal value As Decimal)
        Me(Me.m_dtKill.fldKillWeightColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' The Short conversion is range-checked when the stored type is wider. A stored Int32 of 12
    ''' returns 12S, but 40000 is above Short's maximum of 32767 and throws OverflowException.
    ''' </summary>
    Public Property fldKillFatScore() As Short
      Get
        Return CType(Me(Me.m_dtKill.fldKillFatScoreColumn), Short)
      End Get
      Set(ByVal value As Short)
        Me(Me.m_dtKill.fldKillFatScoreColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' Same unguarded Short conversion as fldKillFatScore, with the same overflow behaviour for
    ''' values outside -32768 to 32767.
    ''' </summary>
    Public Property fldOperatorCode() As Short
      Get
        Return CType(Me(Me.m_dtKill.fldOperatorCodeColumn), Short)
      End Get
      Set(ByVal value As Short)
        Me(Me.m_dtKill.fldOperatorCodeColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' A DBNull cell here is a third state, distinct from False. Callers that treat "not set" as
    ''' False must test IsfldKillNLISExportedNull themselves, because the getter throws instead of
    ''' defaulting.
    ''' </summary>
    Public Property fldKillNLISExported() As Boolean
      Get
        Try
          ' VB's Boolean conversion of a numeric cell yields False for 0 and True for any other
          ' value. DBNull throws the InvalidCastException caught below.
          Return CType(Me(Me.m_dtKill.fldKillNLISExportedColumn), Boolean)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillNLISExported' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Boolean)
        Me(Me.m_dtKill.fldKillNLISExportedColumn) = value
      End Set
    End Property

    Public Function IsfldKillNLISExportedNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillNLISExportedColumn)
    End Function

    ''' <summary>
    ''' Returns the flag to its unset state, where reading fldKillNLISExported throws rather than
    ''' yielding False.
    ''' </summary>
    Public Sub SetfldKillNLISExportedNull()
      Me(Me.m_dtKill.fldKillNLISExportedColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Follows the nullable String pattern of fldKillNLISNo: check IsfldRFIDNull first, or catch
    ''' StrongTypingException.
    ''' </summary>
    Public Property fldRFID() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldRFIDColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldRFID' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldRFIDColumn) = value
      End Set
    End Property

    Public Function IsfldRFIDNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldRFIDColumn)
    End Function

    ''' <summary>
    ''' Clears the value to DBNull, which is different from assigning a String; the null test then
    ''' reports True.
    ''' </summary>
    Public Sub SetfldRFIDNull()
      Me(Me.m_dtKill.fldRFIDColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' This String column has no null helpers and no Try. A DBNull cell throws the raw
    ''' InvalidCastException from CType.
    ''' </summary>
    Public Property fldGradeCode() As String
      Get
        Return CType(Me(Me.m_dtKill.fldGradeCodeColumn), String)
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldGradeCodeColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' Unguarded like fldGradeCode. The right-side and left-side values are stored in separate
    ''' cells, and nothing in the row keeps them consistent with each other.
    ''' </summary>
    Public Property fldBruiseRight() As String
      Get
        Return CType(Me(Me.m_dtKill.fldBruiseRightColumn), String)
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldBruiseRightColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' Unguarded String, the left-side counterpart of fldBruiseRight.
    ''' </summary>
    Public Property fldBruiseLeft() As String
      Get
        Return CType(Me(Me.m_dtKill.fldBruiseLeftColumn), String)
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldBruiseLeftColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' Example: after SetfldBodyNoNull, IsfldBodyNoNull returns True and reading fldBodyNo throws
    ''' StrongTypingException. Assigning 57 makes the test False, and the getter returns 57.
    ''' </summary>
    Public Property fldBodyNo() As Integer
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldBodyNoColumn), Integer)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldBodyNo' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Integer)
        Me(Me.m_dtKill.fldBodyNoColumn) = value
      End Set
    End Property

    Public Function IsfldBodyNoNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldBodyNoColumn)
    End Function

    Public Sub SetfldBodyNoNull()
      Me(Me.m_dtKill.fldBodyNoColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Each fldMSA property below can be null independently of the others. A row may hold a value
    ''' for fldMSAOSS while fldMSAHumpHeight is still DBNull, so each one needs its own Is...Null
    ''' test.
    ''' </summary>
    Public Property fldMSAOSS() As Short
      Get
        Try
          ' Range-checked Short conversion as in fldKillFatScore. An out-of-range stored value
          ' raises OverflowException, which this Catch does not intercept.
          Return CType(Me(Me.m_dtKill.fldMSAOSSColumn), Short)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldMSAOSS' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Short)
        Me(Me.m_dtKill.fldMSAOSSColumn) = value
      End Set
    End Property

    Public Function IsfldMSAOSSNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldMSAOSSColumn)
    End Function

    Public Sub SetfldMSAOSSNull()
      Me(Me.m_dtKill.fldMSAOSSColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable Boolean like fldKillNLISExported. DBNull is neither True nor False until a value is
    ''' assigned.
    ''' </summary>
    Public Property fldMSAFatDist() As Boolean
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldMSAFatDistColumn), Boolean)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldMSAFatDist' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Boolean)
        Me(Me.m_dtKill.fldMSAFatDistColumn) = value
      End Set
    End Property

    Public Function IsfldMSAFatDistNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldMSAFatDistColumn)
    End Function

    Public Sub SetfldMSAFatDistNull()
      Me(Me.m_dtKill.fldMSAFatDistColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable Short. A DBNull cell gives StrongTypingException, and a stored value above 32767
    ''' gives an unwrapped OverflowException.
    ''' </summary>
    Public Property fldMSAHumpHeight() As Short
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldMSAHumpHeightColumn), Short)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldMSAHumpHeight' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Short)
        Me(Me.m_dtKill.fldMSAHumpHeightColumn) = value
      End Set
    End Property

    Public Function IsfldMSAHumpHeightNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldMSAHumpHeightColumn)
    End Function

    Public Sub SetfldMSAHumpHeightNull()
      Me(Me.m_dtKill.fldMSAHumpHeightColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable String; the getter returns the stored text unchanged.
    ''' </summary>
    Public Property fldMSADNABarcode() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldMSADNABarcodeColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldMSADNABarcode' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldMSADNABarcodeColumn) = value
      End Set
    End Property

    Public Function IsfldMSADNABarcodeNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldMSADNABarcodeColumn)
    End Function

    Public Sub SetfldMSADNABarcodeNull()
      Me(Me.m_dtKill.fldMSADNABarcodeColumn) = System.Convert.DBNull
    End Sub

    Public Property fldMSAMeatColour() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldMSAMeatColourColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldMSAMeatColour' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldMSAMeatColourColumn) = value
      End Set
    End Property

    Public Function IsfldMSAMeatColourNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldMSAMeatColourColumn)
    End Function

    Public Sub SetfldMSAMeatColourNull()
      Me(Me.m_dtKill.fldMSAMeatColourColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable Decimal. A stored Double such as 5.75 converts to 5.75D, and DBNull is reported as
    ''' StrongTypingException rather than 0.
    ''' </summary>
    Public Property fldMSAPHU() As Decimal
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldMSAPHUColumn), Decimal)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldMSAPHU' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Decimal)
        Me(Me.m_dtKill.fldMSAPHUColumn) = value
      End Set
    End Property

    Public Function IsfldMSAPHUNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldMSAPHUColumn)
    End Function

    Public Sub SetfldMSAPHUNull()
      Me(Me.m_dtKill.fldMSAPHUColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable Decimal with the same conversion and null behaviour as fldMSAPHU.
    ''' </summary>
    Public Property fldMSAAUSMB() As Decimal
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldMSAAUSMBColumn), Decimal)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldMSAAUSMB' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Decimal)
        Me(Me.m_dtKill.fldMSAAUSMBColumn) = value
      End Set
    End Property

    Public Function IsfldMSAAUSMBNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldMSAAUSMBColumn)
    End Function

    Public Sub SetfldMSAAUSMBNull()
      Me(Me.m_dtKill.fldMSAAUSMBColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable Integer. A stored Int64 above 2147483647 overflows in the conversion and surfaces
    ''' as OverflowException, not StrongTypingException.
    ''' </summary>
    Public Property fldMSAMB() As Integer
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldMSAMBColumn), Integer)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldMSAMB' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Integer)
        Me(Me.m_dtKill.fldMSAMBColumn) = value
      End Set
    End Property

    Public Function IsfldMSAMBNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldMSAMBColumn)
    End Function

    Public Sub SetfldMSAMBNull()
      Me(Me.m_dtKill.fldMSAMBColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable Integer with the same pattern; check IsfldKillTrimNull before reading.
    ''' </summary>
    Public Property fldKillTrim() As Integer
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldKillTrimColumn), Integer)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillTrim' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Integer)
        Me(Me.m_dtKill.fldKillTrimColumn) = value
      End Set
    End Property

    Public Function IsfldKillTrimNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillTrimColumn)
    End Function

    Public Sub SetfldKillTrimNull()
      Me(Me.m_dtKill.fldKillTrimColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable Integer. A DBNull cell throws rather than reading as 0, so callers must check
    ''' IsfldKillDentitionNull to tell an absent value from a stored 0.
    ''' </summary>
    Public Property fldKillDentition() As Integer
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldKillDentitionColumn), Integer)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillDentition' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Integer)
        Me(Me.m_dtKill.fldKillDentitionColumn) = value
      End Set
    End Property

    Public Function IsfldKillDentitionNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillDentitionColumn)
    End Function

    Public Sub SetfldKillDentitionNull()
      Me(Me.m_dtKill.fldKillDentitionColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable String; a DBNull cell throws StrongTypingException instead of returning Nothing.
    ''' </summary>
    Public Property fldKillNote() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldKillNoteColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillNote' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldKillNoteColumn) = value
      End Set
    End Property

    Public Function IsfldKillNoteNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillNoteColumn)
    End Function

    Public Sub SetfldKillNoteNull()
      Me(Me.m_dtKill.fldKillNoteColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' The getter never returns 0 for a DBNull cell. Code that totals adjustments across rows has
    ''' to test IsfldPriceAdjustNull and choose a value itself.
    ''' </summary>
    Public Property fldPriceAdjust() As Decimal
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldPriceAdjustColumn), Decimal)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldPriceAdjust' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Decimal)
        Me(Me.m_dtKill.fldPriceAdjustColumn) = value
      End Set
    End Property

    Public Function IsfldPriceAdjustNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldPriceAdjustColumn)
    End Function

    Public Sub SetfldPriceAdjustNull()
      Me(Me.m_dtKill.fldPriceAdjustColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable String; check IsfldMuscleScoreNull before reading.
    ''' </summary>
    Public Property fldMuscleScore() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldMuscleScoreColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldMuscleScore' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldMuscleScoreColumn) = value
      End Set
    End Property

    Public Function IsfldMuscleScoreNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldMuscleScoreColumn)
    End Function

    Public Sub SetfldMuscleScoreNull()
      Me(Me.m_dtKill.fldMuscleScoreColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Example: after SetfldLotIDNull, IsfldLotIDNull returns True. Assigning 1001 stores 1001L,
    ''' and the getter returns it until the cell is cleared again.
    ''' </summary>
    Public Property fldLotID() As Long
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldLotIDColumn), Long)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldLotID' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Long)
        Me(Me.m_dtKill.fldLotIDColumn) = value
      End Set
    End Property

    Public Function IsfldLotIDNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldLotIDColumn)
    End Function

    Public Sub SetfldLotIDNull()
      Me(Me.m_dtKill.fldLotIDColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' The two side weights are stored in their own cells. The row does not derive fldKillWeight
    ''' from them or check them against it.
    ''' </summary>
    Public Property fldKillRightSideWeight() As Decimal
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldKillRightSideWeightColumn), Decimal)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillRightSideWeight' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Decimal)
        Me(Me.m_dtKill.fldKillRightSideWeightColumn) = value
      End Set
    End Property

    Public Function IsfldKillRightSideWeightNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillRightSideWeightColumn)
    End Function

    Public Sub SetfldKillRightSideWeightNull()
      Me(Me.m_dtKill.fldKillRightSideWeightColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Left-side counterpart of fldKillRightSideWeight, with the same independent nullable storage.
    ''' </summary>
    Public Property fldKillLeftSideWeight() As Decimal
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldKillLeftSideWeightColumn), Decimal)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillLeftSideWeight' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Decimal)
        Me(Me.m_dtKill.fldKillLeftSideWeightColumn) = value
      End Set
    End Property

    Public Function IsfldKillLeftSideWeightNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillLeftSideWeightColumn)
    End Function

    Public Sub SetfldKillLeftSideWeightNull()
      Me(Me.m_dtKill.fldKillLeftSideWeightColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable String; check IsfldMSABoningGroupNull before reading.
    ''' </summary>
    Public Property fldMSABoningGroup() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldMSABoningGroupColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldMSABoningGroup' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldMSABoningGroupColumn) = value
      End Set
    End Property

    Public Function IsfldMSABoningGroupNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldMSABoningGroupColumn)
    End Function

    Public Sub SetfldMSABoningGroupNull()
      Me(Me.m_dtKill.fldMSABoningGroupColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable String, separate from fldRFID and fldKillTailtag; each identifier cell is cleared
    ''' and tested on its own.
    ''' </summary>
    Public Property fldEarTag() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldEarTagColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldEarTag' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldEarTagColumn) = value
      End Set
    End Property

    Public Function IsfldEarTagNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldEarTagColumn)
    End Function

    Public Sub SetfldEarTagNull()
      Me(Me.m_dtKill.fldEarTagColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable String. Setting it does not change fldKillNLISExported; the row keeps the two in
    ''' separate cells.
    ''' </summary>
    Public Property fldKillNLISUploadNo() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldKillNLISUploadNoColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillNLISUploadNo' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldKillNLISUploadNoColumn) = value
      End Set
    End Property

    Public Function IsfldKillNLISUploadNoNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillNLISUploadNoColumn)
    End Function

    Public Sub SetfldKillNLISUploadNoNull()
      Me(Me.m_dtKill.fldKillNLISUploadNoColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' The reason and the flag for each side are separate columns. Clearing one with its Set...Null
    ''' method leaves the other as it was.
    ''' </summary>
    Public Property fldKillLeftCondemedReason() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldKillLeftCondemedReasonColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillLeftCondemedReason' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldKillLeftCondemedReasonColumn) = value
      End Set
    End Property

    Public Function IsfldKillLeftCondemedReasonNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillLeftCondemedReasonColumn)
    End Function

    Public Sub SetfldKillLeftCondemedReasonNull()
      Me(Me.m_dtKill.fldKillLeftCondemedReasonColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable String flag for the left side, tested through IsfldKillLeftCondemedNull.
    ''' </summary>
    Public Property fldKillLeftCondemed() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldKillLeftCondemedColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillLeftCondemed' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldKillLeftCondemedColumn) = value
      End Set
    End Property

    Public Function IsfldKillLeftCondemedNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillLeftCondemedColumn)
    End Function

    Public Sub SetfldKillLeftCondemedNull()
      Me(Me.m_dtKill.fldKillLeftCondemedColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Right-side reason, independent of both the left-side columns and fldKillRightCondemed.
    ''' </summary>
    Public Property fldKillRightCondemedReason() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldKillRightCondemedReasonColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillRightCondemedReason' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldKillRightCondemedReasonColumn) = value
      End Set
    End Property

    Public Function IsfldKillRightCondemedReasonNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillRightCondemedReasonColumn)
    End Function

    Public Sub SetfldKillRightCondemedReasonNull()
      Me(Me.m_dtKill.fldKillRightCondemedReasonColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable String flag for the right side, following the same pattern as fldKillLeftCondemed.
    ''' </summary>
    Public Property fldKillRightCondemed() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldKillRightCondemedColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillRightCondemed' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldKillRightCondemedColumn) = value
      End Set
    End Property

    Public Function IsfldKillRightCondemedNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillRightCondemedColumn)
    End Function

    Public Sub SetfldKillRightCondemedNull()
      Me(Me.m_dtKill.fldKillRightCondemedColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Nullable String; check IsfldKillTailtagNull before reading.
    ''' </summary>
    Public Property fldKillTailtag() As String
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldKillTailtagColumn), String)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillTailtag' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(Me.m_dtKill.fldKillTailtagColumn) = value
      End Set
    End Property

    Public Function IsfldKillTailtagNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillTailtagColumn)
    End Function

    Public Sub SetfldKillTailtagNull()
      Me(Me.m_dtKill.fldKillTailtagColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' The tare weight is stored on its own. Nothing in the row subtracts it from fldKillWeight or
    ''' from the side weights.
    ''' </summary>
    Public Property fldKillTareWeight() As Decimal
      Get
        Try
          Return CType(Me(Me.m_dtKill.fldKillTareWeightColumn), Decimal)
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldKillTareWeight' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Decimal)
        Me(Me.m_dtKill.fldKillTareWeightColumn) = value
      End Set
    End Property

    Public Function IsfldKillTareWeightNull() As Boolean
      Return Me.IsNull(Me.m_dtKill.fldKillTareWeightColumn)
    End Function

    ''' <summary>
    ''' After this call IsfldKillTareWeightNull returns True, and the fldKillTareWeight getter
    ''' throws StrongTypingException until a Decimal is assigned again.
    ''' </summary>
    Public Sub SetfldKillTareWeightNull()
      Me(Me.m_dtKill.fldKillTareWeightColumn) = System.Convert.DBNull
    End Sub

  End Class

End Class
