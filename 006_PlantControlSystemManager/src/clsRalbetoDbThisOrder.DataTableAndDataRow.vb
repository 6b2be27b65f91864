' Gives typed access to a single order table of 37 nullable columns: 36 columns in groups of four,
' each an Int32 quantity, a String comment, an Int32 half quantity and a String half comment, plus
' a final String plucodes column. InitClass builds the columns in a fixed order, and InitVars
' caches references to them by name. NewRowFromBuilder makes every row a clsRalbetoDrThisOrder,
' and the row events are raised again as typed events. Each row property reads and writes its
' column through the owning table's column properties. Reading a DBNull value throws
' StrongTypingException, so callers test with the matching Is...Null function first and clear a
' value with Set...Null.
Partial Friend NotInheritable Class clsRalbetoDbThisOrder

    Partial Friend Class clsRalbetoDtThisOrder
        Inherits TypedTableBase(Of clsRalbetoDrThisOrder)

#Region " Methods "

        ''' <summary>
        ''' Builds a new row, fills all 37 columns in one step and adds it to the table. The values
        ''' are set by position, not by name, so the argument order must match the column order
        ''' built in InitClass. The quantity parameters are Int32 and cannot carry DBNull. To leave
        ''' a quantity null, create the row with NewThisOrderRow, call the matching Set...Null, then
        ''' add it with Rows.Add.
        ''' </summary>
        Public Overloads Function AddThisOrderRow(ByVal bfqty As Int32, _
                    ByVal bfcomment As String, ByVal bfhalfqty As Int32, _
                    ByVal bfhalfcomment As String, ByVal tloinqty As Int32, _
                    ByVal tloincomment As String, ByVal tloinhalfqty As Int32, _
                    ByVal tloinhalfcomment As String, ByVal dsqty As Int32, _
                    ByVal dscomment As String, ByVal dshalfqty As Int32, _
                    ByVal dshalfcomment As String, ByVal wqty As Int32, _
                    ByVal wcomment As String, ByVal whalfqty As Int32, _
                    ByVal whalfcomment As String, ByVal saqty As Int32, _
                    ByVal sacomment As String, ByVal sahalfqty As Int32, _
                    ByVal sahalfcomment As String, ByVal thfqty As Int32, _
                    ByVal thfcomment As String, ByVal thfhalfqty As Int32, _
                    ByVal thfhalfcomment As String, ByVal dicedqty As Int32, _
                    ByVal dicedcomment As String, ByVal dicedhalfqty As Int32, _
                    ByVal dicehalfcomment As String, ByVal birdqty As Int32, _
                    ByVal birdcomment As String, ByVal birdhalfqty As Int32, _
                    ByVal birdhalfcomment As String, ByVal birdsqty As Int32, _
                    ByVal birdscomment As String, ByVal birdshalfqty As Int32, _
                    ByVal birdshalfcomment As String, ByVal plucodes As String) As clsRalbetoDrThisOrder
            ' NewRow goes through NewRowFromBuilder, so this cast holds. The row is detached until
            ' Rows.Add below.
            Dim rowclsRalbetoDrThisOrder As clsRalbetoDrThisOrder = CType(Me.NewRow, clsRalbetoDrThisOrder)
            ' Index 0 is bfqty, index 3 is bfhalfcomment, index 4 starts the tloin group, and
            ' index 36 is plucodes. Every group takes four slots in the order qty, comment,
            ' halfqty, halfcomment, matching InitClass. Swapping two entries puts an Int32 into a
            ' String column or the reverse. That either fails conversion or stores the value in
            ' the wrong field.
            Dim columnValuesArray() As Object = New Object() {bfqty, bfcomment, bfhalfqty, bfhalfcomment, tloinqty, tloincomment, tloinhalfqty, tloinhalfcomment, dsqty, dscomment, dshalfqty, dshalfcomment, wqty, wcomment, whalfqty, whalfcomment, saqty, sacomment, sahalfqty, sahalfcomment, thfqty, thfcomment, thfhalfqty, thfhalfcomment, dicedqty, dicedcomment, dicedhalfqty, dicehalfcomment, birdqty, birdcomment, birdhalfqty, birdhalfcomment, birdsqty, birdscomment, birdshalfqty, birdshalfcomment, plucodes}
            ' ItemArray assigns by column index. An array longer than the column count is rejected
            ' by DataRow, and each value is converted to its column's type.
            rowclsRalbetoDrThisOrder.ItemArray = columnValuesArray
            ' Adding the row attaches it and fires RowChanging and RowChanged with action Add.
            ' These pass through the overrides below, so typed handlers see the new row here. An
            ' exception raised by a handler reaches the caller and the row is not returned.
            Me.Rows.Add(rowclsRalbetoDrThisOrder)
            Return rowclsRalbetoDrThisOrder
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into an instance made by CreateInstance, which is why
        ''' this cast succeeds. InitVars then points the copy's cached column fields at the copy's
        ''' own columns by name. The copy's typed accessors therefore do not touch this table's
        ''' columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtThisOrder = CType(MyBase.Clone, clsRalbetoDtThisOrder)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The DataTable base calls this when it needs a fresh instance, for example during Clone.
        ''' Returning the subclass keeps the copy typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtThisOrder()
        End Function

        ''' <summary>
        ''' Sets each cached column field by looking up its name in the current column collection.
        ''' Call it only once the columns exist. A name that is not present yields Nothing from the
        ''' collection indexer, and any typed access through that field then fails. Clone relies on
        ''' this to rebind the fields after copying.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcbfqty = MyBase.Columns(FieldNamebfqty)
            Me.m_dcbfcomment = MyBase.Columns(FieldNamebfcomment)
            Me.m_dcbfhalfqty = MyBase.Columns(FieldNamebfhalfqty)
            Me.m_dcbfhalfcomment = MyBase.Columns(FieldNamebfhalfcomment)
            Me.m_dctloinqty = MyBase.Columns(FieldNametloinqty)
            Me.m_dctloincomment = MyBase.Columns(FieldNametloincomment)
            Me.m_dctloinhalfqty = MyBase.Columns(FieldNametloinhalfqty)
            Me.m_dctloinhalfcomment = MyBase.Columns(FieldNametloinhalfcomment)
            Me.m_dcdsqty = MyBase.Columns(FieldNamedsqty)
            Me.m_dcdscomment = MyBase.Columns(FieldNamedscomment)
            Me.m_dcdshalfqty = MyBase.Columns(FieldNamedshalfqty)
            Me.m_dcdshalfcomment = MyBase.Columns(FieldNamedshalfcomment)
            Me.m_dcwqty = MyBase.Columns(FieldNamewqty)
            Me.m_dcwcomment = MyBase.Columns(FieldNamewcomment)
            Me.m_dcwhalfqty = MyBase.Columns(FieldNamewhalfqty)
            Me.m_dcwhalfcomment = MyBase.Columns(FieldNamewhalfcomment)
            Me.m_dcsaqty = MyBase.Columns(FieldNamesaqty)
            Me.m_dcsacomment = MyBase.Columns(FieldNamesacomment)
            Me.m_dcsahalfqty = MyBase.Columns(FieldNamesahalfqty)
            Me.m_dcsahalfcomment = MyBase.Columns(FieldNamesahalfcomment)
            Me.m_dcthfqty = MyBase.Columns(FieldNamethfqty)
            Me.m_dcthfcomment = MyBase.Columns(FieldNamethfcomment)
            Me.m_dcthfhalfqty = MyBase.Columns(FieldNamethfhalfqty)
            Me.m_dcthfhalfcomment = MyBase.Columns(FieldNamethfhalfcomment)
            Me.m_dcdicedqty = MyBase.Columns(FieldNamedicedqty)
            Me.m_dcdicedcomment = MyBase.Columns(FieldNamedicedcomment)
            Me.m_dcdicedhalfqty = MyBase.Columns(FieldNamedicedhalfqty)
            Me.m_dcdicehalfcomment = MyBase.Columns(FieldNamedicehalfcomment)
            Me.m_dcbirdqty = MyBase.Columns(FieldNamebirdqty)
            Me.m_dcbirdcomment = MyBase.Columns(FieldNamebirdcomment)
            Me.m_dcbirdhalfqty = MyBase.Columns(FieldNamebirdhalfqty)
            Me.m_dcbirdhalfcomment = MyBase.Columns(FieldNamebirdhalfcomment)
            Me.m_dcbirdsqty = MyBase.Columns(FieldNamebirdsqty)
            Me.m_dcbirdscomment = MyBase.Columns(FieldNamebirdscomment)
            Me.m_dcbirdshalfqty = MyBase.Columns(FieldNamebirdshalfqty)
            Me.m_dcbirdshalfcomment = MyBase.Columns(FieldNamebirdshalfcomment)
            Me.m_dcplucodes = MyBase.Columns(FieldNameplucodes)
        End Sub

        ''' <summary>
        ''' Creates the schema. The order of the Add calls fixes each column's index, and
        ''' AddThisOrderRow depends on those indexes. Every column allows DBNull and uses Element
        ''' mapping, so each value is written as a child element when the table is serialized to
        ''' XML.
        ''' </summary>
        Private Sub InitClass()
            ' No default value is given, so a new row's quantity starts as DBNull. IsbfqtyNull
            ' returns True until a value is set.
            Me.m_dcbfqty = New DataColumn(FieldNamebfqty, GetType(Int32), Nothing, MappingType.Element)
            ' Allowing DBNull is what lets SetbfqtyNull and the other Set...Null methods store
            ' DBNull without a constraint error.
            Me.m_dcbfqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcbfqty)
            Me.m_dcbfcomment = New DataColumn(FieldNamebfcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcbfcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcbfcomment)
            Me.m_dcbfhalfqty = New DataColumn(FieldNamebfhalfqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcbfhalfqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcbfhalfqty)
            Me.m_dcbfhalfcomment = New DataColumn(FieldNamebfhalfcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcbfhalfcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcbfhalfcomment)
            Me.m_dctloinqty = New DataColumn(FieldNametloinqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dctloinqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dctloinqty)
            Me.m_dctloincomment = New DataColumn(FieldNametloincomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dctloincomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dctloincomment)
            Me.m_dctloinhalfqty = New DataColumn(FieldNametloinhalfqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dctloinhalfqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dctloinhalfqty)
            Me.m_dctloinhalfcomment = New DataColumn(FieldNametloinhalfcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dctloinhalfcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dctloinhalfcomment)
            ' The ds group uses the same qty, comment, halfqty, halfcomment pattern as bf and
            ' tloin and takes indexes 8 to 11.
            Me.m_dcdsqty = New DataColumn(FieldNamedsqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcdsqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcdsqty)
            Me.m_dcdscomment = New DataColumn(FieldNamedscomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcdscomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcdscomment)
            Me.m_dcdshalfqty = New DataColumn(FieldNamedshalfqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcdshalfqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcdshalfqty)
            Me.m_dcdshalfcomment = New DataColumn(FieldNamedshalfcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcdshalfcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcdshalfcomment)
            Me.m_dcwqty = New DataColumn(FieldNamewqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcwqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcwqty)
            Me.m_dcwcomment = New DataColumn(FieldNamewcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcwcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcwcomment)
            Me.m_dcwhalfqty = New DataColumn(FieldNamewhalfqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcwhalfqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcwhalfqty)
            Me.m_dcwhalfcomment = New DataColumn(FieldNamewhalfcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcwhalfcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcwhalfcomment)
            Me.m_dcsaqty = New DataColumn(FieldNamesaqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcsaqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcsaqty)
            Me.m_dcsacomment = New DataColumn(FieldNamesacomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcsacomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcsacomment)
            Me.m_dcsahalfqty = New DataColumn(FieldNamesahalfqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcsahalfqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcsahalfqty)
            Me.m_dcsahalfcomment = New DataColumn(FieldNamesahalfcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcsahalfcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcsahalfcomment)
            Me.m_dcthfqty = New DataColumn(FieldNamethfqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcthfqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcthfqty)
            Me.m_dcthfcomment = New DataColumn(FieldNamethfcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcthfcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcthfcomment)
            Me.m_dcthfhalfqty = New DataColumn(FieldNamethfhalfqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcthfhalfqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcthfhalfqty)
            Me.m_dcthfhalfcomment = New DataColumn(FieldNamethfhalfcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcthfhalfcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcthfhalfcomment)
            ' The diced group takes indexes 24 to 27. Its half comment column keeps the name
            ' dicehalfcomment everywhere, including the field, the parameter and the FieldName
            ' constant.
            Me.m_dcdicedqty = New DataColumn(FieldNamedicedqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcdicedqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcdicedqty)
            Me.m_dcdicedcomment = New DataColumn(FieldNamedicedcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcdicedcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcdicedcomment)
            Me.m_dcdicedhalfqty = New DataColumn(FieldNamedicedhalfqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcdicedhalfqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcdicedhalfqty)
            Me.m_dcdicehalfcomment = New DataColumn(FieldNamedicehalfcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcdicehalfcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcdicehalfcomment)
            Me.m_dcbirdqty = New DataColumn(FieldNamebirdqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcbirdqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcbirdqty)
            Me.m_dcbirdcomment = New DataColumn(FieldNamebirdcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcbirdcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcbirdcomment)
            Me.m_dcbirdhalfqty = New DataColumn(FieldNamebirdhalfqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcbirdhalfqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcbirdhalfqty)
            Me.m_dcbirdhalfcomment = New DataColumn(FieldNamebirdhalfcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcbirdhalfcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcbirdhalfcomment)
            Me.m_dcbirdsqty = New DataColumn(FieldNamebirdsqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcbirdsqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcbirdsqty)
            Me.m_dcbirdscomment = New DataColumn(FieldNamebirdscomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcbirdscomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcbirdscomment)
            Me.m_dcbirdshalfqty = New DataColumn(FieldNamebirdshalfqty, GetType(Int32), Nothing, MappingType.Element)
            Me.m_dcbirdshalfqty.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcbirdshalfqty)
            Me.m_dcbirdshalfcomment = New DataColumn(FieldNamebirdshalfcomment, GetType(String), Nothing, MappingType.Element)
            Me.m_dcbirdshalfcomment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcbirdshalfcomment)
            ' plucodes is the last column, at index 36, and is a single String with no quantity
            ' beside it.
            Me.m_dcplucodes = New DataColumn(FieldNameplucodes, GetType(String), Nothing, MappingType.Element)
            Me.m_dcplucodes.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcplucodes)
        End Sub

        ''' <summary>
        ''' Returns a detached row whose columns hold DBNull. It joins the table only when passed to
        ''' Rows.Add. Until then it fires no typed events and is not counted in Rows.
        ''' </summary>
        Public Function NewThisOrderRow() As clsRalbetoDrThisOrder
            Return CType(Me.NewRow, clsRalbetoDrThisOrder)
        End Function

        ''' <summary>
        ''' Makes every row that NewRow creates a clsRalbetoDrThisOrder. The CType casts in this class
        ''' and in the event overrides depend on that.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrThisOrder(builder)
        End Function

        ''' <summary>
        ''' Reports the same row class that NewRowFromBuilder creates, so the base class and the
        ''' rows it builds agree on one type.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrThisOrder)
        End Function

        ''' <summary>
        ''' The base handler runs first, so plain RowChanged subscribers are called before the typed
        ''' event. VB's RaiseEvent already does nothing when there are no handlers. The null test
        ''' only avoids allocating the event arguments.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (Me.ThisOrderRowChangedEvent Is Nothing) Then
                ' The cast cannot fail, because every row of this table is built by
                ' NewRowFromBuilder. e.Action passes through unchanged, such as Add, Change or
                ' Commit.
                RaiseEvent ThisOrderRowChanged(Me, New clsRalbetoDtThisOrderRowChangeEventArgs(CType(e.Row, clsRalbetoDrThisOrder), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before a change takes effect. An exception thrown by a typed handler propagates to
        ''' the code that made the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (Me.ThisOrderRowChangingEvent Is Nothing) Then
                RaiseEvent ThisOrderRowChanging(Me, New clsRalbetoDtThisOrderRowChangeEventArgs(CType(e.Row, clsRalbetoDrThisOrder), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By the time this fires, the row's state is Deleted. Reading its fields through the typed
        ''' properties then throws, because DataRow refuses access to current values of a deleted
        ''' row.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (Me.ThisOrderRowDeletedEvent Is Nothing) Then
                RaiseEvent ThisOrderRowDeleted(Me, New clsRalbetoDtThisOrderRowChangeEventArgs(CType(e.Row, clsRalbetoDrThisOrder), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before the delete, while the row's values can still be read through the typed
        ''' properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (Me.ThisOrderRowDeletingEvent Is Nothing) Then
                RaiseEvent ThisOrderRowDeleting(Me, New clsRalbetoDtThisOrderRowChangeEventArgs(CType(e.Row, clsRalbetoDrThisOrder), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection entirely instead of leaving it marked
        ''' Deleted. It still raises the deleting and deleted events handled above. Passing a row
        ''' that is not in this table makes DataRowCollection throw.
        ''' </summary>
        Public Sub RemoveThisOrderRow(ByVal row As clsRalbetoDrThisOrder)
            Me.Rows.Remove(row)
        End Sub

#End Region

#Region " Delegates "

        ''' <summary>
        ''' Shared signature of the four typed row events, so that handlers get a clsRalbetoDrThisOrder
        ''' without casting.
        ''' </summary>
        Public Delegate Sub ThisOrderRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtThisOrderRowChangeEventArgs)

#End Region

    End Class

    Partial Friend Class clsRalbetoDrThisOrder
        Inherits DataRow

#Region " Constructors "

        ''' <summary>
        ''' Only NewRowFromBuilder calls this, and it does so when the table creates a row.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The builder always belongs to a clsRalbetoDtThisOrder, so this cast holds. The row keeps
            ' this table reference for its whole life.
            Me.m_dtThisOrder = CType(Me.Table, clsRalbetoDtThisOrder)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Reads bfqty through the table's bfqtyColumn property. When the cell holds DBNull, the
        ''' Int32 conversion throws InvalidCastException. That is rethrown as StrongTypingException
        ''' with the original as inner exception. The message names the table as 'dtDataTable'
        ''' whatever the table is actually called.
        ''' </summary>
        Public Property bfqty() As Int32
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.bfqtyColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'bfqty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                ' Writing through the DataRow indexer converts the value to the column type and
                ' raises RowChanging and RowChanged with action Change on an attached row.
                Me(Me.m_dtThisOrder.bfqtyColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns True when the cell holds DBNull. This is the test to make before reading bfqty,
        ''' because the getter throws in that case.
        ''' </summary>
        Public Function IsbfqtyNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.bfqtyColumn)
        End Function

        ''' <summary>
        ''' Stores DBNull, which InitClass allows for every column. It fires the same change events
        ''' as an ordinary set.
        ''' </summary>
        Public Sub SetbfqtyNull()
            Me(Me.m_dtThisOrder.bfqtyColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A DBNull comment does not come back as a string. The String conversion throws
        ''' InvalidCastException, which is turned into StrongTypingException just as for the
        ''' quantities.
        ''' </summary>
        Public Property bfcomment() As String
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.bfcommentColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'bfcomment' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtThisOrder.bfcommentColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Comment columns need the same null test as quantities before reading, because the getter
        ''' throws instead of returning Nothing.
        ''' </summary>
        Public Function IsbfcommentNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.bfcommentColumn)
        End Function

        Public Sub SetbfcommentNull()
            Me(Me.m_dtThisOrder.bfcommentColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The half quantity is an independent column. Nothing here keeps it consistent with bfqty,
        ''' and either may be DBNull while the other holds a value.
        ''' </summary>
        Public Property bfhalfqty() As Int32
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.bfhalfqtyColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'bfhalfqty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                Me(Me.m_dtThisOrder.bfhalfqtyColumn) = Value
            End Set
        End Property

        Public Function IsbfhalfqtyNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.bfhalfqtyColumn)
        End Function

        ''' <summary>
        ''' Clears only bfhalfqty. The other three columns of the bf group are left as they are.
        ''' </summary>
        Public Sub SetbfhalfqtyNull()
            Me(Me.m_dtThisOrder.bfhalfqtyColumn) = System.Convert.DBNull
        End Sub

        Public Property bfhalfcomment() As String
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.bfhalfcommentColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'bfhalfcomment' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtThisOrder.bfhalfcommentColumn) = Value
            End Set
        End Property

        Public Function IsbfhalfcommentNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.bfhalfcommentColumn)
        End Function

        Public Sub SetbfhalfcommentNull()
            Me(Me.m_dtThisOrder.bfhalfcommentColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The tloin accessors follow the bf pattern, using the columns at indexes 4 to 7.
        ''' </summary>
        Public Property tloinqty() As Int32
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.tloinqtyColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'tloinqty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                Me(Me.m_dtThisOrder.tloinqtyColumn) = Value
            End Set
        End Property

        Public Function IstloinqtyNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.tloinqtyColumn)
        End Function

        Public Sub SettloinqtyNull()
            Me(Me.m_dtThisOrder.tloinqtyColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Reads tloincomment, the column at index 5, set by the sixth argument of AddThisOrderRow.
        ''' </summary>
        Public Property tloincomment() As String
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.tloincommentColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'tloincomment' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtThisOrder.tloincommentColumn) = Value
            End Set
        End Property

        Public Function IstloincommentNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.tloincommentColumn)
        End Function

        Public Sub SettloincommentNull()
            Me(Me.m_dtThisOrder.tloincommentColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' As with bfhalfqty, reading this property while it is DBNull throws StrongTypingException
        ''' instead of returning zero.
        ''' </summary>
        Public Property tloinhalfqty() As Int32
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.tloinhalfqtyColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'tloinhalfqty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                Me(Me.m_dtThisOrder.tloinhalfqtyColumn) = Value
            End Set
        End Property

        Public Function IstloinhalfqtyNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.tloinhalfqtyColumn)
        End Function

        Public Sub SettloinhalfqtyNull()
            Me(Me.m_dtThisOrder.tloinhalfqtyColumn) = System.Convert.DBNull
        End Sub

        Public Property tloinhalfcomment() As String
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.tloinhalfcommentColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'tloinhalfcomment' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtThisOrder.tloinhalfcommentColumn) = Value
            End Set
        End Property

        Public Function IstloinhalfcommentNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.tloinhalfcommentColumn)
        End Function

        Public Sub SettloinhalfcommentNull()
            Me(Me.m_dtThisOrder.tloinhalfcommentColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The ds accessors use the columns at indexes 8 to 11, using the same get, set, test and
        ''' clear pattern.
        ''' </summary>
        Public Property dsqty() As Int32
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.dsqtyColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'dsqty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                Me(Me.m_dtThisOrder.dsqtyColumn) = Value
            End Set
        End Property

        Public Function IsdsqtyNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.dsqtyColumn)
        End Function

        Public Sub SetdsqtyNull()
            Me(Me.m_dtThisOrder.dsqtyColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' dscomment holds whatever String was written. No length or content rule is enforced here
        ''' or in its column definition.
        ''' </summary>
        Public Property dscomment() As String
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.dscommentColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'dscomment' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtThisOrder.dscommentColumn) = Value
            End Set
        End Property

        Public Function IsdscommentNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.dscommentColumn)
        End Function

        Public Sub SetdscommentNull()
            Me(Me.m_dtThisOrder.dscommentColumn) = System.Convert.DBNull
        End Sub

        Public Property dshalfqty() As Int32
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.dshalfqtyColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'dshalfqty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                Me(Me.m_dtThisOrder.dshalfqtyColumn) = Value
            End Set
        End Property

        Public Function IsdshalfqtyNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.dshalfqtyColumn)
        End Function

        Public Sub SetdshalfqtyNull()
            Me(Me.m_dtThisOrder.dshalfqtyColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Half comment of the ds group, at index 11, the last of its four columns.
        ''' </summary>
        Public Property dshalfcomment() As String
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.dshalfcommentColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'dshalfcomment' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtThisOrder.dshalfcommentColumn) = Value
            End Set
        End Property

        Public Function IsdshalfcommentNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.dshalfcommentColumn)
        End Function

        Public Sub SetdshalfcommentNull()
            Me(Me.m_dtThisOrder.dshalfcommentColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' For example, on a new row wqty is DBNull, so IswqtyNull returns True and reading wqty
        ''' throws. After setting wqty to 5, IswqtyNull returns False and wqty returns 5.
        ''' SetwqtyNull brings back the first state.
        ''' </summary>
        Public Property wqty() As Int32
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.wqtyColumn), Int32)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'wqty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Int32)
                ' Any Int32 is accepted, including zero and negative values. Zero is stored as a
                ' value and is distinct from DBNull.
                Me(Me.m_dtThisOrder.wqtyColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Tests the column at index 12, the first of the w group.
        ''' </summary>
        Public Function IswqtyNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.wqtyColumn)
        End Function

        Public Sub SetwqtyNull()
            Me(Me.m_dtThisOrder.wqtyColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' wcomment is the column at index 13, filled from the fourteenth argument of
        ''' AddThisOrderRow.
        ''' </summary>
        Public Property wcomment() As String
            Get
                Try
                    Return CType(Me(Me.m_dtThisOrder.wcommentColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'wcomment' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtThisOrder.wcommentColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns True for DBNull only. A stored String of any content counts as not null.
        ''' </summary>
        Public Function IswcommentNull() As Boolean
            Return Me.IsNull(Me.m_dtThisOrder.wcommentColumn)
        End Function

        ''' <summary>
        ''' Clears wcomment back to DBNull. After this, reading wcomment throws until a new value is
        ''' written.
        ''' </summary>
        Public Sub SetwcommentNull()
            Me(Me.m_dtThisOrder.wcommentColumn) = System.Convert.DBNull
        End Sub

#End Region

    End Class

End Class
