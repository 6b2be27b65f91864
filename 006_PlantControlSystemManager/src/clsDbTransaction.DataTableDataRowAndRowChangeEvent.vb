' Defines a strongly typed table of transaction records, with its matching row type and
' event-argument type, all nested in clsDbTransaction. clsDtTransaction builds its 25 columns in
' InitClass and keeps a field for each column. InitVars rebinds those fields by column name when
' the columns come from elsewhere, as after Clone. Every row the table creates passes through
' NewRowFromBuilder, so each row is a clsDrTransaction that caches its owning table and reads and
' writes values through that table's column objects. Row change and delete notifications from the
' base DataTable are raised again as typed events that carry a clsDtTransactionRowChangeEventArgs.
Option Explicit On
Option Strict On

Imports PlantControlSystemManager.clsCoreUty
Imports PlantControlSystemManager.clsDBUtilitiesOld

Partial Friend NotInheritable Class clsDbTransaction

#Region "clsDtTransaction"
  Partial Friend Class clsDtTransaction
    Inherits TypedTableBase(Of clsDrTransaction)

#Region "Methods"
    ''' <summary>
    ''' Builds and appends a complete row in one call. Every one of the 25 columns receives a value,
    ''' so nullable columns such as fldTransactionPieces or fldBatchID cannot be left as DBNull
    ''' through this overload. A caller that needs DBNull there has to take a row from
    ''' NewTransactionRow, use the Set...Null methods, and add the row itself.
    ''' </summary>
    Public Overloads Function AddTransactionRow(ByVal fldTransactionID As Long, _
      ByVal fldProductCode As String, ByVal fldGradeCode As String, _
      ByVal fldTransactionFresh As Boolean, ByVal fldPackageCode As String, _
      ByVal fldTransactionDateTime As Date, ByVal fldTransactionExpiryOffset As Integer, _
      ByVal fldTransactionExpiryDate As Date, ByVal fldTransactionPieces As Integer, _
      ByVal fldTransactionNetWeight As Decimal, ByVal fldTransactionExport As Boolean, _
      ByVal fldOperatorCode As Short, ByVal fldTransactionCarton As Boolean, _
      ByVal fldProductEAN As Long, ByVal fldTransactionStateID As Long, _
      ByVal fldTransactionSold As Boolean, ByVal fldTransactionPC As String, _
      ByVal fldBatchID As Long, ByVal fldTrasnactionMark As Boolean, _
      ByVal fldTrasnactionNote As String, ByVal fldTransactionSupplier As String, _
      ByVal fldTransactionPrice As Decimal, ByVal fldTransactionCustomer As String, _
      ByVal fldTransactionTareWeight As Decimal, ByVal fldExternalSerial As String) As clsDrTransaction
      ' NewRow goes through NewRowFromBuilder, so this cast holds. The row stays detached from
      ' Rows until the Add below.
      Dim rowclsDrTransaction As clsDrTransaction = CType(NewRow, clsDrTransaction)
      ' Positions in this array map to columns by index, not by name, so the order must match the
      ' order in which InitClass adds columns: index 0 is fldTransactionID, index 9 is
      ' fldTransactionNetWeight and index 24 is fldExternalSerial. If a column moves in InitClass
      ' but its value here does not, a Decimal could land in a Boolean column and either fail the
      ' conversion or store a wrong value.
      Dim columnValuesArray() As Object = New Object() {fldTransactionID, fldProductCode, _
        fldGradeCode, fldTransactionFresh, fldPackageCode, _
        fldTransactionDateTime, fldTransactionExpiryOffset, fldTransactionExpiryDate, fldTransactionPieces, _
        fldTransactionNetWeight, fldTransactionExport, fldOperatorCode, fldTransactionCarton, _
        fldProductEAN, fldTransactionStateID, fldTransactionSold, fldTransactionPC, fldBatchID, _
        fldTrasnactionMark, fldTrasnactionNote, fldTransactionSupplier, fldTransactionPrice, _
        fldTransactionCustomer, fldTransactionTareWeight, fldExternalSerial}
      ' Setting ItemArray assigns all 25 values in one step. A value that cannot convert to its
      ' column's DataType throws here, before the row is added.
      rowclsDrTransaction.ItemArray = columnValuesArray
      ' Adding the row is what raises the changing and changed notifications overridden below,
      ' with the action Add.
      Rows.Add(rowclsDrTransaction)
      Return rowclsDrTransaction
    End Function
    ''' <summary>
    ''' The base Clone copies the schema into a new instance obtained from CreateInstance. InitVars
    ''' then points the clone's column fields at the clone's own columns, looked up by name, so they
    ''' do not refer to this table's columns.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
      Dim cln As clsDtTransaction = CType(MyBase.Clone, clsDtTransaction)
      cln.InitVars()
      Return cln
    End Function
    ''' <summary>
    ''' Base-class copying calls this to get an instance of the typed table, which is why the cast
    ''' in Clone succeeds.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
      Return New clsDtTransaction()
    End Function

    ''' <summary>
    ''' Looks up each column by its field-name constant. The collection returns Nothing for a name
    ''' it does not hold, so a missing column leaves its field Nothing instead of raising an error.
    ''' This must run after the columns exist.
    ''' </summary>
    Friend Sub InitVars()
      m_dcfldTransactionID = Me.Columns(FieldNamefldTransactionID)
      m_dcfldProductCode = Me.Columns(FieldNamefldProductCode)
      m_dcfldGradeCode = Me.Columns(FieldNamefldGradeCode)
      m_dcfldTransactionFresh = Me.Columns(FieldNamefldTransactionFresh)
      m_dcfldPackageCode = Me.Columns(FieldNamefldPackageCode)
      m_dcfldTransactionDateTime = Me.Columns(FieldNamefldTransactionDateTime)
      m_dcfldTransactionExpiryOffset = Me.Columns(FieldNamefldTransactionExpiryOffset)
      m_dcfldTransactionExpiryDate = Me.Columns(FieldNamefldTransactionExpiryDate)
      m_dcfldTransactionPieces = Me.Columns(FieldNamefldTransactionPieces)
      m_dcfldTransactionNetWeight = Me.Columns(FieldNamefldTransactionNetWeight)
      m_dcfldTransactionExport = Me.Columns(FieldNamefldTransactionExport)
      m_dcfldOperatorCode = Me.Columns(FieldNamefldOperatorCode)
      m_dcfldTransactionCarton = Me.Columns(FieldNamefldTransactionCarton)
      m_dcfldProductEAN = Me.Columns(FieldNamefldProductEAN)
      m_dcfldTransactionStateID = Me.Columns(FieldNamefldTransactionStateID)
      m_dcfldTransactionSold = Me.Columns(FieldNamefldTransactionSold)
      m_dcfldTransactionPC = Me.Columns(FieldNamefldTransactionPC)
      m_dcfldBatchID = Me.Columns(FieldNamefldBatchID)
      m_dcfldTrasnactionMark = Me.Columns(FieldNamefldTrasnactionMark)
      m_dcfldTrasnactionNote = Me.Columns(FieldNamefldTrasnactionNote)
      m_dcfldTransactionSupplier = Me.Columns(FieldNamefldTransactionSupplier)
      m_dcfldTransactionPrice = Me.Columns(FieldNamefldTransactionPrice)
      m_dcfldTransactionCustomer = Me.Columns(FieldNamefldTransactionCustomer)
      m_dcfldTransactionTareWeight = Me.Columns(FieldNamefldTransactionTareWeight)
      m_dcfldExternalSerial = Me.Columns(FieldNamefldExternalSerial)
    End Sub

    ''' <summary>
    ''' Creates the 25 columns in the order that AddTransactionRow relies on. Among the first
    ''' thirteen columns, only fldTransactionPieces allows DBNull. From fldProductEAN onward every
    ''' column allows DBNull, and those are exactly the columns whose row properties come with
    ''' Is...Null and Set...Null helpers. No DefaultValue is set, so a new row starts with DBNull in
    ''' every column.
    ''' </summary>
    Private Sub InitClass()
      ' Passing Nothing as the expression makes this a stored, not computed, column;
      ' MappingType.Element writes it as a child element in XML.
      m_dcfldTransactionID = New DataColumn(FieldNamefldTransactionID, GetType(Long), Nothing, MappingType.Element)
      m_dcfldTransactionID.AllowDBNull = False
      Me.Columns.Add(m_dcfldTransactionID)
      m_dcfldProductCode = New DataColumn(FieldNamefldProductCode, GetType(String), Nothing, MappingType.Element)
      m_dcfldProductCode.AllowDBNull = False
      Me.Columns.Add(m_dcfldProductCode)
      m_dcfldGradeCode = New DataColumn(FieldNamefldGradeCode, GetType(String), Nothing, MappingType.Element)
      m_dcfldGradeCode.AllowDBNull = False
      Me.Columns.Add(m_dcfldGradeCode)
      m_dcfldTransactionFresh = New DataColumn(FieldNamefldTransactionFresh, GetType(Boolean), Nothing, MappingType.Element)
      m_dcfldTransactionFresh.AllowDBNull = False
      Me.Columns.Add(m_dcfldTransactionFresh)
      m_dcfldPackageCode = New DataColumn(FieldNamefldPackageCode, GetType(String), Nothing, MappingType.Element)
      m_dcfldPackageCode.AllowDBNull = False
      Me.Columns.Add(m_dcfldPackageCode)
      m_dcfldTransactionDateTime = New DataColumn(FieldNamefldTransactionDateTime, GetType(DateTime), Nothing, MappingType.Element)
      m_dcfldTransactionDateTime.AllowDBNull = False
      Me.Columns.Add(m_dcfldTransactionDateTime)
      m_dcfldTransactionExpiryOffset = New DataColumn(FieldNamefldTransactionExpiryOffset, GetType(Integer), Nothing, MappingType.Element)
      m_dcfldTransactionExpiryOffset.AllowDBNull = False
      Me.Columns.Add(m_dcfldTransactionExpiryOffset)
      m_dcfldTransactionExpiryDate = New DataColumn(FieldNamefldTransactionExpiryDate, GetType(DateTime), Nothing, MappingType.Element)
      m_dcfldTransactionExpiryDate.AllowDBNull = False
      Me.Columns.Add(m_dcfldTransactionExpiryDate)
      ' This is the only column before fldProductEAN that accepts DBNull, so a row can omit the
      ' piece count.
      m_dcfldTransactionPieces = New DataColumn(FieldNamefldTransactionPieces, GetType(Integer), Nothing, MappingType.Element)
      m_dcfldTransactionPieces.AllowDBNull = True
      Me.Columns.Add(m_dcfldTransactionPieces)
      m_dcfldTransactionNetWeight = New DataColumn(FieldNamefldTransactionNetWeight, GetType(Decimal), Nothing, MappingType.Element)
      m_dcfldTransactionNetWeight.AllowDBNull = False
      Me.Columns.Add(m_dcfldTransactionNetWeight)
      m_dcfldTransactionExport = New DataColumn(FieldNamefldTransactionExport, GetType(Boolean), Nothing, MappingType.Element)
      m_dcfldTransactionExport.AllowDBNull = False
      Me.Columns.Add(m_dcfldTransactionExport)
      m_dcfldOperatorCode = New DataColumn(FieldNamefldOperatorCode, GetType(Short), Nothing, MappingType.Element)
      m_dcfldOperatorCode.AllowDBNull = False
      Me.Columns.Add(m_dcfldOperatorCode)
      m_dcfldTransactionCarton = New DataColumn(FieldNamefldTransactionCarton, GetType(Boolean), Nothing, MappingType.Element)
      m_dcfldTransactionCarton.AllowDBNull = False
      Me.Columns.Add(m_dcfldTransactionCarton)
      ' From this column to the end of the method, every column accepts DBNull.
      m_dcfldProductEAN = New DataColumn(FieldNamefldProductEAN, GetType(Long), Nothing, MappingType.Element)
      m_dcfldProductEAN.AllowDBNull = True
      Me.Columns.Add(m_dcfldProductEAN)
      m_dcfldTransactionStateID = New DataColumn(FieldNamefldTransactionStateID, GetType(Long), Nothing, MappingType.Element)
      m_dcfldTransactionStateID.AllowDBNull = True
      Me.Columns.Add(m_dcfldTransactionStateID)
      m_dcfldTransactionSold = New DataColumn(FieldNamefldTransactionSold, GetType(Boolean), Nothing, MappingType.Element)
      m_dcfldTransactionSold.AllowDBNull = True
      Me.Columns.Add(m_dcfldTransactionSold)
      m_dcfldTransactionPC = New DataColumn(FieldNamefldTransactionPC, GetType(String), Nothing, MappingType.Element)
      m_dcfldTransactionPC.AllowDBNull = True
      Me.Columns.Add(m_dcfldTransactionPC)
      m_dcfldBatchID = New DataColumn(FieldNamefldBatchID, GetType(Long), Nothing, MappingType.Element)
      m_dcfldBatchID.AllowDBNull = True
      Me.Columns.Add(m_dcfldBatchID)
      m_dcfldTrasnactionMark = New DataColumn(FieldNamefldTrasnactionMark, GetType(Boolean), Nothing, MappingType.Element)
      m_dcfldTrasnactionMark.AllowDBNull = True
      Me.Columns.Add(m_dcfldTrasnactionMark)
      m_dcfldTrasnactionNote = New DataColumn(FieldNamefldTrasnactionNote, GetType(String), Nothing, MappingType.Element)
      m_dcfldTrasnactionNote.AllowDBNull = True
      Me.Columns.Add(m_dcfldTrasnactionNote)
      m_dcfldTransactionSupplier = New DataColumn(FieldNamefldTransactionSupplier, GetType(String), Nothing, MappingType.Element)
      m_dcfldTransactionSupplier.AllowDBNull = True
      Me.Columns.Add(m_dcfldTransactionSupplier)
      m_dcfldTransactionPrice = New DataColumn(FieldNamefldTransactionPrice, GetType(Decimal), Nothing, MappingType.Element)
      m_dcfldTransactionPrice.AllowDBNull = True
      Me.Columns.Add(m_dcfldTransactionPrice)
      m_dcfldTransactionCustomer = New DataColumn(FieldNamefldTransactionCustomer, GetType(String), Nothing, MappingType.Element)
      m_dcfldTransactionCustomer.AllowDBNull = True
      Me.Columns.Add(m_dcfldTransactionCustomer)
      m_dcfldTransactionTareWeight = New DataColumn(FieldNamefldTransactionTareWeight, GetType(Decimal), Nothing, MappingType.Element)
      m_dcfldTransactionTareWeight.AllowDBNull = True
      Me.Columns.Add(m_dcfldTransactionTareWeight)
      m_dcfldExternalSerial = New DataColumn(FieldNamefldExternalSerial, GetType(String), Nothing, MappingType.Element)
      m_dcfldExternalSerial.AllowDBNull = True
      Me.Columns.Add(m_dcfldExternalSerial)
    End Sub

    ''' <summary>
    ''' Returns a detached row that is not in Rows until passed to Rows.Add. Because InitClass sets
    ''' no defaults, reading a required property such as fldTransactionID before assigning it
    ''' throws.
    ''' </summary>
    Public Function NewTransactionRow() As clsDrTransaction
      Return CType(NewRow, clsDrTransaction)
    End Function

