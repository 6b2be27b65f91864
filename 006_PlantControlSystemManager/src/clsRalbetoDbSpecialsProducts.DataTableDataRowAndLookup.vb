' Holds a typed in-memory table of special-to-product price rows, plus helpers that filter such a
' table. The nested table class defines three non-null columns and builds its own typed rows
' through NewRowFromBuilder. It also re-raises the base row change and delete notifications as
' typed events that carry the typed row. The shared lookups take SqlParameter objects, usually
' built by the Param functions. Each parameter's name (minus its '@') and value become a DataTable
' expression clause, the clauses are joined with AND, and Select runs on the caller's table. One
' lookup returns the first match and the other copies every match into a new table.
Partial Friend NotInheritable Class clsRalbetoDbSpecialsProducts

#Region " Typed Data Table "

    ''' <summary>
    ''' The three column fields must point at columns of this instance, so construction paths either
    ''' create them (InitClass) or rebind them by name (InitVars).
    ''' </summary>
    Friend Class clsRalbetoDtSpecialsProducts
        Inherits TypedTableBase(Of clsRalbetoDrSpecialsProducts)

        Private m_dcSpecialID As DataColumn
        Private m_dcProductID As DataColumn
        Private m_dcSpecialPrice As DataColumn

        ''' <summary>
        ''' Builds an empty table with its schema, with BeginInit and EndInit bracketing column
        ''' creation so the table is initialized as one batch.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "SpecialsProducts"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from another table, but no columns. CaseSensitive, Locale
        ''' and Namespace are copied only when they differ from the owning DataSet's, and
        ''' table.DataSet is read without a check, so table must belong to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()

            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If CStr(table.Locale.ToString()) <> CStr(table.DataSet.Locale.ToString()) Then
                Me.Locale = table.Locale
            End If
            If CStr(table.Namespace) <> CStr(table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' On deserialization the base restores the columns from info, and InitVars then points the
        ''' typed column fields at them by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                          ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property SpecialIDColumn() As DataColumn
            Get
                Return m_dcSpecialID
            End Get
        End Property

        Public ReadOnly Property ProductIDColumn() As DataColumn
            Get
                Return m_dcProductID
            End Get
        End Property

        Public ReadOnly Property SpecialPriceColumn() As DataColumn
            Get
                Return m_dcSpecialPrice
            End Get
        End Property

        ''' <summary>
        ''' Same as Rows.Count, so rows marked deleted but still in the collection are counted too.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Zero-based index into Rows. The cast holds because NewRowFromBuilder makes every row of
        ''' this table the typed row class, and an out-of-range index throws from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrSpecialsProducts
            Get
                Return CType(Me.Rows(index), clsRalbetoDrSpecialsProducts)
            End Get
        End Property

        ''' <summary>
        ''' These are typed counterparts of the base row events, raised from the On... overrides
        ''' below after the base handlers have run.
        ''' </summary>
        Public Event SpecialsProductsRowChanging As SpecialsProductsRowChangeEventHandler
        Public Event SpecialsProductsRowChanged As SpecialsProductsRowChangeEventHandler
        Public Event SpecialsProductsRowDeleting As SpecialsProductsRowChangeEventHandler
        Public Event SpecialsProductsRowDeleted As SpecialsProductsRowChangeEventHandler

        Public Overloads Sub AddSpecialsProductsRow(ByVal row As clsRalbetoDrSpecialsProducts)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values go in by position through ItemArray, so their order must match the column order
        ''' set in InitClass. For example, (4, 17, 2.50) gives SpecialID 4, ProductID 17 and
        ''' SpecialPrice 2.50, and Rows.Add then raises the changing and changed events.
        ''' </summary>
        Public Overloads Function AddSpecialsProductsRow(ByVal SpecialID As Integer, ByVal ProductID As Integer, ByVal SpecialPrice As Decimal) As clsRalbetoDrSpecialsProducts
            Dim drSpecialsProducts As clsRalbetoDrSpecialsProducts = CType(Me.NewRow, clsRalbetoDrSpecialsProducts)
            Dim aobjColumnValues() As Object = New Object() {SpecialID, ProductID, SpecialPrice}
            drSpecialsProducts.ItemArray = aobjColumnValues
            Me.Rows.Add(drSpecialsProducts)
            Return drSpecialsProducts
        End Function

        ''' <summary>
        ''' The base clone builds the copy through CreateInstance, and InitVars then rebinds the
        ''' column fields to the columns the clone actually holds, so the clone's typed properties
        ''' read its own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtSpecialsProducts = CType(MyBase.Clone, clsRalbetoDtSpecialsProducts)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base class calls this whenever it needs a fresh table of the same type, such as in
        ''' Clone, so copies stay typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtSpecialsProducts()
        End Function

        ''' <summary>
        ''' Columns are looked up by name, and a name absent from Columns leaves the matching field
        ''' Nothing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcSpecialID = MyBase.Columns(FieldNameSpecialID)
            m_dcProductID = MyBase.Columns(FieldNameProductID)
            m_dcSpecialPrice = MyBase.Columns(FieldNameSpecialPrice)
        End Sub

        ''' <summary>
        ''' Creates the columns in the order AddSpecialsProductsRow relies on. AllowDBNull False
        ''' makes adding a row with a DBNull value throw, so the typed getters never meet DBNull on
        ''' rows in the table.
        ''' </summary>
        Private Sub InitClass()
            m_dcSpecialID = New DataColumn(FieldNameSpecialID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcSpecialID.AllowDBNull = False
            MyBase.Columns.Add(m_dcSpecialID)

            m_dcProductID = New DataColumn(FieldNameProductID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcProductID.AllowDBNull = False
            MyBase.Columns.Add(m_dcProductID)

            m_dcSpecialPrice = New DataColumn(FieldNameSpecialPrice, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcSpecialPrice.AllowDBNull = False
            MyBase.Columns.Add(m_dcSpecialPrice)
        End Sub

        ''' <summary>
        ''' Returns a detached typed row; set its properties, then pass it to
        ''' AddSpecialsProductsRow(row).
        ''' </summary>
        Public Function NewSpecialsProductsRow() As clsRalbetoDrSpecialsProducts
            Return CType(Me.NewRow, clsRalbetoDrSpecialsProducts)
        End Function

        ''' <summary>
        ''' The base NewRow uses this hook, so rows created by NewRow, ImportRow and loading are all
        ''' the typed row class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsRalbetoDrSpecialsProducts(builder)
        End Function

        ''' <summary>
        ''' Select builds its result array from this row type, which is why the CType to
        ''' clsRalbetoDrSpecialsProducts() in the lookups succeeds.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrSpecialsProducts)
        End Function

        ''' <summary>
        ''' The base handlers run first, and the typed event is raised only when a handler is
        ''' attached; the three overrides below follow the same pattern.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SpecialsProductsRowChangedEvent) Is Nothing) Then
                RaiseEvent SpecialsProductsRowChanged(Me, New clsRalbetoDtSpecialsProductsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpecialsProducts), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SpecialsProductsRowChangingEvent) Is Nothing) Then
                RaiseEvent SpecialsProductsRowChanging(Me, New clsRalbetoDtSpecialsProductsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpecialsProducts), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SpecialsProductsRowDeletedEvent) Is Nothing) Then
                RaiseEvent SpecialsProductsRowDeleted(Me, New clsRalbetoDtSpecialsProductsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpecialsProducts), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SpecialsProductsRowDeletingEvent) Is Nothing) Then
                RaiseEvent SpecialsProductsRowDeleting(Me, New clsRalbetoDtSpecialsProductsRowChangeEventArgs(CType(e.Row, clsRalbetoDrSpecialsProducts), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once rather than marking it deleted.
        ''' </summary>
        Public Sub RemoveSpecialsProductsRow(ByVal row As clsRalbetoDrSpecialsProducts)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub SpecialsProductsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtSpecialsProductsRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row whose properties read and write the columns of its own
    ''' clsRalbetoDtSpecialsProducts table.
    ''' </summary>
    Friend Class clsRalbetoDrSpecialsProducts
        Inherits DataRow

        ''' <summary>
        ''' The owning table is cached at construction so each property reaches its column objects
        ''' directly.
        ''' </summary>
        Private m_dtSpecialsProducts As clsRalbetoDtSpecialsProducts

        ''' <summary>
        ''' Me.Table is the table whose NewRowFromBuilder created this row, which is why the cast
        ''' holds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtSpecialsProducts = CType(Me.Table, clsRalbetoDtSpecialsProducts)
        End Sub

        ''' <summary>
        ''' Reads and writes the current version through the cached column, and CInt unboxes the
        ''' stored Int32.
        ''' </summary>
        Public Property SpecialID() As Integer
            Get
                Return CInt(MyBase.Item(m_dtSpecialsProducts.SpecialIDColumn))
            End Get
            Set(ByVal value As Integer)
                MyBase.Item(m_dtSpecialsProducts.SpecialIDColumn) = value
            End Set
        End Property

        Public Property ProductID() As Integer
            Get
                Return CInt(MyBase.Item(m_dtSpecialsProducts.ProductIDColumn))
            End Get
            Set(ByVal value As Integer)
                MyBase.Item(m_dtSpecialsProducts.ProductIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' This is the Decimal column that ParamSpecialPrice sends as SqlDbType.Money, and CDec
        ''' unboxes the stored value.
        ''' </summary>
        Public Property SpecialPrice() As Decimal
            Get
                Return CDec(MyBase.Item(m_dtSpecialsProducts.SpecialPriceColumn))
            End Get
            Set(ByVal value As Decimal)
                MyBase.Item(m_dtSpecialsProducts.SpecialPriceColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and its DataRowAction to handlers of the typed events.
    ''' </summary>
    Friend Class clsRalbetoDtSpecialsProductsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrSpecialsProducts
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrSpecialsProducts, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrSpecialsProducts
            Get
                Return eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property

    End Class

#End Region

#Region " Lookups "

    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtSpecialsProducts, _
                                                  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrSpecialsProducts
        Dim drReturn As clsRalbetoDrSpecialsProducts = Nothing
        Dim aryFilters As New List(Of String)

        Try
            For Each spCurr As SqlClient.SqlParameter In aspParams
                ' Substring(1) below drops the first character as the '@', so a name without it is
                ' rejected. That error is then caught by the handler below and wrapped like any
                ' other.
                If Not spCurr.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurr.ParameterName)
                ' Strings are quoted with embedded quotes doubled, as DataTable expressions need,
                ' so O'Neil becomes 'O''Neil'.
                If TypeOf spCurr.Value Is String Then
                    aryFilters.Add(spCurr.ParameterName.Substring(1) & " = '" & CType(spCurr.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spCurr.Value Is Boolean Then
                    aryFilters.Add(spCurr.ParameterName.Substring(1) & " = " & CStr(CBool(spCurr.Value)))
                ElseIf TypeOf spCurr.Value Is Date Then
                    aryFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spCurr.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spCurr.Value))
                ElseIf IsNumeric(spCurr.Value) Then
                    aryFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spCurr.ParameterName.Substring(1) & " = {0}", spCurr.Value))
                ElseIf TypeOf spCurr.Value Is Guid Then
                    aryFilters.Add(spCurr.ParameterName.Substring(1) & " = '" & spCurr.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spCurr.Value.GetType.ToString & "' on field [" & spCurr.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Joining with AND means every parameter must match, and a repeated name adds a second
            ' clause on the same column.
            Dim adrExisting() As clsRalbetoDrSpecialsProducts = CType(dtTable.Select(String.Join(" AND ", aryFilters.ToArray)), clsRalbetoDrSpecialsProducts())
            If adrExisting Is Nothing OrElse adrExisting.Length = 0 Then Return Nothing
            drReturn = adrExisting(0)
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.LookupDataRowFromTable: " _
                  & "Error filtering data in table ""SpecialsProducts"": " _
                  & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Filters the same way as LookupDataRowFromTable but copies every match into a new table. An
    ''' empty filter copies the whole table, and no match gives an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtSpecialsProducts, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpecialsProducts
        Dim aryFilters As New List(Of String)
        Dim spCurr As SqlClient.SqlParameter
        Dim adrExisting() As clsRalbetoDrSpecialsProducts
        Dim drExisting As clsRalbetoDrSpecialsProducts
        Dim dtReturn As clsRalbetoDtSpecialsProducts

        Try
            dtReturn = New clsRalbetoDtSpecialsProducts
            For Each spCurr In aspParams
                If Not spCurr.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurr.ParameterName)
                If TypeOf spCurr.Value Is String Then
                    aryFilters.Add(spCurr.ParameterName.Substring(1) & " = '" & CType(spCurr.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spCurr.Value Is Boolean Then
                    aryFilters.Add(spCurr.ParameterName.Substring(1) & " = " & CStr(CBool(spCurr.Value)))
                ElseIf TypeOf spCurr.Value Is Date Then
                    aryFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spCurr.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spCurr.Value))
                ElseIf IsNumeric(spCurr.Value) Then
                    aryFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spCurr.ParameterName.Substring(1) & " = {0}", spCurr.Value))
                ElseIf TypeOf spCurr.Value Is Guid Then
                    aryFilters.Add(spCurr.ParameterName.Substring(1) & " = '" & spCurr.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spCurr.Value.GetType.ToString & "' on field [" & spCurr.ParameterName.Substring(1) & "]")
                End If
            Next

            adrExisting = CType(dtTable.Select(String.Join(" AND ", aryFilters.ToArray)), clsRalbetoDrSpecialsProducts())
            If Not adrExisting Is Nothing Then
                For Each drExisting In adrExisting
                    ' ImportRow copies values and row state, so editing the returned rows leaves
                    ' dtTable unchanged. Select's default excludes deleted rows, so none of those
                    ' are copied.
                    dtReturn.ImportRow(drExisting)
                Next
            End If
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.LookupDataTableFromTable: " _
                  & "Error filtering data in table ""SpecialsProducts"": " _
                  & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

#End Region

#Region " Parameters "

    ''' <summary>
    ''' The name carries the '@' that the lookups require and strip, and the Integer value takes
    ''' their numeric path.
    ''' </summary>
    Friend Shared Function ParamSpecialID(ByVal intSpecialID As Integer) As System.Data.SqlClient.SqlParameter
        ParamSpecialID = New System.Data.SqlClient.SqlParameter
        With ParamSpecialID
            .ParameterName = "@SpecialID"
            .SqlDbType = SqlDbType.Int
            .Value = intSpecialID
        End With
    End Function

    Friend Shared Function ParamProductID(ByVal intProductID As Integer) As System.Data.SqlClient.SqlParameter
        ParamProductID = New System.Data.SqlClient.SqlParameter
        With ParamProductID
            .ParameterName = "@ProductID"
            .SqlDbType = SqlDbType.Int
            .Value = intProductID
        End With
    End Function

    ''' <summary>
    ''' Money maps to Decimal, and in the lookups the boxed Decimal is formatted with the invariant
    ''' culture.
    ''' </summary>
    Friend Shared Function ParamSpecialPrice(ByVal decSpecialPrice As Decimal) As System.Data.SqlClient.SqlParameter
        ParamSpecialPrice = New System.Data.SqlClient.SqlParameter
        With ParamSpecialPrice
            .ParameterName = "@SpecialPrice"
            .SqlDbType = SqlDbType.Money
            .Value = decSpecialPrice
        End With
    End Function

#End Region

End Class
