' A typed DataTable for ProductCategory rows, nested in clsDbProductCategory, whose Lookup
' functions filter and copy its rows. Each column property returns a private DataColumn field that
' InitVars sets by looking up the column name in the table's own Columns collection. For that
' reason every path that produces a table with columns, such as deserialization and Clone, calls
' InitVars after the columns exist. Rows are read back as clsDrProductCategory through the
' indexer, and AddProductCategoryRow fills a row from values given in column order.
Partial Friend Class clsDbProductCategory
    Partial Friend Class clsDtProductCategory
        Inherits TypedTableBase(Of clsDrProductCategory)

        ' Column var for each field. 
        Private m_dcfldProductCategoryID As DataColumn
        ''' <summary>
        ''' These fields are Nothing until InitVars runs. They refer to this instance's own columns,
        ''' so a clone or a deserialized copy has to relink them instead of sharing them.
        ''' </summary>
        Private m_dcfldProductCategoryDescription As DataColumn
        Private m_dcfldProductCategoryActive As DataColumn

        Private m_dcProductCategoryForeColor As DataColumn
        Private m_dcProductCategoryBackColor As DataColumn
        Private m_dcProductCategorySortOrder As DataColumn
        Private m_dcProductCategoryDescription As DataColumn
        Private m_dcProductID As DataColumn
        Private m_dcProductCategoryActive As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ProductCategory"
            ' InitClass runs between BeginInit and EndInit, so the table is in initialisation mode
            ' while its setup is applied.
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ' Used to create empty table prior to import.
        Friend Sub New(ByVal table As DataTable)
            ' This constructor copies table-level settings only: it neither creates columns nor
            ' calls InitVars, so every column property stays Nothing until columns are added and
            ' linked.
            MyBase.New()
            Me.TableName = table.TableName
            ' table.DataSet is read on this line and the next two, so the source table must belong
            ' to a DataSet. Each setting is copied only where the table overrides its DataSet's
            ' value.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then Me.CaseSensitive = table.CaseSensitive
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then Me.Locale = table.Locale
            If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' points the column fields at them.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property fldProductCategoryIDColumn As DataColumn
            Get
                Return m_dcfldProductCategoryID
            End Get
        End Property

        Public ReadOnly Property fldProductCategoryDescriptionColumn As DataColumn
            Get
                Return m_dcfldProductCategoryDescription
            End Get
        End Property

        Public ReadOnly Property fldProductCategoryActiveColumn As DataColumn
            Get
                Return m_dcfldProductCategoryActive
            End Get
        End Property

        Public ReadOnly Property ProductCategoryForeColorColumn As DataColumn
            Get
                Return m_dcProductCategoryForeColor
            End Get
        End Property

        Public ReadOnly Property ProductCategoryBackColorColumn As DataColumn
            Get
                Return m_dcProductCategoryBackColor
            End Get
        End Property

        Public ReadOnly Property ProductCategorySortOrderColumn As DataColumn
            Get
                Return m_dcProductCategorySortOrder
            End Get
        End Property

        Public ReadOnly Property ProductCategoryDescriptionColumn As DataColumn
            Get
                Return m_dcProductCategoryDescription
            End Get
        End Property

        Public ReadOnly Property ProductIDColumn As DataColumn
            Get
                Return m_dcProductID
            End Get
        End Property

        Public ReadOnly Property ProductCategoryActiveColumn As DataColumn
            Get
                Return m_dcProductCategoryActive
            End Get
        End Property

        ''' <summary>
        ''' Returns the number of entries in Rows, including rows marked as deleted.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The index is zero-based into Rows. An out-of-range index raises
        ''' IndexOutOfRangeException, and a row of another type fails the DirectCast.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrProductCategory
            Get
                Return DirectCast(Me.Rows(index), clsDrProductCategory)
            End Get
        End Property

        Public Event ProductCategoryRowChanging As ProductCategoryRowChangeEventHandler
        Public Event ProductCategoryRowChanged As ProductCategoryRowChangeEventHandler
        Public Event ProductCategoryRowDeleting As ProductCategoryRowChangeEventHandler
        Public Event ProductCategoryRowDeleted As ProductCategoryRowChangeEventHandler

        Public Overloads Sub AddProductCategoryRow(ByVal row As clsDrProductCategory)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The arguments are not matched to columns by name: each value lands in the column at the
        ''' same position, so this list must follow the table's column order.
        ''' </summary>
        Public Overloads Function AddProductCategoryRow(ByVal fldProductCategoryID As Long, _
                                                        ByVal fldProductCategoryDescription As String, _
                                                        ByVal fldProductCategoryActive As Boolean, _
                                                        ByVal ProductCategoryForeColor As String, _
                                                        ByVal ProductCategoryBackColor As String, _
                                                        ByVal ProductCategorySortOrder As Integer, _
                                                        ByVal ProductCategoryDescription As String, _
                                                        ByVal ProductID As Decimal, _
                                                        ByVal ProductCategoryActive As Boolean) As clsDrProductCategory

            Dim rowclsDrProductCategory As clsDrProductCategory = DirectCast(Me.NewRow, clsDrProductCategory)
            ' Add field values to row.
            Dim columnValuesArray() As Object = New Object() {fldProductCategoryID, fldProductCategoryDescription, fldProductCategoryActive, ProductCategoryForeColor, ProductCategoryBackColor, ProductCategorySortOrder, ProductCategoryDescription, ProductID, ProductCategoryActive}
            ' ItemArray assigns by position: ProductID, for example, is the eighth value and goes
            ' into the eighth column.
            rowclsDrProductCategory.ItemArray = columnValuesArray ' ImportRow does not seem to copy column settings after the load setup.

            Me.Rows.Add(rowclsDrProductCategory)
            Return rowclsDrProductCategory
        End Function

        ''' <summary>
        ''' The base Clone creates the copy through CreateInstance and copies the schema, so the
        ''' cast succeeds. InitVars is needed because the copied fields would otherwise stay unset
        ''' for the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtProductCategory = DirectCast(MyBase.Clone, clsDtProductCategory)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Returning the typed class ensures that Clone and similar base operations produce a
        ''' clsDtProductCategory and not a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtProductCategory
        End Function

        ''' <summary>
        ''' Each lookup is by the column name held in the matching FieldName member. A name that is
        ''' not in Columns leaves that field Nothing instead of raising an error.
        ''' </summary>
        Friend Sub InitVars()
            ' Link each column to respective field. 
            m_dcfldProductCategoryID = MyBase.Columns(FieldNamefldProductCategoryID)
            m_dcfldProductCategoryDescription = MyBase.Columns(FieldNamefldProductCategoryDescription)
            m_dcfldProductCategoryActive = MyBase.Columns(FieldNamefldProductCategoryActive)
            m_dcProductCategoryForeColor = MyBase.Columns(FieldNameProductCategoryForeColor)
            m_dcProductCategoryBackColor = MyBase.Columns(FieldNameProductCategoryBackColor)
            m_dcProductCategorySortOrder = MyBase.Columns(FieldNameProductCategorySortOrder)
            m_dcProductCategoryDescription = MyBase.Columns(FieldNameProductCategoryDescription)
            m_dcProductID = MyBase.Columns(FieldNameProductID)
            m_dcProductCategoryActive = MyBase.Columns(FieldNameProductCategoryActive)
        End Sub

    End Class
End Class
