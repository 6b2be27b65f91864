' Defines a strongly typed in-memory table of knocking-box records, a typed row class for it, and
' the event-argument class that carries those rows to listeners. The table class builds its
' fourteen columns in InitClass and keeps a field for each one; InitVars re-reads those fields
' after cloning. Through NewRowFromBuilder, every row the table creates is a clsDrKnockingBox, so
' callers can cast rows from NewRow and from the row events. Each row reads and writes its values
' through its parent table's column fields. Nullable columns get Is…Null and Set…Null helpers. The
' table's row-change overrides wrap the standard DataRowChangeEventArgs in
' clsDtKnockingBoxRowChangeEventArgs and raise the typed events.
Friend NotInheritable Partial Class clsDbKnockingBox
    
    Friend Partial Class clsDtKnockingBox
        Inherits System.Data.TypedTableBase(Of clsDrKnockingBox)
        
        ''' <summary>
        ''' Adds a row that the caller built, usually one from NewKnockingBoxRow. Rows.Add checks
        ''' the table's constraints, such as the three non-nullable columns, and raises the changing
        ''' and changed events before it returns.
        ''' </summary>
        Public Overloads Sub AddKnockingBoxRow(ByVal row As clsDrKnockingBox)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and appends a row in one call, then returns that row so the caller can
        ''' keep a reference to what it added. The parameters are in the same order as the columns
        ''' created in InitClass.
        ''' </summary>
        Public Overloads Function AddKnockingBoxRow(ByVal fldKnockingBoxID As Long, ByVal fldKnockingBoxRFID As String, ByVal fldKnockingBoxSex As String, ByVal fldKnockingBoxDentition As Short, ByVal fldKnockingBoxEarTag As String, ByVal fldKnockingBoxNotes As String, ByVal fldKnockingBoxProcessed As Boolean, ByVal fldNLISException As String, ByVal fldNLISTestingAction As String, ByVal fldNLISTestingInstructions As String, ByVal fldKnockingBoxDateTime As Date, ByVal fldKnockingBoxLiveWgt As Decimal, ByVal RFIDRightHook As String, ByVal RFIDLeftHook As String) As clsDrKnockingBox
            Dim rowclsDbKnockingBox As clsDrKnockingBox = CType(Me.NewRow, clsDrKnockingBox)
            ' ItemArray is assigned by position, so this array must follow the column order in
            ' InitClass exactly: ID first, then RFID, and so on through RFIDLeftHook as the
            ' fourteenth value. If a column is added or reordered, this array and the parameter
            ' list must change with it.
            Dim columnValuesArray() As Object = New Object() {fldKnockingBoxID, fldKnockingBoxRFID, fldKnockingBoxSex, fldKnockingBoxDentition, fldKnockingBoxEarTag, fldKnockingBoxNotes, fldKnockingBoxProcessed, fldNLISException, fldNLISTestingAction, fldNLISTestingInstructions, fldKnockingBoxDateTime, fldKnockingBoxLiveWgt, RFIDRightHook, RFIDLeftHook}
            rowclsDbKnockingBox.ItemArray = columnValuesArray
            ' The row is attached only here. Until then, ItemArray writes touched a detached row,
            ' so no table events fired for them.
            Me.Rows.Add(rowclsDbKnockingBox)
            Return rowclsDbKnockingBox
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new instance obtained from CreateInstance. The
        ''' cached column fields of that new instance are not tied to the copied columns until
        ''' InitVars runs.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtKnockingBox = CType(MyBase.Clone, clsDtKnockingBox)
            ' Points the clone's typed column fields at the clone's own Columns collection, so the
            ' clone's rows read and write its columns and not another table's.
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' DataTable's cloning and copying machinery calls this to get a new table of the right
        ''' derived type instead of a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtKnockingBox
        End Function
        
        ''' <summary>
        ''' Looks up each column by its name constant in the existing Columns collection and does
        ''' not create any columns. A name that is not found leaves its field as Nothing, and any
        ''' row accessor that uses that field will then fail.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldKnockingBoxID = MyBase.Columns(FieldNamefldKnockingBoxID)
            m_dcfldKnockingBoxRFID = MyBase.Columns(FieldNamefldKnockingBoxRFID)
            m_dcfldKnockingBoxSex = MyBase.Columns(FieldNamefldKnockingBoxSex)
            m_dcfldKnockingBoxDentition = MyBase.Columns(FieldNamefldKnockingBoxDentition)
            m_dcfldKnockingBoxEarTag = MyBase.Columns(FieldNamefldKnockingBoxEarTag)
            m_dcfldKnockingBoxNotes = MyBase.Columns(FieldNamefldKnockingBoxNotes)
            m_dcfldKnockingBoxProcessed = MyBase.Columns(FieldNamefldKnockingBoxProcessed)
            m_dcfldNLISException = MyBase.Columns(FieldNamefldNLISException)
            m_dcfldNLISTestingAction = MyBase.Columns(FieldNamefldNLISTestingAction)
            m_dcfldNLISTestingInstructions = MyBase.Columns(FieldNamefldNLISTestingInstructions)
            m_dcfldKnockingBoxDateTime = MyBase.Columns(FieldNamefldKnockingBoxDateTime)
            m_dcfldKnockingBoxLiveWgt = MyBase.Columns(FieldNamefldKnockingBoxLiveWgt)
            m_dcRFIDRightHook = MyBase.Columns(FieldNameRFIDRightHook)
            m_dcRFIDLeftHook = MyBase.Columns(FieldNameRFIDLeftHook)
        End Sub
        
        ''' <summary>
        ''' Creates the schema. The order of the Columns.Add calls sets each column's ordinal, and
        ''' the values-based AddKnockingBoxRow relies on that order. Each column is stored in its
        ''' field as it is added, so the fields and the collection stay in sync with no lookup by
        ''' name.
        ''' </summary>
        Private Sub InitClass()
            ' MappingType.Element makes each column serialise as a child element when the table is
            ' written to XML.
            m_dcfldKnockingBoxID = New System.Data.DataColumn(FieldNamefldKnockingBoxID, GetType(Long), Nothing, System.Data.MappingType.Element)
            ' ID, RFID and Processed are the only columns with AllowDBNull set to False. Every
            ' other column accepts DBNull, and only those columns get Is…Null and Set…Null helpers
            ' on the row class.
            m_dcfldKnockingBoxID.AllowDBNull = false
            MyBase.Columns.Add(m_dcfldKnockingBoxID)
            m_dcfldKnockingBoxRFID = New System.Data.DataColumn(FieldNamefldKnockingBoxRFID, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldKnockingBoxRFID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldKnockingBoxRFID)
            m_dcfldKnockingBoxSex = New System.Data.DataColumn(FieldNamefldKnockingBoxSex, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldKnockingBoxSex.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldKnockingBoxSex)
            m_dcfldKnockingBoxDentition = New System.Data.DataColumn(FieldNamefldKnockingBoxDentition, GetType(Short), Nothing, System.Data.MappingType.Element)
            m_dcfldKnockingBoxDentition.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldKnockingBoxDentition)
            m_dcfldKnockingBoxEarTag = New System.Data.DataColumn(FieldNamefldKnockingBoxEarTag, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldKnockingBoxEarTag.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldKnockingBoxEarTag)
            m_dcfldKnockingBoxNotes = New System.Data.DataColumn(FieldNamefldKnockingBoxNotes, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldKnockingBoxNotes.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldKnockingBoxNotes)
            m_dcfldKnockingBoxProcessed = New System.Data.DataColumn(FieldNamefldKnockingBoxProcessed, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            ' Processed is a required Boolean, so a row cannot be added without an explicit True
            ' or False value here.
            m_dcfldKnockingBoxProcessed.AllowDBNull = false
            MyBase.Columns.Add(m_dcfldKnockingBoxProcessed)
            m_dcfldNLISException = New System.Data.DataColumn(FieldNamefldNLISException, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldNLISException.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldNLISException)
            m_dcfldNLISTestingAction = New System.Data.DataColumn(FieldNamefldNLISTestingAction, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldNLISTestingAction.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldNLISTestingAction)
            m_dcfldNLISTestingInstructions = New System.Data.DataColumn(FieldNamefldNLISTestingInstructions, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldNLISTestingInstructions.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldNLISTestingInstructions)
            m_dcfldKnockingBoxDateTime = New System.Data.DataColumn(FieldNamefldKnockingBoxDateTime, GetType(Date), Nothing, System.Data.MappingType.Element)
            m_dcfldKnockingBoxDateTime.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldKnockingBoxDateTime)
            ' Live weight uses Decimal, which keeps exact decimal fractions. For example, 512.5 is
            ' stored as exactly 512.5.
            m_dcfldKnockingBoxLiveWgt = New System.Data.DataColumn(FieldNamefldKnockingBoxLiveWgt, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldKnockingBoxLiveWgt.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldKnockingBoxLiveWgt)
            m_dcRFIDRightHook = New System.Data.DataColumn(FieldNameRFIDRightHook, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcRFIDRightHook.AllowDBNull = True
            MyBase.Columns.Add(m_dcRFIDRightHook)
            m_dcRFIDLeftHook = New System.Data.DataColumn(FieldNameRFIDLeftHook, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcRFIDLeftHook.AllowDBNull = True
            MyBase.Columns.Add(m_dcRFIDLeftHook)
        End Sub

        ''' <summary>
        ''' Returns a detached row that already has this table's schema. It must be passed to
        ''' AddKnockingBoxRow or Rows.Add before it belongs to the table or raises any row events.
        ''' </summary>
        Public Function NewKnockingBoxRow() As clsDrKnockingBox
            ' This cast works because NewRow goes through NewRowFromBuilder below, which always
            ' builds a clsDrKnockingBox.
            Return CType(Me.NewRow, clsDrKnockingBox)
        End Function
        
        ''' <summary>
        ''' DataTable calls this for every new row, including rows created while loading or merging
        ''' data. This makes every row in the table a clsDrKnockingBox.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New clsDrKnockingBox(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to the DataTable infrastructure, which uses it, for example,
        ''' when it creates typed row arrays such as the result of Select.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrKnockingBox)
        End Function

        ''' <summary>
        ''' The base call goes first, so handlers attached to the plain DataTable events run before
        ''' the typed event is raised.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' KnockingBoxRowChangedEvent is the hidden delegate field that Visual Basic generates
            ' for the event. Checking it skips allocating the event arguments when nobody is
            ' listening.
            If (Not (Me.KnockingBoxRowChangedEvent) Is Nothing) Then
                ' For a row added through AddKnockingBoxRow, e.Action is Add. Handlers receive the
                ' same row object, cast to the typed class.
                RaiseEvent KnockingBoxRowChanged(Me, New clsDtKnockingBoxRowChangeEventArgs(CType(e.Row, clsDrKnockingBox), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Raised before a change is committed. An exception thrown by a handler, either a standard
        ''' one or a typed one, stops the change from being applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.KnockingBoxRowChangingEvent) Is Nothing) Then
                RaiseEvent KnockingBoxRowChanging(Me, New clsDtKnockingBoxRowChangeEventArgs(CType(e.Row, clsDrKnockingBox), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Raised after a row has been marked deleted. In that state, reading the row's current
        ''' values throws, so handlers should use the Row reference only to identify the row, or
        ''' read its Original version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.KnockingBoxRowDeletedEvent) Is Nothing) Then
                RaiseEvent KnockingBoxRowDeleted(Me, New clsDtKnockingBoxRowChangeEventArgs(CType(e.Row, clsDrKnockingBox), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Raised before the deletion takes effect, while the row's current values can still be
        ''' read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.KnockingBoxRowDeletingEvent) Is Nothing) Then
                RaiseEvent KnockingBoxRowDeleting(Me, New clsDtKnockingBoxRowChangeEventArgs(CType(e.Row, clsDrKnockingBox), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Rows.Remove deletes the row and accepts that change straight away, so the row is
        ''' detached rather than left in the Deleted state. No pending deletion is left for a later
        ''' save to send to a database. To keep a pending delete, call Delete on the row instead.
        ''' </summary>
        Public Sub RemoveKnockingBoxRow(ByVal row As clsDrKnockingBox)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Signature shared by the four typed row events, whose declarations live in the other part
        ''' of this partial class.
        ''' </summary>
        Public Delegate Sub KnockingBoxRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtKnockingBoxRowChangeEventArgs)
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrKnockingBox
        Inherits System.Data.DataRow
        
        ''' <summary>
        ''' Cached reference to the owning table, kept so each property can reach the typed column
        ''' objects without casting Me.Table on every access.
        ''' </summary>
        Private m_dtKnockingBox As clsDtKnockingBox
        
        ''' <summary>
        ''' Only NewRowFromBuilder is meant to call this. The builder ties the row to its table,
        ''' which is why Me.Table is already set when it is read on the next line.
        ''' </summary>
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            m_dtKnockingBox = CType(Me.Table, clsDtKnockingBox)
        End Sub
        
        ''' <summary>
        ''' A required column with no null check. Reading it when the column holds no value fails
        ''' with the raw cast exception instead of a StrongTypingException.
        ''' </summary>
        Public Property fldKnockingBoxID() As Long
            Get
                Return CType(Me(Me.m_dtKnockingBox.fldKnockingBoxIDColumn),Long)
            End Get
            Set
                Me(Me.m_dtKnockingBox.fldKnockingBoxIDColumn) = value
            End Set
        End Property
        
        Public Property fldKnockingBoxRFID() As String
            Get
                Return CType(Me(Me.m_dtKnockingBox.fldKnockingBoxRFIDColumn),String)
            End Get
            Set
                Me(Me.m_dtKnockingBox.fldKnockingBoxRFIDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' For nullable columns, the getter casts the stored object directly. When the stored value
        ''' is DBNull the cast throws InvalidCastException, and the getter turns that into a
        ''' StrongTypingException. Callers should check IsfldKnockingBoxSexNull first, or be ready
        ''' to catch that exception.
        ''' </summary>
        Public Property fldKnockingBoxSex() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKnockingBox.fldKnockingBoxSexColumn),String)
                Catch e As InvalidCastException
                    ' The original InvalidCastException is passed on as the inner exception, so
                    ' the real cause stays visible when debugging.
                    Throw New StrongTypingException("The value for column 'fldKnockingBoxSex' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKnockingBox.fldKnockingBoxSexColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Tests the stored value for DBNull without casting, so it is the safe check to make
        ''' before reading the property.
        ''' </summary>
        Public Function IsfldKnockingBoxSexNull() As Boolean
            Return Me.IsNull(Me.m_dtKnockingBox.fldKnockingBoxSexColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull, which the column accepts because it was created with AllowDBNull set to
        ''' True. Like any value change, this raises the row-changing and row-changed events when
        ''' the row is attached.
        ''' </summary>
        Public Sub SetfldKnockingBoxSexNull()
            Me(Me.m_dtKnockingBox.fldKnockingBoxSexColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Short holds values from -32768 to 32767. Assigning a value outside that range, or
        ''' reading a non-numeric value, fails at the cast.
        ''' </summary>
        Public Property fldKnockingBoxDentition() As Short
            Get
                Try 
                    Return CType(Me(Me.m_dtKnockingBox.fldKnockingBoxDentitionColumn),Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldKnockingBoxDentition' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKnockingBox.fldKnockingBoxDentitionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: on a row added with fldKnockingBoxDentition set to DBNull, this returns True,
        ''' and reading fldKnockingBoxDentition throws StrongTypingException.
        ''' </summary>
        Public Function IsfldKnockingBoxDentitionNull() As Boolean
            Return Me.IsNull(Me.m_dtKnockingBox.fldKnockingBoxDentitionColumn)
        End Function
        
        Public Sub SetfldKnockingBoxDentitionNull()
            Me(Me.m_dtKnockingBox.fldKnockingBoxDentitionColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldKnockingBoxEarTag() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKnockingBox.fldKnockingBoxEarTagColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldKnockingBoxEarTag' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKnockingBox.fldKnockingBoxEarTagColumn) = value
            End Set
        End Property
        
        Public Function IsfldKnockingBoxEarTagNull() As Boolean
            Return Me.IsNull(Me.m_dtKnockingBox.fldKnockingBoxEarTagColumn)
        End Function
        
        Public Sub SetfldKnockingBoxEarTagNull()
            Me(Me.m_dtKnockingBox.fldKnockingBoxEarTagColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldKnockingBoxNotes() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKnockingBox.fldKnockingBoxNotesColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldKnockingBoxNotes' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKnockingBox.fldKnockingBoxNotesColumn) = value
            End Set
        End Property
        
        Public Function IsfldKnockingBoxNotesNull() As Boolean
            Return Me.IsNull(Me.m_dtKnockingBox.fldKnockingBoxNotesColumn)
        End Function
        
        Public Sub SetfldKnockingBoxNotesNull()
            Me(Me.m_dtKnockingBox.fldKnockingBoxNotesColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Like the ID and RFID columns, this required column has no null wrapper. Its AllowDBNull
        ''' setting of False means that on an attached row it always holds a Boolean.
        ''' </summary>
        Public Property fldKnockingBoxProcessed() As Boolean
            Get
                Return CType(Me(Me.m_dtKnockingBox.fldKnockingBoxProcessedColumn),Boolean)
            End Get
            Set
                Me(Me.m_dtKnockingBox.fldKnockingBoxProcessedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This nullable string column follows the same pattern as the ones above: the getter
        ''' throws StrongTypingException on DBNull, and its companion methods test for DBNull or set
        ''' it.
        ''' </summary>
        Public Property fldNLISException() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKnockingBox.fldNLISExceptionColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldNLISException' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKnockingBox.fldNLISExceptionColumn) = value
            End Set
        End Property
        
        Public Function IsfldNLISExceptionNull() As Boolean
            Return Me.IsNull(Me.m_dtKnockingBox.fldNLISExceptionColumn)
        End Function
        
        Public Sub SetfldNLISExceptionNull()
            Me(Me.m_dtKnockingBox.fldNLISExceptionColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldNLISTestingAction() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKnockingBox.fldNLISTestingActionColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldNLISTestingAction' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKnockingBox.fldNLISTestingActionColumn) = value
            End Set
        End Property
        
        Public Function IsfldNLISTestingActionNull() As Boolean
            Return Me.IsNull(Me.m_dtKnockingBox.fldNLISTestingActionColumn)
        End Function
        
        Public Sub SetfldNLISTestingActionNull()
            Me(Me.m_dtKnockingBox.fldNLISTestingActionColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldNLISTestingInstructions() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKnockingBox.fldNLISTestingInstructionsColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldNLISTestingInstructions' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKnockingBox.fldNLISTestingInstructionsColumn) = value
            End Set
        End Property
        
        Public Function IsfldNLISTestingInstructionsNull() As Boolean
            Return Me.IsNull(Me.m_dtKnockingBox.fldNLISTestingInstructionsColumn)
        End Function
        
        Public Sub SetfldNLISTestingInstructionsNull()
            Me(Me.m_dtKnockingBox.fldNLISTestingInstructionsColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A Date column can be left as DBNull, and the property cannot express that as a value.
        ''' Reading it in that case throws, so check IsfldKnockingBoxDateTimeNull instead of
        ''' expecting a default date.
        ''' </summary>
        Public Property fldKnockingBoxDateTime() As Date
            Get
                Try 
                    Return CType(Me(Me.m_dtKnockingBox.fldKnockingBoxDateTimeColumn),Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldKnockingBoxDateTime' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKnockingBox.fldKnockingBoxDateTimeColumn) = value
            End Set
        End Property
        
        Public Function IsfldKnockingBoxDateTimeNull() As Boolean
            Return Me.IsNull(Me.m_dtKnockingBox.fldKnockingBoxDateTimeColumn)
        End Function
        
        Public Sub SetfldKnockingBoxDateTimeNull()
            Me(Me.m_dtKnockingBox.fldKnockingBoxDateTimeColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' When the weight is DBNull, reading it throws rather than returning 0. Callers that need
        ''' a number should check IsfldKnockingBoxLiveWgtNull and pick their own fallback.
        ''' </summary>
        Public Property fldKnockingBoxLiveWgt() As Decimal
            Get
                Try 
                    Return CType(Me(Me.m_dtKnockingBox.fldKnockingBoxLiveWgtColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldKnockingBoxLiveWgt' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKnockingBox.fldKnockingBoxLiveWgtColumn) = value
            End Set
        End Property
        
        Public Function IsfldKnockingBoxLiveWgtNull() As Boolean
            Return Me.IsNull(Me.m_dtKnockingBox.fldKnockingBoxLiveWgtColumn)
        End Function
        
        Public Sub SetfldKnockingBoxLiveWgtNull()
            Me(Me.m_dtKnockingBox.fldKnockingBoxLiveWgtColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' RFIDRightHook and RFIDLeftHook are the last two columns in the table order. They are
        ''' nullable strings and use the same getter, null-test and null-set pattern as the columns
        ''' before them.
        ''' </summary>
        Public Property RFIDRightHook() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKnockingBox.RFIDRightHookColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RFIDRightHook' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKnockingBox.RFIDRightHookColumn) = value
            End Set
        End Property
        
        Public Function IsRFIDRightHookNull() As Boolean
            Return Me.IsNull(Me.m_dtKnockingBox.RFIDRightHookColumn)
        End Function
        
        Public Sub SetRFIDRightHookNull()
            Me(Me.m_dtKnockingBox.RFIDRightHookColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The getter for the final column. As with every other nullable column, reading it when it
        ''' holds DBNull throws StrongTypingException.
        ''' </summary>
        Public Property RFIDLeftHook() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKnockingBox.RFIDLeftHookColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RFIDLeftHook' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKnockingBox.RFIDLeftHookColumn) = value
            End Set
        End Property
        
        Public Function IsRFIDLeftHookNull() As Boolean
            Return Me.IsNull(Me.m_dtKnockingBox.RFIDLeftHookColumn)
        End Function
        
        ''' <summary>
        ''' Clears the left-hook value on its own, leaving the right-hook value unchanged. Setting
        ''' one hook column to DBNull does not affect the other.
        ''' </summary>
        Public Sub SetRFIDLeftHookNull()
            Me(Me.m_dtKnockingBox.RFIDLeftHookColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtKnockingBoxRowChangeEventArgs
        Inherits System.EventArgs
        
        ''' <summary>
        ''' Set once in the constructor and exposed only through a ReadOnly property, so a handler
        ''' cannot swap the row seen by later handlers.
        ''' </summary>
        Private eventRow As clsDrKnockingBox
        
        ''' <summary>
        ''' Holds the DataRowAction copied from the standard event arguments, for example Add,
        ''' Change or Delete, so handlers can tell which operation raised the event.
        ''' </summary>
        Private eventAction As System.Data.DataRowAction
        
        ''' <summary>
        ''' Takes the values straight from the table's row-change overrides, with no validation. The
        ''' row is the same object that the table is changing.
        ''' </summary>
        Public Sub New(ByVal row As clsDrKnockingBox, ByVal action As System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        ''' <summary>
        ''' Returns the affected row already typed, so handlers can read its properties without
        ''' casting. The Is…Null checks still apply before reading nullable columns.
        ''' </summary>
        Public ReadOnly Property Row() As clsDrKnockingBox
            Get
                Return Me.eventRow
            End Get
        End Property
        
        ''' <summary>
        ''' Together with Row, this lets one handler serve several row events. It can use Action to
        ''' decide whether to respond to an add, a change or a delete.
        ''' </summary>
        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
End Class
