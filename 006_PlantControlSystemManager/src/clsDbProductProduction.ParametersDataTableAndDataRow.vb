' Builds SQL parameters for the nullable production columns, and defines a strongly typed
' DataTable, DataRow and event-args trio for product production records. The table creates its
' nine columns in InitClass and caches them in private fields. Clone and deserialization rebuild
' those fields by name through InitVars. Rows are created through NewRowFromBuilder, so each row
' keeps a typed reference to its table and reads every column through that table's cached
' DataColumn fields. The table's OnRow* overrides pass each base DataTable row event on as a typed
' event carrying the row and its DataRowAction.
Partial Friend NotInheritable Class clsDbProductProduction

    ''' <summary>
    ''' Target quantity parameter. The function name acts as the return variable, so the configured
    ''' parameter is what the caller receives. Nothing becomes DBNull.Value so the command sends SQL
    ''' NULL rather than an unset value. For example, 12.5 is stored as 12.5 with type Money.
    ''' </summary>
    Friend Shared Function ParamfldProductProductionTargetQTY(ByVal decfldProductProductionTargetQTY As Nullable(Of Decimal)) As SqlClient.SqlParameter
        ParamfldProductProductionTargetQTY = New SqlClient.SqlParameter
        ParamfldProductProductionTargetQTY.ParameterName = "@fldProductProductionTargetQTY"
        ParamfldProductProductionTargetQTY.SqlDbType = SqlDbType.Money

        ' Is Nothing on a Nullable(Of Decimal) is true exactly when HasValue is False.
        If decfldProductProductionTargetQTY Is Nothing Then
            ParamfldProductProductionTargetQTY.Value = DBNull.Value
        Else
            ParamfldProductProductionTargetQTY.Value = decfldProductProductionTargetQTY
        End If
    End Function

    ''' <summary>
    ''' Same Nothing-to-DBNull pattern as the target quantity parameter, bound to the target weight
    ''' column and also typed as Money.
    ''' </summary>
    Friend Shared Function ParamfldProductProductionTargetWGT(ByVal decfldProductProductionTargetWGT As Nullable(Of Decimal)) As SqlClient.SqlParameter
        ParamfldProductProductionTargetWGT = New SqlClient.SqlParameter
        ParamfldProductProductionTargetWGT.ParameterName = "@fldProductProductionTargetWGT"
        ParamfldProductProductionTargetWGT.SqlDbType = SqlDbType.Money

        If decfldProductProductionTargetWGT Is Nothing Then
            ParamfldProductProductionTargetWGT.Value = DBNull.Value
        Else
            ParamfldProductProductionTargetWGT.Value = decfldProductProductionTargetWGT
        End If
    End Function

    ''' <summary>
    ''' Same Nothing-to-DBNull pattern, applied to the picked amount and sent as Money.
    ''' </summary>
    Friend Shared Function ParamfldProductProductionPicked(ByVal decfldProductProductionPicked As Nullable(Of Decimal)) As SqlClient.SqlParameter
        ParamfldProductProductionPicked = New SqlClient.SqlParameter
        ParamfldProductProductionPicked.ParameterName = "@fldProductProductionPicked"
        ParamfldProductProductionPicked.SqlDbType = SqlDbType.Money

        If decfldProductProductionPicked Is Nothing Then
            ParamfldProductProductionPicked.Value = DBNull.Value
        Else
            ParamfldProductProductionPicked.Value = decfldProductProductionPicked
        End If
    End Function

    ''' <summary>
    ''' Integer variant of the pattern, typed as SqlDbType.Int. A config code of Nothing is sent as
    ''' DBNull.Value, while 0 is sent as the number 0.
    ''' </summary>
    Friend Shared Function ParamfldProductProductionConfigCode(ByVal intfldProductProductionConfigCode As Nullable(Of Integer)) As SqlClient.SqlParameter
        ParamfldProductProductionConfigCode = New SqlClient.SqlParameter
        ParamfldProductProductionConfigCode.ParameterName = "@fldProductProductionConfigCode"
        ParamfldProductProductionConfigCode.SqlDbType = SqlDbType.Int

        If intfldProductProductionConfigCode Is Nothing Then
            ParamfldProductProductionConfigCode.Value = DBNull.Value
        Else
            ParamfldProductProductionConfigCode.Value = intfldProductProductionConfigCode
        End If
    End Function

    ''' <summary>
    ''' Typed table whose rows are clsDrProductProduction. Every row accessor depends on the column
    ''' fields below being set, either by InitClass for a new table or by InitVars after Clone or
    ''' deserialization.
    ''' </summary>
    Friend Class clsDtProductProduction
        Inherits TypedTableBase(Of clsDrProductProduction)

        ''' <summary>
        ''' Cached column references. The row properties read and write through these fields, so
        ''' they must point at columns that belong to this table instance.
        ''' </summary>
        Private m_dcfldProductCode As DataColumn
        Private m_dcfldProductProductionMachine As DataColumn
        Private m_dcfldProductProductionPackedQTY As DataColumn
        Private m_dcfldProductProductionPackedWeight As DataColumn
        Private m_dcfldProductProductionPackets As DataColumn
        Private m_dcfldProductProductionTargetQTY As DataColumn
        Private m_dcfldProductProductionTargetWGT As DataColumn
        Private m_dcfldProductProductionPicked As DataColumn
        Private m_dcfldProductProductionConfigCode As DataColumn


        ''' <summary>
        ''' BeginInit and EndInit bracket InitClass, so the DataTable defers its init-time
        ''' processing until all nine columns have been added.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "ProductProduction"
            Me.BeginInit()
            Call InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies CaseSensitive, Locale and Namespace only where they differ from the source's
        ''' DataSet, so inherited values are not pinned. The source table must belong to a DataSet,
        ''' because table.DataSet is dereferenced here. This constructor adds no columns and does
        ''' not call InitVars.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the schema from the serialized data. InitVars then rebinds
        ''' the cached fields to the restored columns by name, because they are not restored
        ''' directly.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Call InitVars()
        End Sub

        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return m_dcfldProductCode
            End Get
        End Property

        Public ReadOnly Property fldProductProductionMachineColumn() As DataColumn
            Get
                Return m_dcfldProductProductionMachine
            End Get
        End Property

        Public ReadOnly Property fldProductProductionPackedQTYColumn() As DataColumn
            Get
                Return m_dcfldProductProductionPackedQTY
            End Get
        End Property

        Public ReadOnly Property fldProductProductionPackedWeightColumn() As DataColumn
            Get
                Return m_dcfldProductProductionPackedWeight
            End Get
        End Property

        Public ReadOnly Property fldProductProductionPacketsColumn() As DataColumn
            Get
                Return m_dcfldProductProductionPackets
            End Get
        End Property

        Public ReadOnly Property fldProductProductionTargetQTYColumn() As DataColumn
            Get
                Return m_dcfldProductProductionTargetQTY
            End Get
        End Property

        Public ReadOnly Property fldProductProductionTargetWGTColumn() As DataColumn
            Get
                Return m_dcfldProductProductionTargetWGT
            End Get
        End Property

        Public ReadOnly Property fldProductProductionPickedColumn() As DataColumn
            Get
                Return m_dcfldProductProductionPicked
            End Get
        End Property

        Public ReadOnly Property fldProductProductionConfigCodeColumn() As DataColumn
            Get
                Return m_dcfldProductProductionConfigCode
            End Get
        End Property

        ''' <summary>
        ''' Rows.Count includes rows marked Deleted that have not yet been accepted, so this total
        ''' can exceed the number of live rows.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the given position to the typed row. An index outside 0 to Count-1
        ''' throws from the Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDbProductProduction.clsDrProductProduction
            Get
                Return CType(Me.Rows(index), clsDbProductProduction.clsDrProductProduction)
            End Get
        End Property

        ''' <summary>
        ''' Typed versions of the DataTable row events. They are raised only from the OnRow*
        ''' overrides below.
        ''' </summary>
        Public Event ProductProductionRowChanging As ProductProductionRowChangeEventHandler
        Public Event ProductProductionRowChanged As ProductProductionRowChangeEventHandler
        Public Event ProductProductionRowDeleting As ProductProductionRowChangeEventHandler
        Public Event ProductProductionRowDeleted As ProductProductionRowChangeEventHandler

        ''' <summary>
        ''' DataRowCollection.Add rejects a row that already belongs to a table. Build the row with
        ''' NewProductProductionRow first.
        ''' </summary>
        Public Overloads Sub AddProductProductionRow(ByVal row As clsDrProductProduction)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The array order must match the column order set by InitClass: code, machine, packed
        ''' quantity, packed weight, packets, target quantity, target weight, picked, config code.
        ''' For example, ("P1","M2",10,5.5,2,10,5.5,0,3) fills those nine columns in turn. Because
        ''' every parameter is non-nullable, this overload cannot store DBNull. For that, use
        ''' NewProductProductionRow and the SetXNull methods.
        ''' </summary>
        Public Overloads Function AddProductProductionRow(ByVal fldProductCode As String, ByVal fldProductProductionMachine As String, ByVal fldProductProductionPackedQTY As Decimal, ByVal fldProductProductionPackedWeight As Decimal, ByVal fldProductProductionPackets As Decimal, ByVal fldProductProductionTargetQTY As Decimal, ByVal fldProductProductionTargetWGT As Decimal, ByVal fldProductProductionPicked As Decimal, ByVal fldProductProductionConfigCode As Integer) As clsDrProductProduction
            Dim rowProductProductionRow As clsDrProductProduction = CType(Me.NewRow, clsDrProductProduction)
            Dim columnValuesArray() As Object = New Object() {fldProductCode, fldProductProductionMachine, fldProductProductionPackedQTY, fldProductProductionPackedWeight, fldProductProductionPackets, fldProductProductionTargetQTY, fldProductProductionTargetWGT, fldProductProductionPicked, fldProductProductionConfigCode}
            rowProductProductionRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowProductProductionRow)
            Return rowProductProductionRow
        End Function

        ''' <summary>
        ''' MyBase.Clone copies the schema into a fresh instance from CreateInstance. The
        ''' parameterless constructor runs InitClass on that instance, and InitVars then rebinds the
        ''' cached fields to the columns the clone ends up holding.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtProductProduction = CType(MyBase.Clone, clsDtProductProduction)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Makes the base Clone and Copy produce this typed class instead of a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtProductProduction()
        End Function

        ''' <summary>
        ''' Looks up each column by its field-name constant. The Columns indexer returns Nothing for
        ''' a name that is not present, which leaves that cached field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldProductCode = MyBase.Columns(FieldNamefldProductCode)
            m_dcfldProductProductionMachine = MyBase.Columns(FieldNamefldProductProductionMachine)
            m_dcfldProductProductionPackedQTY = MyBase.Columns(FieldNamefldProductProductionPackedQTY)
            m_dcfldProductProductionPackedWeight = MyBase.Columns(FieldNamefldProductProductionPackedWeight)
            m_dcfldProductProductionPackets = MyBase.Columns(FieldNamefldProductProductionPackets)
            m_dcfldProductProductionTargetQTY = MyBase.Columns(FieldNamefldProductProductionTargetQTY)
            m_dcfldProductProductionTargetWGT = MyBase.Columns(FieldNamefldProductProductionTargetWGT)
            m_dcfldProductProductionPicked = MyBase.Columns(FieldNamefldProductProductionPicked)
            m_dcfldProductProductionConfigCode = MyBase.Columns(FieldNamefldProductProductionConfigCode)
        End Sub

        ''' <summary>
        ''' Defines the schema. Product code and machine are required strings with AllowDBNull
        ''' False. The six decimals and the integer config code accept DBNull. The order of the Add
        ''' calls sets the ItemArray positions.
        ''' </summary>
        Private Sub InitClass()

            m_dcfldProductCode = New DataColumn(FieldNamefldProductCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductCode.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductCode)

            m_dcfldProductProductionMachine = New DataColumn(FieldNamefldProductProductionMachine, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldProductProductionMachine.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldProductProductionMachine)

            m_dcfldProductProductionPackedQTY = New DataColumn(FieldNamefldProductProductionPackedQTY, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductProductionPackedQTY.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldProductProductionPackedQTY)

            m_dcfldProductProductionPackedWeight = New DataColumn(FieldNamefldProductProductionPackedWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductProductionPackedWeight.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldProductProductionPackedWeight)

            m_dcfldProductProductionPackets = New DataColumn(FieldNamefldProductProductionPackets, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductProductionPackets.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldProductProductionPackets)

            m_dcfldProductProductionTargetQTY = New DataColumn(FieldNamefldProductProductionTargetQTY, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductProductionTargetQTY.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldProductProductionTargetQTY)

            m_dcfldProductProductionTargetWGT = New DataColumn(FieldNamefldProductProductionTargetWGT, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductProductionTargetWGT.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldProductProductionTargetWGT)

            m_dcfldProductProductionPicked = New DataColumn(FieldNamefldProductProductionPicked, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldProductProductionPicked.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldProductProductionPicked)

            m_dcfldProductProductionConfigCode = New DataColumn(FieldNamefldProductProductionConfigCode, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldProductProductionConfigCode.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldProductProductionConfigCode)
        End Sub

        ''' <summary>
        ''' NewRow calls NewRowFromBuilder, so the cast always succeeds. The row is detached until
        ''' it is passed to AddProductProductionRow.
        ''' </summary>
        Public Function NewProductProductionRow() As clsDrProductProduction
            Return CType(Me.NewRow, clsDrProductProduction)
        End Function

        ''' <summary>
        ''' This is the hook through which the DataTable creates rows of the typed class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrProductProduction(builder)
        End Function

        ''' <summary>
        ''' Tells the base DataTable which row type to use when it builds row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrProductProduction)
        End Function

        ''' <summary>
        ''' The base call runs first, so plain DataTable.RowChanged handlers fire before the typed
        ''' event. ProductProductionRowChangedEvent is the compiler-created backing field for the
        ''' event, and checking it for Nothing skips allocating the args when there are no
        ''' subscribers.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ProductProductionRowChangedEvent) Is Nothing) Then
                RaiseEvent ProductProductionRowChanged(Me, New clsDtProductProductionRowChangeEventArgs(CType(e.Row, clsDrProductProduction), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same ordering as OnRowChanged. An exception thrown by a typed RowChanging handler
        ''' propagates and aborts the pending change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ProductProductionRowChangingEvent) Is Nothing) Then
                RaiseEvent ProductProductionRowChanging(Me, New clsDtProductProductionRowChangeEventArgs(CType(e.Row, clsDrProductProduction), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after a row is marked Deleted. Its column values can then be read only through a
        ''' DataRowVersion.Original lookup.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ProductProductionRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProductProductionRowDeleted(Me, New clsDtProductProductionRowChangeEventArgs(CType(e.Row, clsDrProductProduction), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the row is marked Deleted, while its current values are still readable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ProductProductionRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProductProductionRowDeleting(Me, New clsDtProductProductionRowChangeEventArgs(CType(e.Row, clsDrProductProduction), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row immediately instead of marking it Deleted, so a later
        ''' adapter update sees no delete for it.
        ''' </summary>
        Public Sub RemoveProductProductionRow(ByVal row As clsDrProductProduction)
            Me.Rows.Remove(row)
        End Sub


        ''' <summary>
        ''' Handler signature shared by the four typed row events.
        ''' </summary>
        Public Delegate Sub ProductProductionRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProductProductionRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row. Each accessor reads through its table's cached column fields.
    ''' </summary>
    Friend Class clsDrProductProduction
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Set once in the constructor from Me.Table, so it always refers to the table that built
        ''' this row.
        ''' </summary>
        Private m_dtProductProduction As clsDtProductProduction

        ''' <summary>
        ''' The DataRowBuilder already links the row to its table, so Me.Table is valid here and can
        ''' be cast to the typed table.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtProductProduction = CType(Me.Table, clsDtProductProduction)
        End Sub

        ''' <summary>
        ''' The getter has no DBNull guard. The column disallows DBNull, so a row added to the table
        ''' holds a string here.
        ''' </summary>
        Public Property fldProductCode() As String
            Get
                Return CType(Me(m_dtProductProduction.fldProductCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtProductProduction.fldProductCodeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Required machine string, read and written directly in the same way as the product code.
        ''' </summary>
        Public Property fldProductProductionMachine() As String
            Get
                Return CType(Me(m_dtProductProduction.fldProductProductionMachineColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtProductProduction.fldProductProductionMachineColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Casting DBNull.Value to Decimal throws InvalidCastException. The getter rethrows that as
        ''' a StrongTypingException with the original as its inner exception. Call
        ''' IsfldProductProductionPackedQTYNull before reading.
        ''' </summary>
        Public Property fldProductProductionPackedQTY() As Decimal
            Get
                Try
                    Return CType(Me(m_dtProductProduction.fldProductProductionPackedQTYColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductProductionPackedQTY' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtProductProduction.fldProductProductionPackedQTYColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Wraps DataRow.IsNull for this column. Callers use it before the getter to avoid the
        ''' StrongTypingException.
        ''' </summary>
        Public Function IsfldProductProductionPackedQTYNull() As Boolean
            Return Me.IsNull(m_dtProductProduction.fldProductProductionPackedQTYColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull in the column, which is the only way this class provides to clear a value
        ''' that AddProductProductionRow has set.
        ''' </summary>
        Public Sub SetfldProductProductionPackedQTYNull()
            Me(m_dtProductProduction.fldProductProductionPackedQTYColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same DBNull-to-StrongTypingException rule as the packed quantity. Check
        ''' IsfldProductProductionPackedWeightNull first.
        ''' </summary>
        Public Property fldProductProductionPackedWeight() As Decimal
            Get
                Try
                    Return CType(Me(m_dtProductProduction.fldProductProductionPackedWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductProductionPackedWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtProductProduction.fldProductProductionPackedWeightColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' True when the packed weight holds DBNull, including a freshly created row that has not
        ''' been assigned a value.
        ''' </summary>
        Public Function IsfldProductProductionPackedWeightNull() As Boolean
            Return Me.IsNull(m_dtProductProduction.fldProductProductionPackedWeightColumn)
        End Function

        ''' <summary>
        ''' Clears the packed weight to DBNull. The column allows DBNull, so this does not violate a
        ''' constraint.
        ''' </summary>
        Public Sub SetfldProductProductionPackedWeightNull()
            Me(m_dtProductProduction.fldProductProductionPackedWeightColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The packet count is stored as Decimal, not Integer, and throws StrongTypingException
        ''' when the value is DBNull.
        ''' </summary>
        Public Property fldProductProductionPackets() As Decimal
            Get
                Try
                    Return CType(Me(m_dtProductProduction.fldProductProductionPacketsColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductProductionPackets' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtProductProduction.fldProductProductionPacketsColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Check this before reading fldProductProductionPackets.
        ''' </summary>
        Public Function IsfldProductProductionPacketsNull() As Boolean
            Return Me.IsNull(m_dtProductProduction.fldProductProductionPacketsColumn)
        End Function

        ''' <summary>
        ''' Puts DBNull into the packets column.
        ''' </summary>
        Public Sub SetfldProductProductionPacketsNull()
            Me(m_dtProductProduction.fldProductProductionPacketsColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same guarded Decimal getter, for the target quantity that
        ''' ParamfldProductProductionTargetQTY sends as SQL Money.
        ''' </summary>
        Public Property fldProductProductionTargetQTY() As Decimal
            Get
                Try
                    Return CType(Me(m_dtProductProduction.fldProductProductionTargetQTYColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductProductionTargetQTY' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtProductProduction.fldProductProductionTargetQTYColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Null test for the target quantity column.
        ''' </summary>
        Public Function IsfldProductProductionTargetQTYNull() As Boolean
            Return Me.IsNull(m_dtProductProduction.fldProductProductionTargetQTYColumn)
        End Function

        ''' <summary>
        ''' Clears the target quantity. A parameter built from this value would need Nothing to send
        ''' SQL NULL.
        ''' </summary>
        Public Sub SetfldProductProductionTargetQTYNull()
            Me(m_dtProductProduction.fldProductProductionTargetQTYColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Guarded Decimal getter for the target weight. A DBNull value surfaces as a
        ''' StrongTypingException.
        ''' </summary>
        Public Property fldProductProductionTargetWGT() As Decimal
            Get
                Try
                    Return CType(Me(m_dtProductProduction.fldProductProductionTargetWGTColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductProductionTargetWGT' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtProductProduction.fldProductProductionTargetWGTColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Null test for the target weight column.
        ''' </summary>
        Public Function IsfldProductProductionTargetWGTNull() As Boolean
            Return Me.IsNull(m_dtProductProduction.fldProductProductionTargetWGTColumn)
        End Function

        ''' <summary>
        ''' Sets the target weight to DBNull.
        ''' </summary>
        Public Sub SetfldProductProductionTargetWGTNull()
            Me(m_dtProductProduction.fldProductProductionTargetWGTColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Guarded Decimal getter for the picked amount. It throws StrongTypingException when
        ''' DBNull is stored.
        ''' </summary>
        Public Property fldProductProductionPicked() As Decimal
            Get
                Try
                    Return CType(Me(m_dtProductProduction.fldProductProductionPickedColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductProductionPicked' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtProductProduction.fldProductProductionPickedColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Null test for the picked column.
        ''' </summary>
        Public Function IsfldProductProductionPickedNull() As Boolean
            Return Me.IsNull(m_dtProductProduction.fldProductProductionPickedColumn)
        End Function

        ''' <summary>
        ''' Sets the picked column to DBNull.
        ''' </summary>
        Public Sub SetfldProductProductionPickedNull()
            Me(m_dtProductProduction.fldProductProductionPickedColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer getter. CType of DBNull throws, and the getter rethrows that as a
        ''' StrongTypingException.
        ''' </summary>
        Public Property fldProductProductionConfigCode() As Integer
            Get
                Try
                    Return CType(Me(m_dtProductProduction.fldProductProductionConfigCodeColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductProductionConfigCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(m_dtProductProduction.fldProductProductionConfigCodeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Null test for the config code. Call it before reading the property.
        ''' </summary>
        Public Function IsfldProductProductionConfigCodeNull() As Boolean
            Return Me.IsNull(m_dtProductProduction.fldProductProductionConfigCodeColumn)
        End Function

        ''' <summary>
        ''' Sets the config code to DBNull.
        ''' </summary>
        Public Sub SetfldProductProductionConfigCodeNull()
            Me(m_dtProductProduction.fldProductProductionConfigCodeColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction taken from the DataTable event.
    ''' </summary>
    Friend Class clsDtProductProductionRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsDbProductProduction.clsDrProductProduction
        Private eventAction As System.Data.DataRowAction

        ''' <summary>
        ''' Stores the values unchanged. The Row and Action properties only return them.
        ''' </summary>
        Public Sub New(ByVal row As clsDbProductProduction.clsDrProductProduction, ByVal action As System.Data.DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDbProductProduction.clsDrProductProduction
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
