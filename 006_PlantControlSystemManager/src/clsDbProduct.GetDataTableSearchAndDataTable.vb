' Reads active products from the Product table by a partial match on barcode and description, and
' declares a typed table class that names the same product columns. GetDataTableSearch opens its
' own connection from Connection.PcsConnectionString and runs one parameterized SELECT. It fills a
' plain DataTable named "Product" and returns it, not a clsDtProduct. The nested clsDtProduct
' keeps one DataColumn reference per column and exposes each through a read-only property, along
' with a row count, a typed indexer and four typed row events. The parameterless constructor calls
' InitClass and the serialization constructor calls InitVars, but the table-copying constructor
' calls neither, so after that one every column property returns Nothing.
Partial Friend NotInheritable Class clsDbProduct

    ''' <summary>
    ''' Returns every active product whose barcode and description both contain the given texts. The
    ''' two filters are joined with AND, so an empty string for one leaves the search to the other,
    ''' apart from the null case noted below. Each call opens and disposes its own connection, so
    ''' calls share no connection state. Any failure other than a thread abort reaches the caller as
    ''' an ApplicationException, with the original exception kept inside it.
    ''' </summary>
    Friend Shared Function GetDataTableSearch(ByVal strBarcode As String, ByVal strDescription As String) As DataTable

        ' This is assigned only inside the adapter block. Every path that skips the assignment
        ' ends in a throw, so the Return at the end never sees an unset variable.
        Dim dt As DataTable

        Try

            ' The column list covers only part of what clsDtProduct declares. For example, no
            ' fldPriceRetail, fldProductRetailReady, fldMSAShabuShabu, fldMSAYakiniku,
            ' fldProductFrozen, fldProductExport, fldProductCustom4 or fldProductCustom5 column is
            ' read. The criteria are ANDed, and fldProductActive = 1 excludes both inactive rows
            ' and rows where the flag is NULL. User text reaches the server only through the @
            ' parameters, never as part of the SQL text.
            Const mcsSQLSelect As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductGrade], [fldProductPackage], [fldProductAccountingCode], [fldProductLevel], [fldProductValue], [fldProductMinLevel], [fldProductPieces], [fldProductLevelWeight], [fldProductMaxLevel2], [fldProductTriger], [fldProductLastWarning], [fldProductLastPrint], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductPicked], [fldProductShelfSize], [fldProductCounter], [fldProductLocationID], [fldProductCustom3], [fldProductCustom2], [fldProductCustom1], [fldProductCustomText2], [fldProductCustomText1], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductNutritionFatTotal], [fldProductPackedWeight] FROM [Product] WHERE [fldProductEANBarcode] LIKE @fldProductEANBarcode AND [fldProductDescription] LIKE @fldProductDescription AND [fldProductActive] = 1"

            ' The Using block disposes the connection on every exit, including when Open, a
            ' parameter step or Fill throws. The Catch handlers therefore run after the connection
            ' has been released.
            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' The connection is opened before the adapter runs. Fill leaves an already open
                ' connection open, so this method, not the adapter, controls when the connection
                ' is closed.
                cnDb.Open()

                ' The command text is always the fixed constant above. Only the two parameter
                ' values change from call to call.
                Using cmDb As New SqlClient.SqlCommand(mcsSQLSelect, cnDb)

                    ' The surrounding % signs make this a "contains" match. Each literal %, _ or [
                    ' in the input becomes [%], [_] or [[], so SQL Server matches it as a
                    ' character, not as a wildcard. For example, "10%" is sent as "%10[%]%", which
                    ' finds "Pack 10% fat" but not "Pack 105". An empty search string becomes
                    ' "%%", which matches every non-null value. A NULL barcode never satisfies
                    ' LIKE, so those rows are left out even then. If the argument is Nothing,
                    ' Replace throws inside the Try, and the caller receives the wrapped
                    ' ApplicationException.
                    cmDb.Parameters.AddWithValue("@fldProductEANBarcode", "%" & EscapeLikeWildcards(strBarcode) & "%")
                    ' Both values are .NET Strings, so AddWithValue sends them as nvarchar.
                    ' Whether the match is case sensitive then depends on the column collation in
                    ' SQL Server, not on this code.
                    cmDb.Parameters.AddWithValue("@fldProductDescription", "%" & EscapeLikeWildcards(strDescription) & "%")

                    ' The adapter is built from the SELECT command alone and has no insert, update
                    ' or delete commands. The returned table therefore cannot be written back
                    ' through it.
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)

                        ' This is a plain DataTable named after the source table, not a
                        ' clsDtProduct. Its columns follow the SELECT order, which differs in
                        ' places from the field order declared in clsDtProduct.
                        dt = New DataTable("Product")
                        ' Fill adds one column per selected field and one row per match. When
                        ' nothing matches, the table still has every selected column and zero
                        ' rows, so callers get an empty table rather than Nothing.
                        daDb.Fill(dt)

                    End Using

                End Using

                ' This closes the connection when Fill succeeds. End Using disposes it as well,
                ' which also covers the paths where an exception skips this line.
                cnDb.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' A thread abort is re-raised unchanged rather than wrapped in an
            ' ApplicationException. This handler must stay above the general one, because Catch
            ' clauses are tested in order and the general handler would otherwise catch the abort
            ' first.
            Throw

        Catch ex As Exception

            ' Every other failure is wrapped here, such as a failed connection, a SQL error or a
            ' null search argument. The message names the method and the table, then appends the
            ' original message. The original exception is kept as InnerException, so its type and
            ' stack trace stay available.
            Throw New Global.System.ApplicationException("clsDbProduct.GetDataTableSearch: Error retrieving data from table ""Product"": " & ex.Message, ex)

        End Try

        ' This is reached only when the Try block has completed, so dt refers to the filled table.
        Return dt

    End Function

    Partial Friend Class clsDtProduct
    Inherits TypedTableBase(Of clsDrProduct)

        ''' <summary>
        ''' Each field holds the DataColumn for one table column, so row values can be read through
        ''' the column object instead of a name string. Every field is Nothing until something
        ''' assigns it, and none of the constructors below assigns one directly.
        ''' </summary>
        Private m_dcfldProductCode As DataColumn
        Private m_dcfldProductEANBarcode As DataColumn
        Private m_dcfldProductGeneralStatement As DataColumn
        Private m_dcfldProductDescription As DataColumn
        Private m_dcfldProductFixWeight As DataColumn
        Private m_dcfldProductMinWeight As DataColumn
        Private m_dcfldProductMaxWeight As DataColumn
        Private m_dcfldProductMSAGrade As DataColumn
        Private m_dcfldProductHungStyle As DataColumn
        Private m_dcfldMSAGrillGradeID As DataColumn
        Private m_dcfldMSACornGradeID As DataColumn
        Private m_dcfldMSARoastGradeID As DataColumn
        Private m_dcfldMSAStirFryGradeID As DataColumn
        Private m_dcfldMSASlowCookGradeID As DataColumn
        Private m_dcfldMSAThinSliceGradeID As DataColumn
        Private m_dcfldProductActive As DataColumn
        Private m_dcfldProductEnterPieces As DataColumn
        Private m_dcfldProductPrice As DataColumn
        Private m_dcfldProductUseExpiry As DataColumn
        Private m_dcfldProductTareWeight As DataColumn
        Private m_dcfldProductTypeID As DataColumn
        Private m_dcfldProductTax As DataColumn
        Private m_dcfldProductWeightBase As DataColumn
        Private m_dcfldSpecieCode As DataColumn
        ''' <summary>
        ''' Package is declared before Grade here, while the search query selects fldProductGrade
        ''' before fldProductPackage. Field order says nothing about column positions.
        ''' </summary>
        Private m_dcfldProductPackage As DataColumn
        Private m_dcfldProductGrade As DataColumn
        Private m_dcfldProductAccountingCode As DataColumn
        Private m_dcfldProductMinLevel As DataColumn
        Private m_dcfldProductValue As DataColumn
        Private m_dcfldProductLevel As DataColumn
        Private m_dcfldProductPieces As DataColumn
        Private m_dcfldProductMinLevel2 As DataColumn
        Private m_dcfldProductMaxLevel As DataColumn
        Private m_dcfldProductLevelDays As DataColumn
        Private m_dcfldProductLevelDays2 As DataColumn
        Private m_dcfldProductLastPrint As DataColumn
        Private m_dcfldProductTriger As DataColumn
        Private m_dcfldProductLastWarning As DataColumn
        Private m_dcfldProductMaxLevel2 As DataColumn
        Private m_dcfldProductLevelWeight As DataColumn
        Private m_dcfldProductCounter As DataColumn
        Private m_dcfldProductShelfSize As DataColumn
        Private m_dcfldProductPicked As DataColumn
        Private m_dcfldProductLocationID As DataColumn
        Private m_dcfldProductCustCode As DataColumn
        Private m_dcfldProductNonInventory As DataColumn
        Private m_dcfldProductPackets As DataColumn
        Private m_dcfldProductPacked As DataColumn
        Private m_dcfldProductPackedWeight As DataColumn
        ''' <summary>
        ''' The nutrition fields are listed in a different order from the query, which starts with
        ''' Allergens and Ingredients and puts FatTotal after fldProductCategoryID.
        ''' </summary>
        Private m_dcfldProductNutritionAllergens As DataColumn
        Private m_dcfldProductNutritionIngredients As DataColumn
        Private m_dcfldProductNutritionPotassium As DataColumn
        Private m_dcfldProductNutritionSodium As DataColumn
        Private m_dcfldProductNutritionSugars As DataColumn
        Private m_dcfldProductNutritionCarbTotal As DataColumn
        Private m_dcfldProductNutritionFat As DataColumn
        Private m_dcfldProductNutritionFatTotal As DataColumn
        Private m_dcfldProductNutritionProtein As DataColumn
        Private m_dcfldProductNutritionEnergy As DataColumn
        Private m_dcfldProductNutritionSize As DataColumn
        Private m_dcfldProductNutritionServes As DataColumn
        Private m_dcfldProductCategoryID As DataColumn
        Private m_dcfldProductCustom1 As DataColumn
        Private m_dcfldProductCustom2 As DataColumn
        Private m_dcfldProductCustom3 As DataColumn
        Private m_dcfldProductCustomText1 As DataColumn
        Private m_dcfldProductCustomText2 As DataColumn
        ''' <summary>
        ''' Every field from here down to fldProductCustom5 names a column that GetDataTableSearch
        ''' does not select, so the plain table it returns has no such columns.
        ''' </summary>
        Private m_dcfldProductRetailReadyPackage As DataColumn
        Private m_dcfldPriceRetailCost As DataColumn
        ''' <summary>
        ''' Retail prices 1 to 6 are declared together. Prices 7 to 10 come further down, after
        ''' fldProductPiecesDependent.
        ''' </summary>
        Private m_dcfldPriceRetailPrice1 As DataColumn
        Private m_dcfldPriceRetailPrice2 As DataColumn
        Private m_dcfldPriceRetailPrice3 As DataColumn
        Private m_dcfldPriceRetailPrice4 As DataColumn
        Private m_dcfldPriceRetailPrice5 As DataColumn
        Private m_dcfldPriceRetailPrice6 As DataColumn
        Private m_dcfldProductRetailReadyDescription As DataColumn
        Private m_dcfldProductPickedTarget As DataColumn
        Private m_dcfldProductPickedTargetWeight As DataColumn
        Private m_dcfldProductRetailReadyFixWeight As DataColumn
        Private m_dcfldProductPiecesDependent As DataColumn
        Private m_dcfldPriceRetailPrice7 As DataColumn
        Private m_dcfldPriceRetailPrice8 As DataColumn
        Private m_dcfldPriceRetailPrice9 As DataColumn
        Private m_dcfldPriceRetailPrice10 As DataColumn
        Private m_dcfldProductHideReplenishment As DataColumn
        Private m_dcfldProductWarningDays As DataColumn
        ''' <summary>
        ''' These two MSA grade-ID columns are not read by the search query, unlike the six grade
        ''' IDs declared above.
        ''' </summary>
        Private m_dcfldMSAShabuShabuGradeID As DataColumn
        Private m_dcfldMSAYakinikuGradeID As DataColumn
        Private m_dcfldProductFrozen As DataColumn
        Private m_dcfldProductExport As DataColumn
        Private m_dcfldProductCustom4 As DataColumn
        Private m_dcfldProductCustom5 As DataColumn
        ''' <summary>
        ''' These last seven fields drop the fld prefix that the others use, and the search query
        ''' reads no column with any of these names.
        ''' </summary>
        Private m_dcProductIsSynch As DataColumn
        Private m_dcProductLabel As DataColumn
        ''' <summary>
        ''' This is a separate column from fldProductPrice and from the numbered fldPriceRetailPrice
        ''' series.
        ''' </summary>
        Private m_dcProductPrice2 As DataColumn
        Private m_dcProductPosForeColor As DataColumn
        Private m_dcProductPosBackColor As DataColumn
        Private m_dcProductPosSortOrder As DataColumn
        Private m_dcProductMinPrice As DataColumn

        ''' <summary>
        ''' Builds an empty typed table. TableName is set first. InitClass then runs between
        ''' BeginInit and EndInit, so the table is in its initializing state while InitClass runs,
        ''' and deferred setup completes at EndInit.
        ''' </summary>
        Public Sub New()

            ' The base constructor runs before any property is set, so the TableName assignment
            ' below replaces the base table's default name.
            MyBase.New()

            ' This is the same name that GetDataTableSearch gives its plain result table.
            Me.TableName = "Product"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()

        End Sub

        ''' <summary>
        ''' Copies table-level settings from another DataTable. It copies no columns, rows or
        ''' constraints, and it calls neither InitClass nor InitVars, so every column property
        ''' returns Nothing afterwards. The source must belong to a DataSet, because table.DataSet
        ''' is read without a check and a table outside any DataSet throws NullReferenceException.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)

            MyBase.New()

            ' The name comes from the source, so a copy of a table with a different name keeps
            ' that name instead of "Product".
            Me.TableName = table.TableName

            ' A setting is copied only where the source overrides its DataSet. If the source
            ' merely inherits a value, this table leaves it unset too and keeps inheriting from
            ' whatever DataSet it later joins. For example, source CaseSensitive False under a
            ' DataSet that is also False is skipped, while source True under a False DataSet is
            ' copied.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then Me.CaseSensitive = table.CaseSensitive
            ' Locales are compared by their culture names through ToString. Two separate
            ' CultureInfo objects for the same culture therefore count as equal, and nothing is
            ' copied.
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then Me.Locale = table.Locale
            ' The same override-only rule applies to the XML namespace. Empty namespaces on both
            ' sides compare as equal, so nothing is copied.
            If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace

            ' Prefix and MinimumCapacity are copied whatever their values. MinimumCapacity only
            ' presizes row storage and does not cap how many rows the table may hold.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity

        End Sub

        ''' <summary>
        ''' Used when a serialized table is restored. The base constructor rebuilds the table's
        ''' contents from info first, and InitVars runs only after that, once the restored columns
        ''' exist.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)

            Me.InitVars()

        End Sub

        ''' <summary>
        ''' Each accessor below returns its field unchanged. That is the same DataColumn object on
        ''' every call, or Nothing on a table built by the copying constructor. Passing the column
        ''' object to a row's indexer avoids both a lookup by name and the risk of a misspelt name
        ''' string.
        ''' </summary>
        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductCode
            End Get
        End Property

        ''' <summary>
        ''' The search matches this column with a contains pattern on the barcode text.
        ''' </summary>
        Public ReadOnly Property fldProductEANBarcodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductEANBarcode
            End Get
        End Property

        Public ReadOnly Property fldProductGeneralStatementColumn() As DataColumn
            Get
                Return Me.m_dcfldProductGeneralStatement
            End Get
        End Property

        ''' <summary>
        ''' This is the second column the search matches. A row is returned only when both this
        ''' column and the barcode match.
        ''' </summary>
        Public ReadOnly Property fldProductDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldProductDescription
            End Get
        End Property

        Public ReadOnly Property fldProductFixWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductFixWeight
            End Get
        End Property

        Public ReadOnly Property fldProductMinWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductMinWeight
            End Get
        End Property

        Public ReadOnly Property fldProductMaxWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductMaxWeight
            End Get
        End Property

        Public ReadOnly Property fldProductMSAGradeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductMSAGrade
            End Get
        End Property

        Public ReadOnly Property fldProductHungStyleColumn() As DataColumn
            Get
                Return Me.m_dcfldProductHungStyle
            End Get
        End Property

        ''' <summary>
        ''' This is the first of six MSA grade-ID columns that the search query reads. Two more
        ''' grade IDs appear near the end of the class and are not read by it.
        ''' </summary>
        Public ReadOnly Property fldMSAGrillGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAGrillGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSACornGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSACornGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSARoastGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSARoastGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSAStirFryGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAStirFryGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSASlowCookGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSASlowCookGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSAThinSliceGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAThinSliceGradeID
            End Get
        End Property

        ''' <summary>
        ''' The search query filters on this column name with = 1, so every row that
        ''' GetDataTableSearch returns has 1 in it.
        ''' </summary>
        Public ReadOnly Property fldProductActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldProductActive
            End Get
        End Property

        Public ReadOnly Property fldProductEnterPiecesColumn() As DataColumn
            Get
                Return Me.m_dcfldProductEnterPieces
            End Get
        End Property

        Public ReadOnly Property fldProductPriceColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPrice
            End Get
        End Property

        Public ReadOnly Property fldProductUseExpiryColumn() As DataColumn
            Get
                Return Me.m_dcfldProductUseExpiry
            End Get
        End Property

        Public ReadOnly Property fldProductTareWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTareWeight
            End Get
        End Property

        Public ReadOnly Property fldProductTypeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTypeID
            End Get
        End Property

        Public ReadOnly Property fldProductTaxColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTax
            End Get
        End Property

        Public ReadOnly Property fldProductWeightBaseColumn() As DataColumn
            Get
                Return Me.m_dcfldProductWeightBase
            End Get
        End Property

        Public ReadOnly Property fldSpecieCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldSpecieCode
            End Get
        End Property

        Public ReadOnly Property fldProductPackageColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPackage
            End Get
        End Property

        Public ReadOnly Property fldProductGradeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductGrade
            End Get
        End Property

        Public ReadOnly Property fldProductAccountingCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductAccountingCode
            End Get
        End Property

        Public ReadOnly Property fldProductMinLevelColumn() As DataColumn
            Get
                Return Me.m_dcfldProductMinLevel
            End Get
        End Property

        Public ReadOnly Property fldProductValueColumn() As DataColumn
            Get
                Return Me.m_dcfldProductValue
            End Get
        End Property

        Public ReadOnly Property fldProductLevelColumn() As DataColumn
            Get
                Return Me.m_dcfldProductLevel
            End Get
        End Property

        Public ReadOnly Property fldProductPiecesColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPieces
            End Get
        End Property

        Public ReadOnly Property fldProductMinLevel2Column() As DataColumn
            Get
                Return Me.m_dcfldProductMinLevel2
            End Get
        End Property

        Public ReadOnly Property fldProductMaxLevelColumn() As DataColumn
            Get
                Return Me.m_dcfldProductMaxLevel
            End Get
        End Property

        Public ReadOnly Property fldProductLevelDaysColumn() As DataColumn
            Get
                Return Me.m_dcfldProductLevelDays
            End Get
        End Property

        Public ReadOnly Property fldProductLevelDays2Column() As DataColumn
            Get
                Return Me.m_dcfldProductLevelDays2
            End Get
        End Property

        Public ReadOnly Property fldProductLastPrintColumn() As DataColumn
            Get
                Return Me.m_dcfldProductLastPrint
            End Get
        End Property

        Public ReadOnly Property fldProductTrigerColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTriger
            End Get
        End Property

        Public ReadOnly Property fldProductLastWarningColumn() As DataColumn
            Get
                Return Me.m_dcfldProductLastWarning
            End Get
        End Property

        Public ReadOnly Property fldProductMaxLevel2Column() As DataColumn
            Get
                Return Me.m_dcfldProductMaxLevel2
            End Get
        End Property

        Public ReadOnly Property fldProductLevelWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductLevelWeight
            End Get
        End Property

        Public ReadOnly Property fldProductCounterColumn() As DataColumn
            Get
                Return Me.m_dcfldProductCounter
            End Get
        End Property

        Public ReadOnly Property fldProductShelfSizeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductShelfSize
            End Get
        End Property

        Public ReadOnly Property fldProductPickedColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPicked
            End Get
        End Property

        Public ReadOnly Property fldProductLocationIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProductLocationID
            End Get
        End Property

        Public ReadOnly Property fldProductCustCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductCustCode
            End Get
        End Property

        Public ReadOnly Property fldProductNonInventoryColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNonInventory
            End Get
        End Property

        Public ReadOnly Property fldProductPacketsColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPackets
            End Get
        End Property

        Public ReadOnly Property fldProductPackedColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPacked
            End Get
        End Property

        Public ReadOnly Property fldProductPackedWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPackedWeight
            End Get
        End Property

        ''' <summary>
        ''' From here through fldProductNutritionServes, the accessors cover the nutrition columns,
        ''' which the search query lists in its own order.
        ''' </summary>
        Public ReadOnly Property fldProductNutritionAllergensColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionAllergens
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionIngredientsColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionIngredients
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionPotassiumColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionPotassium
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionSodiumColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionSodium
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionSugarsColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionSugars
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionCarbTotalColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionCarbTotal
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionFatColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionFat
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionFatTotalColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionFatTotal
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionProteinColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionProtein
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionEnergyColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionEnergy
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionSizeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionSize
            End Get
        End Property

        Public ReadOnly Property fldProductNutritionServesColumn() As DataColumn
            Get
                Return Me.m_dcfldProductNutritionServes
            End Get
        End Property

        Public ReadOnly Property fldProductCategoryIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProductCategoryID
            End Get
        End Property

        Public ReadOnly Property fldProductCustom1Column() As DataColumn
            Get
                Return Me.m_dcfldProductCustom1
            End Get
        End Property

        Public ReadOnly Property fldProductCustom2Column() As DataColumn
            Get
                Return Me.m_dcfldProductCustom2
            End Get
        End Property

        Public ReadOnly Property fldProductCustom3Column() As DataColumn
            Get
                Return Me.m_dcfldProductCustom3
            End Get
        End Property

        Public ReadOnly Property fldProductCustomText1Column() As DataColumn
            Get
                Return Me.m_dcfldProductCustomText1
            End Get
        End Property

        Public ReadOnly Property fldProductCustomText2Column() As DataColumn
            Get
                Return Me.m_dcfldProductCustomText2
            End Get
        End Property

        ''' <summary>
        ''' From here on, each accessor names a column the search query does not select. Reading the
        ''' table from GetDataTableSearch by one of these names fails, because a DataRow throws
        ''' ArgumentException for a column name its table lacks.
        ''' </summary>
        Public ReadOnly Property fldProductRetailReadyPackageColumn() As DataColumn
            Get
                Return Me.m_dcfldProductRetailReadyPackage
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailCostColumn() As DataColumn
            Get
                Return Me.m_dcfldPriceRetailCost
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice1Column() As DataColumn
            Get
                Return Me.m_dcfldPriceRetailPrice1
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice2Column() As DataColumn
            Get
                Return Me.m_dcfldPriceRetailPrice2
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice3Column() As DataColumn
            Get
                Return Me.m_dcfldPriceRetailPrice3
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice4Column() As DataColumn
            Get
                Return Me.m_dcfldPriceRetailPrice4
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice5Column() As DataColumn
            Get
                Return Me.m_dcfldPriceRetailPrice5
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice6Column() As DataColumn
            Get
                Return Me.m_dcfldPriceRetailPrice6
            End Get
        End Property

        Public ReadOnly Property fldProductRetailReadyDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldProductRetailReadyDescription
            End Get
        End Property

        Public ReadOnly Property fldProductPickedTargetColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPickedTarget
            End Get
        End Property

        Public ReadOnly Property fldProductPickedTargetWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPickedTargetWeight
            End Get
        End Property

        Public ReadOnly Property fldProductRetailReadyFixWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldProductRetailReadyFixWeight
            End Get
        End Property

        Public ReadOnly Property fldProductPiecesDependentColumn() As DataColumn
            Get
                Return Me.m_dcfldProductPiecesDependent
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice7Column() As DataColumn
            Get
                Return Me.m_dcfldPriceRetailPrice7
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice8Column() As DataColumn
            Get
                Return Me.m_dcfldPriceRetailPrice8
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice9Column() As DataColumn
            Get
                Return Me.m_dcfldPriceRetailPrice9
            End Get
        End Property

        Public ReadOnly Property fldPriceRetailPrice10Column() As DataColumn
            Get
                Return Me.m_dcfldPriceRetailPrice10
            End Get
        End Property

        ''' <summary>
        ''' This column and the warning-days column after it are typed-table columns that the search
        ''' query does not read.
        ''' </summary>
        Public ReadOnly Property fldProductHideReplenishmentColumn() As DataColumn
            Get
                Return Me.m_dcfldProductHideReplenishment
            End Get
        End Property

        Public ReadOnly Property fldProductWarningDaysColumn() As DataColumn
            Get
                Return Me.m_dcfldProductWarningDays
            End Get
        End Property

        Public ReadOnly Property fldMSAShabuShabuGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAShabuShabuGradeID
            End Get
        End Property

        Public ReadOnly Property fldMSAYakinikuGradeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAYakinikuGradeID
            End Get
        End Property

        Public ReadOnly Property fldProductFrozenColumn() As DataColumn
            Get
                Return Me.m_dcfldProductFrozen
            End Get
        End Property

        Public ReadOnly Property fldProductExportColumn() As DataColumn
            Get
                Return Me.m_dcfldProductExport
            End Get
        End Property

        Public ReadOnly Property fldProductCustom4Column() As DataColumn
            Get
                Return Me.m_dcfldProductCustom4
            End Get
        End Property

        Public ReadOnly Property fldProductCustom5Column() As DataColumn
            Get
                Return Me.m_dcfldProductCustom5
            End Get
        End Property

        ''' <summary>
        ''' The remaining seven accessors drop the fld prefix in both the property name and the
        ''' field name.
        ''' </summary>
        Public ReadOnly Property ProductIsSynchColumn() As DataColumn
            Get
                Return Me.m_dcProductIsSynch
            End Get
        End Property

        Public ReadOnly Property ProductLabelColumn() As DataColumn
            Get
                Return Me.m_dcProductLabel
            End Get
        End Property

        Public ReadOnly Property ProductPrice2Column() As DataColumn
            Get
                Return Me.m_dcProductPrice2
            End Get
        End Property

        Public ReadOnly Property ProductPosForeColorColumn() As DataColumn
            Get
                Return Me.m_dcProductPosForeColor
            End Get
        End Property

        Public ReadOnly Property ProductPosBackColorColumn() As DataColumn
            Get
                Return Me.m_dcProductPosBackColor
            End Get
        End Property

        Public ReadOnly Property ProductPosSortOrderColumn() As DataColumn
            Get
                Return Me.m_dcProductPosSortOrder
            End Get
        End Property

        Public ReadOnly Property ProductMinPriceColumn() As DataColumn
            Get
                Return Me.m_dcProductMinPrice
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that AcceptChanges has not yet
        ''' removed, so it can exceed the number of rows still in use. On an empty table it is 0.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Because this is the default property, a table variable can be indexed directly, as
        ''' table(0). Valid indexes run from 0 to Count - 1, and anything outside that range makes
        ''' Rows throw IndexOutOfRangeException. The cast throws InvalidCastException for any row
        ''' whose runtime type is not clsDrProduct.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrProduct
            Get
                Return CType(Me.Rows(index), clsDrProduct)
            End Get
        End Property

        ''' <summary>
        ''' These four typed events are separate from the base RowChanging, RowChanged, RowDeleting
        ''' and RowDeleted events. A handler added to one of them runs only when this class raises
        ''' that event, not whenever the matching base event fires.
        ''' </summary>
        Public Event ProductRowChanging As ProductRowChangeEventHandler
        Public Event ProductRowChanged As ProductRowChangeEventHandler
        Public Event ProductRowDeleting As ProductRowChangeEventHandler
        Public Event ProductRowDeleted As ProductRowChangeEventHandler

    End Class

End Class