#End Region

#Region "Overrides"
    ''' <summary>
    ''' Every row the table constructs comes from here, which is what makes the casts to
    ''' clsDrTransaction in this file hold.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      Return New clsDrTransaction(builder)
    End Function

    ''' <summary>
    ''' Reports clsDrTransaction to the base DataTable as the type of its rows.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
      Return GetType(clsDrTransaction)
    End Function

    ''' <summary>
    ''' Calls the base first, so handlers of the untyped RowChanged event run before the typed one.
    ''' The typed event is raised only when it has a handler, which skips allocating event args
    ''' otherwise.
    ''' </summary>
    Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanged(e)
      ' TransactionRowChangedEvent is the hidden backing field that Visual Basic generates for the
      ' event; it is Nothing while no handler is attached.
      If (Not (TransactionRowChangedEvent) Is Nothing) Then
        RaiseEvent TransactionRowChanged(Me, New clsDtTransactionRowChangeEventArgs(CType(e.Row, clsDrTransaction), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Runs before a change is committed. As with the base event, a handler that throws stops the
    ''' change.
    ''' </summary>
    Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowChanging(e)
      If (Not (TransactionRowChangingEvent) Is Nothing) Then
        RaiseEvent TransactionRowChanging(Me, New clsDtTransactionRowChangeEventArgs(CType(e.Row, clsDrTransaction), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' By the time this runs the row is already deleted or detached, so reading its current values
    ''' through the typed properties throws.
    ''' </summary>
    Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleted(e)
      If (Not (TransactionRowDeletedEvent) Is Nothing) Then
        RaiseEvent TransactionRowDeleted(Me, New clsDtTransactionRowChangeEventArgs(CType(e.Row, clsDrTransaction), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Fires while the row still holds its values, so handlers here can still read them.
    ''' </summary>
    Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
      MyBase.OnRowDeleting(e)
      If (Not (TransactionRowDeletingEvent) Is Nothing) Then
        RaiseEvent TransactionRowDeleting(Me, New clsDtTransactionRowChangeEventArgs(CType(e.Row, clsDrTransaction), e.Action))
      End If
    End Sub

    ''' <summary>
    ''' Rows.Remove takes the row out of the collection at once instead of leaving it marked
    ''' Deleted, so a later data-adapter update sends no delete for it; calling Delete on the row is
    ''' what keeps a pending delete. The Deleting and Deleted overrides above still fire.
    ''' </summary>
    Public Sub RemoveTransactionRow(ByVal row As clsDrTransaction)
      Rows.Remove(row)
    End Sub

#End Region

#Region "Events"
    ''' <summary>
    ''' Signature shared by the typed row events; the table passes itself as sender.
    ''' </summary>
    Public Delegate Sub TransactionRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtTransactionRowChangeEventArgs)
#End Region

  End Class

#End Region

#Region "clsDrTransaction"
  ''' <summary>
  ''' Typed row whose properties convert the boxed column values to .NET types. The table creates
  ''' instances through NewRowFromBuilder.
  ''' </summary>
  Friend Class clsDrTransaction
    Inherits DataRow

#Region "Private Declarations"
    ''' <summary>
    ''' Owning table, cached once so each property reaches its column object without casting Table
    ''' on every access.
    ''' </summary>
    Private m_dtTransaction As clsDtTransaction
#End Region

#Region "Methods"
    Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
      ' The builder has attached the row to its table by the time the base constructor returns, so
      ' the cast succeeds for rows built by clsDtTransaction.
      m_dtTransaction = CType(Me.Table, clsDtTransaction)
    End Sub
#End Region

#Region "Properties"
#Region "Simple Columns Properties"
    ''' <summary>
    ''' Required columns have plain getters. If the value is DBNull, as on a fresh row from
    ''' NewTransactionRow before assignment, the CType throws InvalidCastException directly instead
    ''' of a StrongTypingException.
    ''' </summary>
    Public Property fldTransactionID() As Long
      Get
        Return (CType(Me(m_dtTransaction.fldTransactionIDColumn), Long))
      End Get
      Set(ByVal value As Long)
        ' Writing through the DataRow indexer raises the table's changing and changed
        ' notifications with the action Change for a row already in Rows, and marks that row
        ' Modified.
        Me(m_dtTransaction.fldTransactionIDColumn) = value
      End Set
    End Property

    Public Property fldProductCode() As String
      Get
        Return (CType(Me(m_dtTransaction.fldProductCodeColumn), String))
      End Get
      Set(ByVal value As String)
        Me(m_dtTransaction.fldProductCodeColumn) = value
      End Set
    End Property

    Public Property fldGradeCode() As String
      Get
        Return (CType(Me(m_dtTransaction.fldGradeCodeColumn), String))
      End Get
      Set(ByVal value As String)
        Me(m_dtTransaction.fldGradeCodeColumn) = value
      End Set
    End Property

    Public Property fldTransactionFresh() As Boolean
      Get
        Return (CType(Me(m_dtTransaction.fldTransactionFreshColumn), Boolean))
      End Get
      Set(ByVal value As Boolean)
        Me(m_dtTransaction.fldTransactionFreshColumn) = value
      End Set
    End Property

    Public Property fldPackageCode() As String
      Get
        Return (CType(Me(m_dtTransaction.fldPackageCodeColumn), String))
      End Get
      Set(ByVal value As String)
        Me(m_dtTransaction.fldPackageCodeColumn) = value
      End Set
    End Property

    Public Property fldTransactionDateTime() As Date
      Get
        Return (CType(Me(m_dtTransaction.fldTransactionDateTimeColumn), Date))
      End Get
      Set(ByVal value As Date)
        Me(m_dtTransaction.fldTransactionDateTimeColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' The offset and the expiry date below are stored separately, and nothing in this class
    ''' computes one from the other, so callers keep them consistent.
    ''' </summary>
    Public Property fldTransactionExpiryOffset() As Integer
      Get
        Return (CType(Me(m_dtTransaction.fldTransactionExpiryOffsetColumn), Integer))
      End Get
      Set(ByVal value As Integer)
        Me(m_dtTransaction.fldTransactionExpiryOffsetColumn) = value
      End Set
    End Property

    Public Property fldTransactionExpiryDate() As Date
      Get
        Return (CType(Me(m_dtTransaction.fldTransactionExpiryDateColumn), Date))
      End Get
      Set(ByVal value As Date)
        Me(m_dtTransaction.fldTransactionExpiryDateColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' Nullable column: call IsfldTransactionPiecesNull first, because reading a DBNull value fails
    ''' the cast.
    ''' </summary>
    Public Property fldTransactionPieces() As Integer
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldTransactionPiecesColumn), Integer))
        Catch e As InvalidCastException
          ' Rewraps the cast failure as a StrongTypingException that names the column, keeping the
          ' original exception as the inner exception.
          Throw New StrongTypingException("The value for column 'fldTransactionPieces' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Integer)
        Me(m_dtTransaction.fldTransactionPiecesColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' True when the stored value is DBNull. For example, after SetfldTransactionPiecesNull this
    ''' returns True and the getter above throws.
    ''' </summary>
    Public Function IsfldTransactionPiecesNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldTransactionPiecesColumn)
    End Function

    ''' <summary>
    ''' Storing DBNull is the only way to clear this column, since the setter takes a non-nullable
    ''' Integer.
    ''' </summary>
    Public Sub SetfldTransactionPiecesNull()
      Me(m_dtTransaction.fldTransactionPiecesColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Net weight is required, while tare weight further down may be DBNull; nothing here relates
    ''' the two values.
    ''' </summary>
    Public Property fldTransactionNetWeight() As Decimal
      Get
        Return (CType(Me(m_dtTransaction.fldTransactionNetWeightColumn), Decimal))
      End Get
      Set(ByVal value As Decimal)
        Me(m_dtTransaction.fldTransactionNetWeightColumn) = value
      End Set
    End Property

    Public Property fldTransactionExport() As Boolean
      Get
        Return (CType(Me(m_dtTransaction.fldTransactionExportColumn), Boolean))
      End Get
      Set(ByVal value As Boolean)
        Me(m_dtTransaction.fldTransactionExportColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' A Short column, so only values from -32768 to 32767 fit; the setter's type keeps out
    ''' anything larger.
    ''' </summary>
    Public Property fldOperatorCode() As Short
      Get
        Return (CType(Me(m_dtTransaction.fldOperatorCodeColumn), Short))
      End Get
      Set(ByVal value As Short)
        Me(m_dtTransaction.fldOperatorCodeColumn) = value
      End Set
    End Property

    Public Property fldTransactionCarton() As Boolean
      Get
        Return (CType(Me(m_dtTransaction.fldTransactionCartonColumn), Boolean))
      End Get
      Set(ByVal value As Boolean)
        Me(m_dtTransaction.fldTransactionCartonColumn) = value
      End Set
    End Property

    ''' <summary>
    ''' The column is numeric, so an EAN with a leading zero is stored and returned without that
    ''' zero.
    ''' </summary>
    Public Property fldProductEAN() As Long
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldProductEANColumn), Long))
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldProductEAN' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Long)
        Me(m_dtTransaction.fldProductEANColumn) = value
      End Set
    End Property

    Public Function IsfldProductEANNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldProductEANColumn)
    End Function

    Public Sub SetfldProductEANNull()
      Me(m_dtTransaction.fldProductEANColumn) = System.Convert.DBNull
    End Sub

    Public Property fldTransactionStateID() As Long
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldTransactionStateIDColumn), Long))
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldTransactionStateID' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Long)
        Me(m_dtTransaction.fldTransactionStateIDColumn) = value
      End Set
    End Property

    Public Function IsfldTransactionStateIDNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldTransactionStateIDColumn)
    End Function

    Public Sub SetfldTransactionStateIDNull()
      Me(m_dtTransaction.fldTransactionStateIDColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Being nullable, this flag has three states (True, False and DBNull), and the getter throws
    ''' only on the third.
    ''' </summary>
    Public Property fldTransactionSold() As Boolean
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldTransactionSoldColumn), Boolean))
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldTransactionSold' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Boolean)
        Me(m_dtTransaction.fldTransactionSoldColumn) = value
      End Set
    End Property

    Public Function IsfldTransactionSoldNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldTransactionSoldColumn)
    End Function

    Public Sub SetfldTransactionSoldNull()
      Me(m_dtTransaction.fldTransactionSoldColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' For String columns, the wrapped InvalidCastException comes from converting DBNull to String.
    ''' An empty string is a real value, and IsfldTransactionPCNull returns False for it.
    ''' </summary>
    Public Property fldTransactionPC() As String
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldTransactionPCColumn), String))
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldTransactionPC' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(m_dtTransaction.fldTransactionPCColumn) = value
      End Set
    End Property

    Public Function IsfldTransactionPCNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldTransactionPCColumn)
    End Function

    Public Sub SetfldTransactionPCNull()
      Me(m_dtTransaction.fldTransactionPCColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' DBNull here is distinct from 0, so test IsfldBatchIDNull rather than comparing with zero.
    ''' </summary>
    Public Property fldBatchID() As Long
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldBatchIDColumn), Long))
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldBatchID' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Long)
        Me(m_dtTransaction.fldBatchIDColumn) = value
      End Set
    End Property

    Public Function IsfldBatchIDNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldBatchIDColumn)
    End Function

    Public Sub SetfldBatchIDNull()
      Me(m_dtTransaction.fldBatchIDColumn) = System.Convert.DBNull
    End Sub

    Public Property fldTrasnactionMark() As Boolean
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldTrasnactionMarkColumn), Boolean))
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldTrasnactionMark' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Boolean)
        Me(m_dtTransaction.fldTrasnactionMarkColumn) = value
      End Set
    End Property

    Public Function IsfldTrasnactionMarkNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldTrasnactionMarkColumn)
    End Function

    Public Sub SetfldTrasnactionMarkNull()
      Me(m_dtTransaction.fldTrasnactionMarkColumn) = System.Convert.DBNull
    End Sub

    Public Property fldTrasnactionNote() As String
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldTrasnactionNoteColumn), String))
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldTrasnactionNote' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(m_dtTransaction.fldTrasnactionNoteColumn) = value
      End Set
    End Property

    Public Function IsfldTrasnactionNoteNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldTrasnactionNoteColumn)
    End Function

    Public Sub SetfldTrasnactionNoteNull()
      Me(m_dtTransaction.fldTrasnactionNoteColumn) = System.Convert.DBNull
    End Sub

    Public Property fldTransactionSupplier() As String
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldTransactionSupplierColumn), String))
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldTransactionSupplier' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(m_dtTransaction.fldTransactionSupplierColumn) = value
      End Set
    End Property

    Public Function IsfldTransactionSupplierNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldTransactionSupplierColumn)
    End Function

    Public Sub SetfldTransactionSupplierNull()
      Me(m_dtTransaction.fldTransactionSupplierColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Price is an optional Decimal; a row with no price holds DBNull, not 0.
    ''' </summary>
    Public Property fldTransactionPrice() As Decimal
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldTransactionPriceColumn), Decimal))
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldTransactionPrice' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Decimal)
        Me(m_dtTransaction.fldTransactionPriceColumn) = value
      End Set
    End Property

    Public Function IsfldTransactionPriceNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldTransactionPriceColumn)
    End Function

    Public Sub SetfldTransactionPriceNull()
      Me(m_dtTransaction.fldTransactionPriceColumn) = System.Convert.DBNull
    End Sub

    Public Property fldTransactionCustomer() As String
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldTransactionCustomerColumn), String))
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldTransactionCustomer' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(m_dtTransaction.fldTransactionCustomerColumn) = value
      End Set
    End Property

    Public Function IsfldTransactionCustomerNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldTransactionCustomerColumn)
    End Function

    Public Sub SetfldTransactionCustomerNull()
      Me(m_dtTransaction.fldTransactionCustomerColumn) = System.Convert.DBNull
    End Sub

    Public Property fldTransactionTareWeight() As Decimal
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldTransactionTareWeightColumn), Decimal))
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldTransactionTareWeight' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As Decimal)
        Me(m_dtTransaction.fldTransactionTareWeightColumn) = value
      End Set
    End Property

    Public Function IsfldTransactionTareWeightNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldTransactionTareWeightColumn)
    End Function

    Public Sub SetfldTransactionTareWeightNull()
      Me(m_dtTransaction.fldTransactionTareWeightColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Last column created in InitClass, matching index 24 of the array in AddTransactionRow.
    ''' </summary>
    Public Property fldExternalSerial() As String
      Get
        Try
          Return (CType(Me(m_dtTransaction.fldExternalSerialColumn), String))
        Catch e As InvalidCastException
          Throw New StrongTypingException("The value for column 'fldExternalSerial' in table 'dtDataTable' is DBNull.", e)
        End Try
      End Get
      Set(ByVal value As String)
        Me(m_dtTransaction.fldExternalSerialColumn) = value
      End Set
    End Property

    Public Function IsfldExternalSerialNull() As Boolean
      Return Me.IsNull(m_dtTransaction.fldExternalSerialColumn)
    End Function

    Public Sub SetfldExternalSerialNull()
      Me(m_dtTransaction.fldExternalSerialColumn) = System.Convert.DBNull
    End Sub
#End Region

#End Region

  End Class

#End Region

#Region "clsDtTransactionRowChangeEventArgs"
  ''' <summary>
  ''' Carries the typed row and the DataRowAction for the typed row events. Both values are fixed at
  ''' construction and exposed read-only.
  ''' </summary>
  Friend Class clsDtTransactionRowChangeEventArgs
    Inherits EventArgs

#Region "Private Declarations"
    Private eventRow As clsDrTransaction
    Private eventAction As DataRowAction
#End Region

#Region "Methods"
    Public Sub New(ByVal row As clsDrTransaction, ByVal action As DataRowAction)
      Me.eventRow = row
      Me.eventAction = action
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' The same row instance the table raised the event for, not a copy, so changes made through it
    ''' affect the table.
    ''' </summary>
    Public ReadOnly Property Row() As clsDrTransaction
      Get
        Return Me.eventRow
      End Get
    End Property

    ''' <summary>
    ''' The action copied from the base event, such as Add, Change or Delete.
    ''' </summary>
    Public ReadOnly Property Action() As DataRowAction
      Get
        Return Me.eventAction
      End Get
    End Property
#End Region

  End Class

#End Region

End Class
