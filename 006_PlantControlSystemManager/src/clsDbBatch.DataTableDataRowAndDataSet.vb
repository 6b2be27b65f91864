' Holds one batch record in memory as a typed table of sixteen columns, a typed row class and a
' data set that contains that table and can be serialized. clsDsBatch.InitClass creates the
' clsDtBatch table and adds it to the set. clsDtBatch.InitClass creates the columns and keeps them
' in the m_dc fields, and every clsDrBatch accessor reads or writes its column through those
' fields on its owning table. Clone, binary and XML deserialization, and table removal must
' therefore each be followed by InitVars, which fetches the table and its columns by name again.
' Each row change on the table is raised a second time as a typed event that carries
' clsDtBatchRowChangeEventArgs.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema

Partial Friend NotInheritable Class clsDbBatch

    Partial Friend Class clsDtBatch
        Inherits TypedTableBase(Of clsDrBatch)

        ''' <summary>
        ''' The row should come from NewBatchRow on this table and must not already be in Rows, or
        ''' Rows.Add throws. Adding it raises BatchRowChanging and BatchRowChanged with the Add
        ''' action.
        ''' </summary>
        Public Overloads Sub AddBatchRow(ByVal row As clsDrBatch)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Puts the sixteen values into a new row by position, not by name. The array order must
        ''' match the order in which InitClass adds the columns: fldBatchID goes to column 0,
        ''' fldSpecieCode to column 6 and fldBatchOverheads to column 15.
        ''' </summary>
        Public Overloads Function AddBatchRow(ByVal fldBatchID As Long, ByVal fldBatchNo As Long, ByVal fldBatchDate As Date, ByVal fldBatchDescription As String, ByVal fldBatchComment As String, ByVal fldBatchService As Boolean, ByVal fldSpecieCode As Short, ByVal fldBatchCount As Integer, ByVal fldBatchWeight As Decimal, ByVal fldBatchProcessed As Boolean, ByVal fldBatchFreight As Decimal, ByVal fldBatchLocationID As Long, ByVal fldBatchColour As Integer, ByVal fldBatchActive As Boolean, ByVal fldBatchOperator As String, ByVal fldBatchOverheads As Decimal) As clsDrBatch
            Dim rowBatch As clsDrBatch = CType(Me.NewRow, clsDrBatch)
            Dim columnValuesArray() As Object = New Object() {fldBatchID, fldBatchNo, fldBatchDate, fldBatchDescription, fldBatchComment, fldBatchService, fldSpecieCode, fldBatchCount, fldBatchWeight, fldBatchProcessed, fldBatchFreight, fldBatchLocationID, fldBatchColour, fldBatchActive, fldBatchOperator, fldBatchOverheads}
            ' Writes every column in one assignment. A value that the column's type cannot take
            ' throws here, before the row reaches Rows.
            rowBatch.ItemArray = columnValuesArray
            ' The row is only added and validated at this point. Any handler subscribed to
            ' BatchRowChanging or BatchRowChanged runs during this call, before the row is
            ' returned.
            Me.Rows.Add(rowBatch)
            Return rowBatch
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new instance built by CreateInstance. InitVars
        ''' then points the copy's column fields at its own Columns, so rows of the copy do not read
        ''' columns that belong to the original table.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtBatch = CType(MyBase.Clone, clsDtBatch)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base class calls this when it needs a new table of the same type, which is why the
        ''' CType in Clone succeeds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtBatch()
        End Function

        ''' <summary>
        ''' Looks up each column by its field-name constant. A name that is not in Columns gives
        ''' Nothing, and every row accessor for that column then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldBatchID = MyBase.Columns(FieldNamefldBatchID)
            Me.m_dcfldBatchNo = MyBase.Columns(FieldNamefldBatchNo)
            Me.m_dcfldBatchDate = MyBase.Columns(FieldNamefldBatchDate)
            Me.m_dcfldBatchDescription = MyBase.Columns(FieldNamefldBatchDescription)
            Me.m_dcfldBatchComment = MyBase.Columns(FieldNamefldBatchComment)
            Me.m_dcfldBatchService = MyBase.Columns(FieldNamefldBatchService)
            Me.m_dcfldSpecieCode = MyBase.Columns(FieldNamefldSpecieCode)
            Me.m_dcfldBatchCount = MyBase.Columns(FieldNamefldBatchCount)
            Me.m_dcfldBatchWeight = MyBase.Columns(FieldNamefldBatchWeight)
            Me.m_dcfldBatchProcessed = MyBase.Columns(FieldNamefldBatchProcessed)
            Me.m_dcfldBatchFreight = MyBase.Columns(FieldNamefldBatchFreight)
            Me.m_dcfldBatchLocationID = MyBase.Columns(FieldNamefldBatchLocationID)
            Me.m_dcfldBatchColour = MyBase.Columns(FieldNamefldBatchColour)
            Me.m_dcfldBatchActive = MyBase.Columns(FieldNamefldBatchActive)
            Me.m_dcfldBatchOperator = MyBase.Columns(FieldNamefldBatchOperator)
            Me.m_dcfldBatchOverheads = MyBase.Columns(FieldNamefldBatchOverheads)
        End Sub

        ''' <summary>
        ''' Creates the sixteen columns in the order that AddBatchRow's array relies on. The first
        ''' eleven reject DBNull, so Rows.Add refuses a row that leaves any of them unset.
        ''' MappingType.Element writes each column as a child element in XML output.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldBatchID = New DataColumn(FieldNamefldBatchID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcfldBatchID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBatchID)
            Me.m_dcfldBatchNo = New DataColumn(FieldNamefldBatchNo, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcfldBatchNo.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBatchNo)
            Me.m_dcfldBatchDate = New DataColumn(FieldNamefldBatchDate, GetType(Date), Nothing, MappingType.Element)
            Me.m_dcfldBatchDate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBatchDate)
            Me.m_dcfldBatchDescription = New DataColumn(FieldNamefldBatchDescription, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldBatchDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBatchDescription)
            Me.m_dcfldBatchComment = New DataColumn(FieldNamefldBatchComment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldBatchComment.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBatchComment)
            Me.m_dcfldBatchService = New DataColumn(FieldNamefldBatchService, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldBatchService.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBatchService)
            Me.m_dcfldSpecieCode = New DataColumn(FieldNamefldSpecieCode, GetType(Short), Nothing, MappingType.Element)
            Me.m_dcfldSpecieCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldSpecieCode)
            Me.m_dcfldBatchCount = New DataColumn(FieldNamefldBatchCount, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcfldBatchCount.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBatchCount)
            Me.m_dcfldBatchWeight = New DataColumn(FieldNamefldBatchWeight, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcfldBatchWeight.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBatchWeight)
            Me.m_dcfldBatchProcessed = New DataColumn(FieldNamefldBatchProcessed, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldBatchProcessed.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBatchProcessed)
            Me.m_dcfldBatchFreight = New DataColumn(FieldNamefldBatchFreight, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcfldBatchFreight.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldBatchFreight)
            ' This column and the four after it accept DBNull. Each has an Is...Null and a
            ' Set...Null method on clsDrBatch.
            Me.m_dcfldBatchLocationID = New DataColumn(FieldNamefldBatchLocationID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcfldBatchLocationID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldBatchLocationID)
            Me.m_dcfldBatchColour = New DataColumn(FieldNamefldBatchColour, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcfldBatchColour.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldBatchColour)
            Me.m_dcfldBatchActive = New DataColumn(FieldNamefldBatchActive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldBatchActive.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldBatchActive)
            Me.m_dcfldBatchOperator = New DataColumn(FieldNamefldBatchOperator, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldBatchOperator.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldBatchOperator)
            Me.m_dcfldBatchOverheads = New DataColumn(FieldNamefldBatchOverheads, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcfldBatchOverheads.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldBatchOverheads)
        End Sub

        ''' <summary>
        ''' Returns a detached row built through NewRowFromBuilder. Its columns start empty because
        ''' no DefaultValue is set, so the caller must fill the eleven required columns before
        ''' calling AddBatchRow.
        ''' </summary>
        Public Function NewBatchRow() As clsDrBatch
            Return CType(Me.NewRow, clsDrBatch)
        End Function

        ''' <summary>
        ''' The base NewRow calls this, so every row of this table is a clsDrBatch. The casts in
        ''' NewBatchRow and in the event overrides depend on that.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrBatch(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row type to use when it creates typed row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrBatch)
        End Function

        ''' <summary>
        ''' The base handler runs first, so subscribers to the plain RowChanged event are told
        ''' before those of BatchRowChanged.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent BatchRowChanged(Me, New clsDtBatchRowChangeEventArgs(CType(e.Row, clsDrBatch), e.Action))
        End Sub

        ''' <summary>
        ''' Runs before the change is committed. An exception thrown from either the plain or the
        ''' typed changing handler stops the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent BatchRowChanging(Me, New clsDtBatchRowChangeEventArgs(CType(e.Row, clsDrBatch), e.Action))
        End Sub

        ''' <summary>
        ''' At this point the row is already in the Deleted state. Reading its current values
        ''' through the typed properties throws, so handlers should only use the row as a reference.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent BatchRowDeleted(Me, New clsDtBatchRowChangeEventArgs(CType(e.Row, clsDrBatch), e.Action))
        End Sub

        ''' <summary>
        ''' Runs while the row still holds its values, before it is marked Deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent BatchRowDeleting(Me, New clsDtBatchRowChangeEventArgs(CType(e.Row, clsDrBatch), e.Action))
        End Sub

        ''' <summary>
        ''' Takes the row out of the table at once instead of marking it Deleted, so the row keeps
        ''' no pending delete state.
        ''' </summary>
        Public Sub RemoveBatchRow(ByVal row As clsDrBatch)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by the four typed Batch row events raised above.
        ''' </summary>
        Public Delegate Sub BatchRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtBatchRowChangeEventArgs)
    End Class

    ''' <summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrBatch
        Inherits DataRow

        ''' <summary>
        ''' The owning table, fixed when the row is built. Every accessor reads that table's column
        ''' fields, so the table's InitVars must be current.
        ''' </summary>
        Private m_dtBatch As clsDtBatch

        ''' <summary>
        ''' Rows are only built through the table's NewRowFromBuilder. The base constructor has
        ''' already set Me.Table before the cast.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtBatch = CType(Me.Table, clsDtBatch)
        End Sub

        ''' <summary>
        ''' The getters for the eleven required columns cast the stored value directly. A row from
        ''' NewBatchRow whose column was never set holds DBNull, and the cast then throws a plain
        ''' InvalidCastException.
        ''' </summary>
        Public Property fldBatchID() As Long
            Get
                Return CType(Me(Me.m_dtBatch.fldBatchIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtBatch.fldBatchIDColumn) = Value
            End Set
        End Property

        Public Property fldBatchNo() As Long
            Get
                Return CType(Me(Me.m_dtBatch.fldBatchNoColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtBatch.fldBatchNoColumn) = Value
            End Set
        End Property

        Public Property fldBatchDate() As Date
            Get
                Return CType(Me(Me.m_dtBatch.fldBatchDateColumn), Date)
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dtBatch.fldBatchDateColumn) = Value
            End Set
        End Property

        Public Property fldBatchDescription() As String
            Get
                Return CType(Me(Me.m_dtBatch.fldBatchDescriptionColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtBatch.fldBatchDescriptionColumn) = Value
            End Set
        End Property

        Public Property fldBatchComment() As String
            Get
                Return CType(Me(Me.m_dtBatch.fldBatchCommentColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtBatch.fldBatchCommentColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The Boolean setter stores the value as given. The column rejects DBNull, so there is no
        ''' separate null setter for this field.
        ''' </summary>
        Public Property fldBatchService() As Boolean
            Get
                Return CType(Me(Me.m_dtBatch.fldBatchServiceColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtBatch.fldBatchServiceColumn) = Value
            End Set
        End Property

        Public Property fldSpecieCode() As Short
            Get
                Return CType(Me(Me.m_dtBatch.fldSpecieCodeColumn), Short)
            End Get
            Set(ByVal Value As Short)
                Me(Me.m_dtBatch.fldSpecieCodeColumn) = Value
            End Set
        End Property

        Public Property fldBatchCount() As Integer
            Get
                Return CType(Me(Me.m_dtBatch.fldBatchCountColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtBatch.fldBatchCountColumn) = Value
            End Set
        End Property

        Public Property fldBatchWeight() As Decimal
            Get
                Return CType(Me(Me.m_dtBatch.fldBatchWeightColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtBatch.fldBatchWeightColumn) = Value
            End Set
        End Property

        Public Property fldBatchProcessed() As Boolean
            Get
                Return CType(Me(Me.m_dtBatch.fldBatchProcessedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtBatch.fldBatchProcessedColumn) = Value
            End Set
        End Property

        Public Property fldBatchFreight() As Decimal
            Get
                Return CType(Me(Me.m_dtBatch.fldBatchFreightColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtBatch.fldBatchFreightColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Nullable columns use this pattern. The getter turns the InvalidCastException from a
        ''' DBNull value into a StrongTypingException, so callers should check
        ''' IsfldBatchLocationIDNull first. The setter cannot store DBNull.
        ''' </summary>
        Public Property fldBatchLocationID() As Long
            Get
                Try
                    Return CType(Me(Me.m_dtBatch.fldBatchLocationIDColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldBatchLocationID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtBatch.fldBatchLocationIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True when the current value is DBNull, for example on a new row where the column was
        ''' never assigned.
        ''' </summary>
        Public Function IsfldBatchLocationIDNull() As Boolean
            Return Me.IsNull(Me.m_dtBatch.fldBatchLocationIDColumn)
        End Function

        ''' <summary>
        ''' Clears the column by storing DBNull. This goes through the indexer, so it raises the
        ''' same change events as any other assignment.
        ''' </summary>
        Public Sub SetfldBatchLocationIDNull()
            Me(Me.m_dtBatch.fldBatchLocationIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same null-checking pattern as fldBatchLocationID. Test IsfldBatchColourNull before
        ''' reading.
        ''' </summary>
        Public Property fldBatchColour() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtBatch.fldBatchColourColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldBatchColour' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtBatch.fldBatchColourColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Check this before reading fldBatchColour, to avoid the StrongTypingException.
        ''' </summary>
        Public Function IsfldBatchColourNull() As Boolean
            Return Me.IsNull(Me.m_dtBatch.fldBatchColourColumn)
        End Function

        Public Sub SetfldBatchColourNull()
            Me(Me.m_dtBatch.fldBatchColourColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A DBNull fldBatchActive is a third state, different from both True and False. Callers
        ''' must test IsfldBatchActiveNull to tell it apart.
        ''' </summary>
        Public Property fldBatchActive() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtBatch.fldBatchActiveColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldBatchActive' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtBatch.fldBatchActiveColumn) = Value
            End Set
        End Property

        Public Function IsfldBatchActiveNull() As Boolean
            Return Me.IsNull(Me.m_dtBatch.fldBatchActiveColumn)
        End Function

        ''' <summary>
        ''' Puts fldBatchActive back into its DBNull state.
        ''' </summary>
        Public Sub SetfldBatchActiveNull()
            Me(Me.m_dtBatch.fldBatchActiveColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' For this string column the getter throws a StrongTypingException on DBNull instead of
        ''' returning Nothing.
        ''' </summary>
        Public Property fldBatchOperator() As String
            Get
                Try
                    Return CType(Me(Me.m_dtBatch.fldBatchOperatorColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldBatchOperator' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtBatch.fldBatchOperatorColumn) = Value
            End Set
        End Property

        Public Function IsfldBatchOperatorNull() As Boolean
            Return Me.IsNull(Me.m_dtBatch.fldBatchOperatorColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull in fldBatchOperator.
        ''' </summary>
        Public Sub SetfldBatchOperatorNull()
            Me(Me.m_dtBatch.fldBatchOperatorColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same pattern for the decimal column. A DBNull value raises a StrongTypingException
        ''' instead of reading as zero.
        ''' </summary>
        Public Property fldBatchOverheads() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtBatch.fldBatchOverheadsColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldBatchOverheads' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtBatch.fldBatchOverheadsColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Check this before reading fldBatchOverheads.
        ''' </summary>
        Public Function IsfldBatchOverheadsNull() As Boolean
            Return Me.IsNull(Me.m_dtBatch.fldBatchOverheadsColumn)
        End Function

        Public Sub SetfldBatchOverheadsNull()
            Me(Me.m_dtBatch.fldBatchOverheadsColumn) = System.Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtBatchRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Set only by the constructor and exposed read-only through Row.
        ''' </summary>
        Private eventRow As clsDrBatch

        ''' <summary>
        ''' The action the table reported for the change, for example Add, Change or Delete.
        ''' </summary>
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Created by each of the table's four event overrides, with the row cast to clsDrBatch.
        ''' </summary>
        Public Sub New(ByVal row As clsDrBatch, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrBatch
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class

''' <summary>
''' A data set whose only table at construction is the typed Batch table. It can be cloned,
''' deserialized from binary or XML, and described to an XML schema set.
''' </summary>
Friend Class clsDsBatch
    Inherits DataSet

    ''' <summary>
    ''' Typed handle to the table named "Batch". InitVars refreshes it and sets it to Nothing when
    ''' no such table exists.
    ''' </summary>
    Private dtBatch As clsDbBatch.clsDtBatch

    ''' <summary>
    ''' Kept here rather than in the base class, which is why Clone copies it across by hand.
    ''' </summary>
    Private _schemaSerializationMode As SchemaSerializationMode = SchemaSerializationMode.IncludeSchema

    ''' <summary>
    ''' Builds the schema between BeginInit and EndInit. The handlers are attached afterwards, so
    ''' removing a table or relation later resyncs dtBatch.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' Deserialization constructor. Passing False to the base means this class builds the schema
    ''' itself. For binary data the base has already restored the tables, so only the dtBatch
    ''' reference is taken, without resetting column fields, and the XML path is skipped.
    ''' </summary>
    <DebuggerStepThrough()> _
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context, False)
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The schema text is stored under the "XmlSchema" key.
        Dim strSchema As String = CStr(info.GetValue("XmlSchema", GetType(System.String)))
        ' When the schema was included, it is loaded into a scratch set and its Batch table is
        ' wrapped in a clsDtBatch. The set-level settings are copied over, and Merge with
        ' MissingSchemaAction.Add brings in any other tables. InitVars then binds the columns.
        If (Me.DetermineSchemaSerializationMode(info, context) = SchemaSerializationMode.IncludeSchema) Then
            Dim ds As DataSet = New DataSet()
            ds.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Batch")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBatch.clsDtBatch(ds.Tables("Batch")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an included schema, the schema text is read straight into this set.
            Me.ReadXmlSchema(New XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Loads the row data. This must come after the schema is in place, or there would be no
        ' columns to hold it.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    ''' <summary>
    ''' Hidden from the property grid. Content visibility lets designer serialization reach into the
    ''' table instead of replacing it.
    ''' </summary>
    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Batch() As clsDbBatch.clsDtBatch
        Get
            Return Me.dtBatch
        End Get
    End Property

    ''' <summary>
    ''' Overridden so the setting is read from and written to this class's own field.
    ''' </summary>
    <BrowsableAttribute(True), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set(ByVal Value As SchemaSerializationMode)
            Me._schemaSerializationMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base property with the same collection so that designer serialization skips it.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    ''' <summary>
    ''' Same as Tables: returns the base relations but hides them from designer serialization.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    ''' <summary>
    ''' Builds the typed schema when the base DataSet asks a derived set to initialize itself.
    ''' </summary>
    <DebuggerStepThrough()> _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' The base Clone copies the schema into a new clsDsBatch. InitVars points dtBatch at the
    ''' copy's own table, and the serialization mode is copied because it is stored outside the base
    ''' state.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Overrides Function Clone() As DataSet
        Dim cln As clsDsBatch = CType(MyBase.Clone, clsDsBatch)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    ''' <summary>
    ''' Returning False keeps component serialization from persisting the Tables collection, because
    ''' InitClass rebuilds it.
    ''' </summary>
    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Likewise for Relations, which this set never adds.
    ''' </summary>
    <DebuggerStepThrough()> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reads XML that contains both schema and data. With an included schema, Reset first clears
    ''' the current tables, so the wrapped Batch table can be added without clashing with the one
    ''' from InitClass.
    ''' </summary>
    <DebuggerStepThrough()> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = SchemaSerializationMode.IncludeSchema) Then
            Me.Reset()
            Dim ds As DataSet = New DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Batch")) Is Nothing) Then
                MyBase.Tables.Add(New clsDbBatch.clsDtBatch(ds.Tables("Batch")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' No schema in the stream, so the data is read into the existing typed tables and the
            ' column fields are refreshed afterwards.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Writes the schema to a memory stream and parses it back. Setting Position to 0 is needed
    ''' because otherwise the reader would start at the end of the stream and find nothing.
    ''' </summary>
    <DebuggerStepThrough()> _
    Protected Overrides Function GetSchemaSerializable() As XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return XmlSchema.Read(New XmlTextReader(stream), Nothing)
    End Function

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub

    <DebuggerStepThrough()> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.dtBatch = CType(MyBase.Tables("Batch"), clsDbBatch.clsDtBatch)
        If (initTable = True) Then
            If (Not (Me.dtBatch) Is Nothing) Then
                Me.dtBatch.InitVars()
            End If
        End If
    End Sub

    <DebuggerStepThrough()> _
    Private Sub InitClass()
        Me.DataSetName = "Batch"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/Batch.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.dtBatch = New clsDbBatch.clsDtBatch()
        MyBase.Tables.Add(Me.dtBatch)
    End Sub

    <DebuggerStepThrough()> _
    Private Function ShouldSerializeBatch() As Boolean
        Return False
    End Function

    <DebuggerStepThrough()> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <DebuggerStepThrough()> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As XmlSchemaSet) As XmlSchemaComplexType
        Dim ds As clsDsBatch = New clsDsBatch()
        Dim type As XmlSchemaComplexType = New XmlSchemaComplexType()
        Dim sequence As XmlSchemaSequence = New XmlSchemaSequence()
        Dim any As XmlSchemaAny = New XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        ' A temporary instance supplies the schema text, so the result does not depend on any
        ' existing set.
        Dim dsSchema As XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try
                Dim schema As XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, XmlSchema)
                    ' s2 is reused for every candidate, so it is truncated before each write.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Schemas of different lengths cannot match, so the byte loop is skipped. For
                    ' example, a 100-byte candidate against this 120-byte schema is passed over at
                    ' once.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' Advances both streams one byte at a time and stops at the first
                        ' differing byte. If two 100-byte schemas differ at byte 40, the loop
                        ' stops with s1.Position at 40, not 100.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        ' Reaching the end of s1 means every byte matched, so the schema is
                        ' already in xs and is not added again.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when the namespace is not in xs or no stored schema matched, so the schema is
        ' added before the type is returned.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Has the same shape as the table's BatchRowChangeEventHandler, declared again at data set
    ''' level.
    ''' </summary>
    Public Delegate Sub BatchRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbBatch.clsDtBatchRowChangeEventArgs)
End Class
