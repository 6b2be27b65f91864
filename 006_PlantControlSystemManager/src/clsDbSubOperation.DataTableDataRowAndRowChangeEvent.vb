' Defines a strongly typed in-memory table of sub-operation records, together with its row type
' and the event arguments it raises. The table builds thirteen columns in a fixed order and caches
' each column object in a field. After cloning, it looks those fields up again by column name. The
' order matters because the multi-value add method fills rows by position. Each row the table
' creates is a clsDrSubOperation, which reads and writes through its owning table's cached columns
' and offers null tests and null setters for the eight nullable columns. Overrides of the base row
' hooks forward each notification as a typed event carrying the row and its action.
Partial Friend NotInheritable Class clsDbSubOperation
    Partial Friend Class clsDtSubOperation
        Inherits System.Data.TypedTableBase(Of clsDrSubOperation)

        ''' <summary>
        ''' Raised from OnRowChanged after the base RowChanged notification, once a change to a row
        ''' has been applied, with the row already cast to clsDrSubOperation.
        ''' </summary>
        Public Event SubOperationRowChanged As SubOperationRowChangeEventHandler

        ''' <summary>
        ''' Raised from OnRowDeleting before a row is marked deleted, so handlers can still read the
        ''' row's current values.
        ''' </summary>
        Public Event SubOperationRowDeleting As SubOperationRowChangeEventHandler

        ''' <summary>
        ''' Raised from OnRowDeleted after the deletion has taken effect; reading current field
        ''' values of the deleted row from a handler throws.
        ''' </summary>
        Public Event SubOperationRowDeleted As SubOperationRowChangeEventHandler

        ''' <summary>
        ''' Adds a row built earlier with NewSubOperationRow; the five non-nullable columns must
        ''' hold values by now or the add throws.
        ''' </summary>
        Overloads Sub AddSubOperationRow(ByVal row As clsDrSubOperation)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and attaches a row in one call; the arguments follow the column order
        ''' InitClass creates, and the new row is returned so callers can keep a handle on it.
        ''' </summary>
        Overloads Function AddSubOperationRow(ByVal fldSubOperationID As Long, ByVal fldSubOperationDate As Date, ByVal fldSubOperationWeight As Decimal, ByVal fldOperatorCode As Short, ByVal fldProductTypeID As Integer, ByVal fldSubOperationTransactionID As Long, ByVal fldSubOperationKillNumber As Long, ByVal fldSubOperationProductEAN As Long, ByVal fldSubOperationProcessed As Boolean, ByVal fldSubOperationCount As Integer, ByVal fldSubOperationExported As Boolean, ByVal fldSubOperationProductCode As String, ByVal SubOperationMachineName As String) As clsDrSubOperation
            ' NewRow goes through NewRowFromBuilder, so the cast to the typed row always succeeds
            ' for this table.
            Dim rowclsDrSubOperation As clsDrSubOperation = CType(Me.NewRow, clsDrSubOperation)

            ' Values are matched to columns by position, not by name: the third entry, the Decimal
            ' weight, lands in the third column created in InitClass. Reordering either list
            ' without the other silently puts values in the wrong columns or fails the type
            ' conversion.
            Dim columnValuesArray() As Object = New Object() {fldSubOperationID, fldSubOperationDate, fldSubOperationWeight, fldOperatorCode, fldProductTypeID, fldSubOperationTransactionID, fldSubOperationKillNumber, fldSubOperationProductEAN, fldSubOperationProcessed, fldSubOperationCount, fldSubOperationExported, fldSubOperationProductCode, SubOperationMachineName}

            ' The array length, thirteen, equals the column count; a Nothing entry means no value
            ' was given for that column, so it keeps its default.
            rowclsDrSubOperation.ItemArray = columnValuesArray

            ' Attaching the row is what raises the changing and changed notifications with the Add
            ' action, and where the non-nullable columns are enforced.
            Me.Rows.Add(rowclsDrSubOperation)

            Return rowclsDrSubOperation

        End Function

        ''' <summary>
        ''' Cloning copies the schema without rows; the base creates the new instance through
        ''' CreateInstance, so the cast to this class holds.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsDtSubOperation = CType(MyBase.Clone, clsDtSubOperation)
            ' Points the clone's cached column fields at the clone's own columns by name, so row
            ' accessors on the clone use its own columns and not the source table's.
            cln.InitVars()
            Return cln
        End Function
        
        ''' <summary>
        ''' Lets base operations that make new tables, such as Clone, produce this typed class
        ''' instead of a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDtSubOperation()
        End Function
        
        ''' <summary>
        ''' Fills each cached column field by looking the column up by name in the table's column
        ''' collection. A name with no matching column yields Nothing, and any later row access
        ''' through that field then fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldSubOperationID = MyBase.Columns(clsDbSubOperation.FieldNamefldSubOperationID)
            Me.m_dcfldSubOperationDate = MyBase.Columns(clsDbSubOperation.FieldNamefldSubOperationDate)
            Me.m_dcfldSubOperationWeight = MyBase.Columns(clsDbSubOperation.FieldNamefldSubOperationWeight)
            Me.m_dcfldOperatorCode = MyBase.Columns(clsDbSubOperation.FieldNamefldOperatorCode)
            Me.m_dcfldProductTypeID = MyBase.Columns(clsDbSubOperation.FieldNamefldProductTypeID)
            Me.m_dcfldSubOperationTransactionID = MyBase.Columns(clsDbSubOperation.FieldNamefldSubOperationTransactionID)
            Me.m_dcfldSubOperationKillNumber = MyBase.Columns(clsDbSubOperation.FieldNamefldSubOperationKillNumber)
            Me.m_dcfldSubOperationProductEAN = MyBase.Columns(clsDbSubOperation.FieldNamefldSubOperationProductEAN)
            Me.m_dcfldSubOperationProcessed = MyBase.Columns(clsDbSubOperation.FieldNamefldSubOperationProcessed)
            Me.m_dcfldSubOperationCount = MyBase.Columns(clsDbSubOperation.FieldNamefldSubOperationCount)
            Me.m_dcfldSubOperationExported = MyBase.Columns(clsDbSubOperation.FieldNamefldSubOperationExported)
            Me.m_dcfldSubOperationProductCode = MyBase.Columns(clsDbSubOperation.FieldNamefldSubOperationProductCode)
            Me.m_dcSubOperationMachineName = MyBase.Columns(clsDbSubOperation.FieldNameSubOperationMachineName)
        End Sub
        
        ''' <summary>
        ''' Creates the thirteen columns and adds them in the order that AddSubOperationRow's value
        ''' array relies on. Element mapping writes each column as a child element when the table is
        ''' serialized to XML.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldSubOperationID = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNamefldSubOperationID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            ' The first five columns (ID, date, weight, operator code, product type ID) reject
            ' DBNull, so their row getters need no null handling.
            Me.m_dcfldSubOperationID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSubOperationID)

            Me.m_dcfldSubOperationDate = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNamefldSubOperationDate, GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSubOperationDate.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSubOperationDate)

            Me.m_dcfldSubOperationWeight = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNamefldSubOperationWeight, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSubOperationWeight.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldSubOperationWeight)

            Me.m_dcfldOperatorCode = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNamefldOperatorCode, GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldOperatorCode.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldOperatorCode)

            Me.m_dcfldProductTypeID = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNamefldProductTypeID, GetType(Int32), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProductTypeID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcfldProductTypeID)

            Me.m_dcfldSubOperationTransactionID = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNamefldSubOperationTransactionID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            ' From here on, every column accepts DBNull; each has matching Is...Null and
            ' Set...Null methods on the row, and its getter reports a null value with a
            ' StrongTypingException.
            Me.m_dcfldSubOperationTransactionID.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcfldSubOperationTransactionID)

            Me.m_dcfldSubOperationKillNumber = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNamefldSubOperationKillNumber, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSubOperationKillNumber.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcfldSubOperationKillNumber)

            Me.m_dcfldSubOperationProductEAN = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNamefldSubOperationProductEAN, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSubOperationProductEAN.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcfldSubOperationProductEAN)

            Me.m_dcfldSubOperationProcessed = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNamefldSubOperationProcessed, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSubOperationProcessed.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcfldSubOperationProcessed)

            Me.m_dcfldSubOperationCount = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNamefldSubOperationCount, GetType(Int32), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSubOperationCount.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcfldSubOperationCount)

            Me.m_dcfldSubOperationExported = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNamefldSubOperationExported, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSubOperationExported.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcfldSubOperationExported)

            Me.m_dcfldSubOperationProductCode = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNamefldSubOperationProductCode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldSubOperationProductCode.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcfldSubOperationProductCode)

            Me.m_dcSubOperationMachineName = New Global.System.Data.DataColumn(clsDbSubOperation.FieldNameSubOperationMachineName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcSubOperationMachineName.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcSubOperationMachineName)
        End Sub
        
        ''' <summary>
        ''' Returns a detached row carrying this table's schema; it is not part of Rows until passed
        ''' to AddSubOperationRow.
        ''' </summary>
        Public Function NewSubOperationRow() As clsDrSubOperation
            Return CType(Me.NewRow, clsDrSubOperation)
        End Function
        
        ''' <summary>
        ''' Called by the base whenever a row is needed, which is why every row in this table, and
        ''' every row handed to the typed events, is a clsDrSubOperation.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrSubOperation(builder)
        End Function
        
        ''' <summary>
        ''' Tells the base which row class this table holds, so base code that needs the row type
        ''' uses the typed one.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrSubOperation)
        End Function
        
        ''' <summary>
        ''' The base handlers run first, so plain RowChanged subscribers see the change before typed
        ''' subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' Skips building event arguments when nobody has subscribed; the hidden backing field
            ' of a VB event is Nothing until a handler is attached.
            If (Not (Me.SubOperationRowChangedEvent) Is Nothing) Then
                RaiseEvent SubOperationRowChanged(Me, New clsDtSubOperationRowChangeEventArgs(CType(e.Row, clsDrSubOperation), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the pre-change notification in the same way, with e.Action telling whether the
        ''' row is being added, changed, committed or rolled back.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SubOperationRowChangingEvent) Is Nothing) Then
                RaiseEvent SubOperationRowChanging(Me, New clsDtSubOperationRowChangeEventArgs(CType(e.Row, clsDrSubOperation), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Runs after the row is marked deleted; the typed row passed on is the same object, now in
        ''' the Deleted state.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SubOperationRowDeletedEvent) Is Nothing) Then
                RaiseEvent SubOperationRowDeleted(Me, New clsDtSubOperationRowChangeEventArgs(CType(e.Row, clsDrSubOperation), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Runs before the deletion is applied, so this is the last point where handlers can read
        ''' the row's current values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SubOperationRowDeletingEvent) Is Nothing) Then
                RaiseEvent SubOperationRowDeleting(Me, New clsDtSubOperationRowChangeEventArgs(CType(e.Row, clsDrSubOperation), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes the row from the collection entirely, so it is discarded and not kept as a
        ''' pending deletion; the deleting and deleted events still fire.
        ''' </summary>
        Public Sub RemoveSubOperationRow(ByVal row As clsDrSubOperation)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Handler shape shared by all the typed row events, receiving the typed event arguments.
        ''' </summary>
        Public Delegate Sub SubOperationRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtSubOperationRowChangeEventArgs)
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrSubOperation
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' The owning typed table, captured once at construction; every property reads its column
        ''' objects from here.
        ''' </summary>
        Private m_dtSubOperation As clsDtSubOperation
        
        ''' <summary>
        ''' Only reached through NewRowFromBuilder; the base constructor binds the row to its table
        ''' before the next line reads it.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The cast holds because only this table's NewRowFromBuilder constructs these rows.
            Me.m_dtSubOperation = CType(Me.Table, clsDtSubOperation)
        End Sub
        
        ''' <summary>
        ''' Reads and writes go through the cached column object, not a name lookup. Reading a row
        ''' not yet filled throws InvalidCastException, since the stored DBNull cannot convert to
        ''' Long.
        ''' </summary>
        Public Property fldSubOperationID() As Long
            Get
                Return CType(Me(Me.m_dtSubOperation.fldSubOperationIDColumn),Long)
            End Get
            Set
                Me(Me.m_dtSubOperation.fldSubOperationIDColumn) = value
            End Set
        End Property
        
        Public Property fldSubOperationDate() As Date
            Get
                Return CType(Me(Me.m_dtSubOperation.fldSubOperationDateColumn),Date)
            End Get
            Set
                Me(Me.m_dtSubOperation.fldSubOperationDateColumn) = value
            End Set
        End Property
        
        Public Property fldSubOperationWeight() As Decimal
            Get
                Return CType(Me(Me.m_dtSubOperation.fldSubOperationWeightColumn),Decimal)
            End Get
            Set
                Me(Me.m_dtSubOperation.fldSubOperationWeightColumn) = value
            End Set
        End Property
        
        Public Property fldOperatorCode() As Short
            Get
                Return CType(Me(Me.m_dtSubOperation.fldOperatorCodeColumn),Short)
            End Get
            Set
                Me(Me.m_dtSubOperation.fldOperatorCodeColumn) = value
            End Set
        End Property
        
        Public Property fldProductTypeID() As Integer
            Get
                Return CType(Me(Me.m_dtSubOperation.fldProductTypeIDColumn),Integer)
            End Get
            Set
                Me(Me.m_dtSubOperation.fldProductTypeIDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nullable column: check IsfldSubOperationTransactionIDNull before reading. To store a
        ''' null, use SetfldSubOperationTransactionIDNull, because a Long value cannot carry DBNull.
        ''' </summary>
        Public Property fldSubOperationTransactionID() As Long
            Get
                ' Converting DBNull to Long raises InvalidCastException, which is rethrown below
                ' as a StrongTypingException naming the column, with the original as its inner
                ' exception.
                Try 
                    Return CType(Me(Me.m_dtSubOperation.fldSubOperationTransactionIDColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldSubOperationTransactionID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSubOperation.fldSubOperationTransactionIDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns True when the column holds DBNull, whether it was never set or was cleared with
        ''' the setter below.
        ''' </summary>
        Public Function IsfldSubOperationTransactionIDNull() As Boolean
            Return Me.IsNull(Me.m_dtSubOperation.fldSubOperationTransactionIDColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull, which the column allows because AllowDBNull is true for it.
        ''' </summary>
        Public Sub SetfldSubOperationTransactionIDNull()
            Me(Me.m_dtSubOperation.fldSubOperationTransactionIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Follows the same null pattern as the transaction ID: read only after
        ''' IsfldSubOperationKillNumberNull returns False.
        ''' </summary>
        Public Property fldSubOperationKillNumber() As Long
            Get
                Try 
                    Return CType(Me(Me.m_dtSubOperation.fldSubOperationKillNumberColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldSubOperationKillNumber' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSubOperation.fldSubOperationKillNumberColumn) = value
            End Set
        End Property
        
        Public Function IsfldSubOperationKillNumberNull() As Boolean
            Return Me.IsNull(Me.m_dtSubOperation.fldSubOperationKillNumberColumn)
        End Function
        
        Public Sub SetfldSubOperationKillNumberNull()
            Me(Me.m_dtSubOperation.fldSubOperationKillNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Another nullable Long column with the same pattern; the error message is split across
        ''' two source lines but forms one string.
        ''' </summary>
        Public Property fldSubOperationProductEAN() As Long
            Get
                Try 
                    Return CType(Me(Me.m_dtSubOperation.fldSubOperationProductEANColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldSubOperationProductEAN' in table 'dtDataTable' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSubOperation.fldSubOperationProductEANColumn) = value
            End Set
        End Property
        
        Public Function IsfldSubOperationProductEANNull() As Boolean
            Return Me.IsNull(Me.m_dtSubOperation.fldSubOperationProductEANColumn)
        End Function
        
        Public Sub SetfldSubOperationProductEANNull()
            Me(Me.m_dtSubOperation.fldSubOperationProductEANColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A null here is a third state beside True and False, so callers must test
        ''' IsfldSubOperationProcessedNull before reading rather than treating null as False.
        ''' </summary>
        Public Property fldSubOperationProcessed() As Boolean
            Get
                Try 
                    Return CType(Me(Me.m_dtSubOperation.fldSubOperationProcessedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldSubOperationProcessed' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSubOperation.fldSubOperationProcessedColumn) = value
            End Set
        End Property
        
        Public Function IsfldSubOperationProcessedNull() As Boolean
            Return Me.IsNull(Me.m_dtSubOperation.fldSubOperationProcessedColumn)
        End Function
        
        Public Sub SetfldSubOperationProcessedNull()
            Me(Me.m_dtSubOperation.fldSubOperationProcessedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property fldSubOperationCount() As Integer
            Get
                Try 
                    Return CType(Me(Me.m_dtSubOperation.fldSubOperationCountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldSubOperationCount' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSubOperation.fldSubOperationCountColumn) = value
            End Set
        End Property
        
        Public Function IsfldSubOperationCountNull() As Boolean
            Return Me.IsNull(Me.m_dtSubOperation.fldSubOperationCountColumn)
        End Function
        
        Public Sub SetfldSubOperationCountNull()
            Me(Me.m_dtSubOperation.fldSubOperationCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same three-state pattern as the processed flag: check for null first.
        ''' </summary>
        Public Property fldSubOperationExported() As Boolean
            Get
                Try 
                    Return CType(Me(Me.m_dtSubOperation.fldSubOperationExportedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldSubOperationExported' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSubOperation.fldSubOperationExportedColumn) = value
            End Set
        End Property
        
        Public Function IsfldSubOperationExportedNull() As Boolean
            Return Me.IsNull(Me.m_dtSubOperation.fldSubOperationExportedColumn)
        End Function
        
        Public Sub SetfldSubOperationExportedNull()
            Me(Me.m_dtSubOperation.fldSubOperationExportedColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Even though String can hold Nothing, a DBNull value still fails the conversion, so this
        ''' getter throws instead of returning Nothing; use IsfldSubOperationProductCodeNull first.
        ''' </summary>
        Public Property fldSubOperationProductCode() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtSubOperation.fldSubOperationProductCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldSubOperationProductCode' in table 'dtDataTable' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSubOperation.fldSubOperationProductCodeColumn) = value
            End Set
        End Property
        
        Public Function IsfldSubOperationProductCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtSubOperation.fldSubOperationProductCodeColumn)
        End Function
        
        Public Sub SetfldSubOperationProductCodeNull()
            Me(Me.m_dtSubOperation.fldSubOperationProductCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same rule as the product code: a null machine name makes the getter throw, so test with
        ''' IsSubOperationMachineNameNull before reading.
        ''' </summary>
        Public Property SubOperationMachineName() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtSubOperation.SubOperationMachineNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SubOperationMachineName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtSubOperation.SubOperationMachineNameColumn) = value
            End Set
        End Property
        
        Public Function IsSubOperationMachineNameNull() As Boolean
            Return Me.IsNull(Me.m_dtSubOperation.SubOperationMachineNameColumn)
        End Function
        
        Public Sub SetSubOperationMachineNameNull()
            Me(Me.m_dtSubOperation.SubOperationMachineNameColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtSubOperationRowChangeEventArgs
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Set once in the constructor and exposed read-only, so a handler cannot swap the row it
        ''' was given.
        ''' </summary>
        Private eventRow As clsDrSubOperation
        
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Created by the table's row hooks with the row cast to the typed class and the base
        ''' event's action passed through.
        ''' </summary>
        Public Sub New(ByVal row As clsDrSubOperation, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        ''' <summary>
        ''' The row the event concerns; in a deleted notification it is in the Deleted state and its
        ''' current values cannot be read.
        ''' </summary>
        Public ReadOnly Property Row() As clsDrSubOperation
            Get
                Return Me.eventRow
            End Get
        End Property
        
        ''' <summary>
        ''' Says what happened to the row, for example Add, Change, Delete or Commit, copied
        ''' unchanged from the base event.
        ''' </summary>
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
        
    End Class
    
End Class
