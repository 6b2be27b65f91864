' Typed access to product rows: the nested row class inherits DataRow and gives each product
' column a typed property, alongside Is...Null tests and Set...Null writers. Every accessor goes
' through the DataRow indexer with a column object taken from the m_dtProduct field, so all values
' live in the owning DataTable and the class keeps no copies of its own. Reads convert the stored
' object with CType and turn an InvalidCastException, which a DBNull cell produces, into a
' StrongTypingException. Callers should test Is...Null before reading any column that may be
' empty. Set...Null stores Convert.DBNull, and the matching test then reports True.
Partial Friend NotInheritable Class clsRalbetoDbProduct


    Partial Friend Class clsRalbetoDrProduct
        Inherits DataRow

        ''' <summary>
        ''' Reads the ProductTax cell as Boolean. CType on an Object goes through the Visual Basic
        ''' runtime conversion, so a boxed Boolean comes back directly, while a DBNull cell raises
        ''' InvalidCastException, which the Catch below rewraps.
        ''' </summary>
        Public Property ProductTax() As Boolean
            Get
                Try
                    ' Indexing by the DataColumn object rather than by the column name avoids a
                    ' name lookup on every read and ties the row to the column objects its table
                    ' exposes.
                    Return CType(Me(Me.m_dtProduct.ProductTaxColumn), Boolean)
                Catch e As InvalidCastException
                    ' The caught InvalidCastException is kept as InnerException. The message names
                    ' the column and the table label 'dtDataTable', so a stack trace points at the
                    ' empty cell.
                    Throw New StrongTypingException("The value for column 'ProductTax' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                ' Assigning through the indexer lets the DataTable check the value against the
                ' column and raise its ColumnChanging and ColumnChanged events, so listeners on
                ' the table see every typed write.
                Me(Me.m_dtProduct.ProductTaxColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Guard for the getter. True means the cell holds DBNull and reading ProductTax would
        ''' throw. This can happen, for example, on a row whose ProductTax was never set and whose
        ''' column has no default value.
        ''' </summary>
        Public Function IsProductTaxNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductTaxColumn)
        End Function

        ''' <summary>
        ''' Convert.DBNull is the same object as DBNull.Value. After this call IsProductTaxNull
        ''' returns True, and the getter throws until a value is assigned again. If the column does
        ''' not allow DBNull, the table refuses the write with an exception.
        ''' </summary>
        Public Sub SetProductTaxNull()
            Me(Me.m_dtProduct.ProductTaxColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer read of ProductLocationID. The runtime conversion also accepts other boxed
        ''' numeric types, but a value outside the Integer range raises OverflowException. The Catch
        ''' does not handle that exception, so it reaches the caller unwrapped.
        ''' </summary>
        Public Property ProductLocationID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductLocationIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductLocationID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(Me.m_dtProduct.ProductLocationIDColumn) = value
            End Set
        End Property

        Public Function IsProductLocationIDNull() As Boolean
            ' Compares the cell with DBNull only. A stored 0 is a real value and returns False.
            Return Me.IsNull(Me.m_dtProduct.ProductLocationIDColumn)
        End Function

        Public Sub SetProductLocationIDNull()
            ' Clears the location so that IsProductLocationIDNull reports True. ProductLocationID
            ' must not be read again until it is reassigned.
            Me(Me.m_dtProduct.ProductLocationIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal read of ProductWeight. A boxed Double or Integer converts through the runtime.
        ''' DBNull is the case the Catch rewraps.
        ''' </summary>
        Public Property ProductWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                ' The table converts the Decimal to the column's DataType where it can, so the
                ' stored type follows the column rather than this property.
                Me(Me.m_dtProduct.ProductWeightColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Test before reading ProductWeight. The result is True only for DBNull, so a weight of 0
        ''' reads back normally.
        ''' </summary>
        Public Function IsProductWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductWeightColumn)
        End Function

        Public Sub SetProductWeightNull()
            Me(Me.m_dtProduct.ProductWeightColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A String property, so an empty cell does not come back as Nothing or "". A DBNull cell
        ''' fails the String conversion with InvalidCastException, and the Catch rethrows it as
        ''' StrongTypingException.
        ''' </summary>
        Public Property ProductTypeOrder() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductTypeOrderColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductTypeOrder' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                ' A String assigned here is stored as text. To mark the value as absent, use
                ' SetProductTypeOrderNull instead of assigning an empty string.
                Me(Me.m_dtProduct.ProductTypeOrderColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Callers that want "" for an empty order value must branch on this test first, because
        ''' the getter offers no default.
        ''' </summary>
        Public Function IsProductTypeOrderNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductTypeOrderColumn)
        End Function

        Public Sub SetProductTypeOrderNull()
            Me(Me.m_dtProduct.ProductTypeOrderColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Short read of SpecieCode, limited to -32768 through 32767. A stored 40000, for example,
        ''' raises OverflowException from the conversion and escapes uncaught, unlike the DBNull
        ''' case.
        ''' </summary>
        Public Property SpecieCode() As Short
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.SpecieCodeColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SpecieCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Short)
                ' The Short is stored through the indexer. The column's DataType decides how the
                ' table keeps it, and the getter converts it back to Short.
                Me(Me.m_dtProduct.SpecieCodeColumn) = value
            End Set
        End Property

        Public Function IsSpecieCodeNull() As Boolean
            ' True only when SpecieCode holds DBNull. A code of 0 counts as present.
            Return Me.IsNull(Me.m_dtProduct.SpecieCodeColumn)
        End Function

        Public Sub SetSpecieCodeNull()
            Me(Me.m_dtProduct.SpecieCodeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer read of ProductAreaID. It handles DBNull and range overflow the same way as
        ''' ProductLocationID.
        ''' </summary>
        Public Property ProductAreaID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductAreaIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductAreaID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(Me.m_dtProduct.ProductAreaIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Check this before reading ProductAreaID on rows whose area may never have been filled
        ''' in.
        ''' </summary>
        Public Function IsProductAreaIDNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductAreaIDColumn)
        End Function

        Public Sub SetProductAreaIDNull()
            Me(Me.m_dtProduct.ProductAreaIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer read of ProductGroupID. Only InvalidCastException is converted into
        ''' StrongTypingException.
        ''' </summary>
        Public Property ProductGroupID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductGroupIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductGroupID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(Me.m_dtProduct.ProductGroupIDColumn) = value
            End Set
        End Property

        Public Function IsProductGroupIDNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductGroupIDColumn)
        End Function

        ''' <summary>
        ''' After this call the group reads as empty through IsProductGroupIDNull, and the getter
        ''' throws until a group is set.
        ''' </summary>
        Public Sub SetProductGroupIDNull()
            Me(Me.m_dtProduct.ProductGroupIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal read of ProductCost. For example, a cell holding 12.50 returns 12.50D, while a
        ''' DBNull cell throws StrongTypingException with the original cast failure inside.
        ''' </summary>
        Public Property ProductCost() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductCostColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductCost' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.ProductCostColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Distinguishes an unknown cost (DBNull) from a cost of zero, which this test reports as
        ''' False.
        ''' </summary>
        Public Function IsProductCostNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductCostColumn)
        End Function

        Public Sub SetProductCostNull()
            Me(Me.m_dtProduct.ProductCostColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Boolean read of ProductOrderWarn. The runtime conversion treats a nonzero number as True
        ''' and 0 as False, and it parses strings such as "True". DBNull is the only case the Catch
        ''' rewraps.
        ''' </summary>
        Public Property ProductOrderWarn() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductOrderWarnColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductOrderWarn' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(Me.m_dtProduct.ProductOrderWarnColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' True means no warning flag has been stored. The getter would throw in that case rather
        ''' than return False.
        ''' </summary>
        Public Function IsProductOrderWarnNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductOrderWarnColumn)
        End Function

        Public Sub SetProductOrderWarnNull()
            Me(Me.m_dtProduct.ProductOrderWarnColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String read of the first free-text field. It shares the DBNull behavior of the other
        ''' String properties: the read throws rather than returning Nothing.
        ''' </summary>
        Public Property ProductCustomText1() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductCustomText1Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductCustomText1' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.ProductCustomText1Column) = value
            End Set
        End Property

        Public Function IsProductCustomText1Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductCustomText1Column)
        End Function

        ''' <summary>
        ''' Stores DBNull so that IsProductCustomText1Null reports the field as empty.
        ''' </summary>
        Public Sub SetProductCustomText1Null()
            Me(Me.m_dtProduct.ProductCustomText1Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Second free-text field, read the same way as ProductCustomText1.
        ''' </summary>
        Public Property ProductCustomText2() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductCustomText2Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductCustomText2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.ProductCustomText2Column) = value
            End Set
        End Property

        Public Function IsProductCustomText2Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductCustomText2Column)
        End Function

        Public Sub SetProductCustomText2Null()
            Me(Me.m_dtProduct.ProductCustomText2Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String read of ProductCustomerCode. An empty cell must be detected with
        ''' IsProductCustomerCodeNull, because the getter throws on DBNull.
        ''' </summary>
        Public Property ProductCustomerCode() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductCustomerCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductCustomerCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.ProductCustomerCodeColumn) = value
            End Set
        End Property

        Public Function IsProductCustomerCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductCustomerCodeColumn)
        End Function

        Public Sub SetProductCustomerCodeNull()
            Me(Me.m_dtProduct.ProductCustomerCodeColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Boolean read of ProductIsSynch, converted by the runtime the same way as
        ''' ProductOrderWarn.
        ''' </summary>
        Public Property ProductIsSynch() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductIsSynchColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductIsSynch' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(Me.m_dtProduct.ProductIsSynchColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' True when the flag holds DBNull. Together with the getter this allows three states:
        ''' True, False or unset.
        ''' </summary>
        Public Function IsProductIsSynchNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductIsSynchColumn)
        End Function

        Public Sub SetProductIsSynchNull()
            Me(Me.m_dtProduct.ProductIsSynchColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer read of PackSizeID. Overflow from the conversion is not caught, so only the
        ''' DBNull case becomes a StrongTypingException.
        ''' </summary>
        Public Property PackSizeID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.PackSizeIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PackSizeID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(Me.m_dtProduct.PackSizeIDColumn) = value
            End Set
        End Property

        Public Function IsPackSizeIDNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.PackSizeIDColumn)
        End Function

        Public Sub SetPackSizeIDNull()
            Me(Me.m_dtProduct.PackSizeIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Date read of ProductLastSyncBL. A boxed DateTime returns directly, while a string cell
        ''' would be parsed by the runtime conversion using the current culture. DBNull is
        ''' rewrapped.
        ''' </summary>
        Public Property ProductLastSyncBL() As Date
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductLastSyncBLColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductLastSyncBL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Date)
                Me(Me.m_dtProduct.ProductLastSyncBLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' A row that has never been synced this way keeps DBNull here, so test this before reading
        ''' the date.
        ''' </summary>
        Public Function IsProductLastSyncBLNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductLastSyncBLColumn)
        End Function

        Public Sub SetProductLastSyncBLNull()
            Me(Me.m_dtProduct.ProductLastSyncBLColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Date read of ProductLastSyncBN, with the same conversion and DBNull handling as
        ''' ProductLastSyncBL.
        ''' </summary>
        Public Property ProductLastSyncBN() As Date
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductLastSyncBNColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductLastSyncBN' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Date)
                Me(Me.m_dtProduct.ProductLastSyncBNColumn) = value
            End Set
        End Property

        Public Function IsProductLastSyncBNNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductLastSyncBNColumn)
        End Function

        Public Sub SetProductLastSyncBNNull()
            ' Resets this sync timestamp to DBNull, so IsProductLastSyncBNNull becomes True.
            Me(Me.m_dtProduct.ProductLastSyncBNColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Date read of ProductLastSyncFS, the third sync timestamp, with the same conversion and
        ''' DBNull handling as ProductLastSyncBL.
        ''' </summary>
        Public Property ProductLastSyncFS() As Date
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductLastSyncFSColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductLastSyncFS' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Date)
                Me(Me.m_dtProduct.ProductLastSyncFSColumn) = value
            End Set
        End Property

        Public Function IsProductLastSyncFSNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductLastSyncFSColumn)
        End Function

        Public Sub SetProductLastSyncFSNull()
            Me(Me.m_dtProduct.ProductLastSyncFSColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' String read of ProductBrandName. DBNull throws StrongTypingException rather than
        ''' yielding an empty name.
        ''' </summary>
        Public Property ProductBrandName() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductBrandNameColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductBrandName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.ProductBrandNameColumn) = value
            End Set
        End Property

        Public Function IsProductBrandNameNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductBrandNameColumn)
        End Function

        Public Sub SetProductBrandNameNull()
            Me(Me.m_dtProduct.ProductBrandNameColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer read of UnitOfMeasureID, with the same conversion rules as the other Integer
        ''' columns.
        ''' </summary>
        Public Property UnitOfMeasureID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.UnitOfMeasureIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'UnitOfMeasureID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(Me.m_dtProduct.UnitOfMeasureIDColumn) = value
            End Set
        End Property

        Public Function IsUnitOfMeasureIDNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.UnitOfMeasureIDColumn)
        End Function

        Public Sub SetUnitOfMeasureIDNull()
            Me(Me.m_dtProduct.UnitOfMeasureIDColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal read of ProductCurrentQTY. A stored quantity of 0 reads as 0D, and only DBNull
        ''' makes the getter throw.
        ''' </summary>
        Public Property ProductCurrentQTY() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductCurrentQTYColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductCurrentQTY' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.ProductCurrentQTYColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Lets callers tell a quantity that was never recorded apart from a zero quantity.
        ''' </summary>
        Public Function IsProductCurrentQTYNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductCurrentQTYColumn)
        End Function

        Public Sub SetProductCurrentQTYNull()
            Me(Me.m_dtProduct.ProductCurrentQTYColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal read of ProductCurrentWeight, with the same conversion and DBNull rule as
        ''' ProductCurrentQTY.
        ''' </summary>
        Public Property ProductCurrentWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductCurrentWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductCurrentWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.ProductCurrentWeightColumn) = value
            End Set
        End Property

        Public Function IsProductCurrentWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductCurrentWeightColumn)
        End Function

        Public Sub SetProductCurrentWeightNull()
            Me(Me.m_dtProduct.ProductCurrentWeightColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' PriceLvl21 begins a run of Decimal price properties up to PriceLvl30. Each run member
        ''' reads its own column through the same CType-and-rewrap pattern, so a missing price
        ''' throws unless its Is...Null test is checked first.
        ''' </summary>
        Public Property PriceLvl21() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.PriceLvl21Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PriceLvl21' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl21Column) = value
            End Set
        End Property

        ''' <summary>
        ''' True when this price level holds DBNull. A price of 0 returns False and reads normally.
        ''' </summary>
        Public Function IsPriceLvl21Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.PriceLvl21Column)
        End Function

        Public Sub SetPriceLvl21Null()
            Me(Me.m_dtProduct.PriceLvl21Column) = Convert.DBNull
        End Sub

        Public Property PriceLvl22() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.PriceLvl22Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PriceLvl22' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl22Column) = value
            End Set
        End Property

        Public Function IsPriceLvl22Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.PriceLvl22Column)
        End Function

        Public Sub SetPriceLvl22Null()
            Me(Me.m_dtProduct.PriceLvl22Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal read of PriceLvl23. Like its neighbors, it lets OverflowException from the
        ''' conversion pass through unwrapped.
        ''' </summary>
        Public Property PriceLvl23() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.PriceLvl23Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PriceLvl23' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl23Column) = value
            End Set
        End Property

        Public Function IsPriceLvl23Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.PriceLvl23Column)
        End Function

        Public Sub SetPriceLvl23Null()
            Me(Me.m_dtProduct.PriceLvl23Column) = Convert.DBNull
        End Sub

        Public Property PriceLvl24() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.PriceLvl24Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PriceLvl24' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl24Column) = value
            End Set
        End Property

        Public Function IsPriceLvl24Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.PriceLvl24Column)
        End Function

        Public Sub SetPriceLvl24Null()
            Me(Me.m_dtProduct.PriceLvl24Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal read of PriceLvl25. For example, a stored 9.99 returns 9.99D.
        ''' </summary>
        Public Property PriceLvl25() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.PriceLvl25Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PriceLvl25' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl25Column) = value
            End Set
        End Property

        Public Function IsPriceLvl25Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.PriceLvl25Column)
        End Function

        Public Sub SetPriceLvl25Null()
            Me(Me.m_dtProduct.PriceLvl25Column) = Convert.DBNull
        End Sub

        Public Property PriceLvl26() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.PriceLvl26Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PriceLvl26' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl26Column) = value
            End Set
        End Property

        Public Function IsPriceLvl26Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.PriceLvl26Column)
        End Function

        Public Sub SetPriceLvl26Null()
            Me(Me.m_dtProduct.PriceLvl26Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal read of PriceLvl27, following the same pattern as the other price levels.
        ''' </summary>
        Public Property PriceLvl27() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.PriceLvl27Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PriceLvl27' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl27Column) = value
            End Set
        End Property

        Public Function IsPriceLvl27Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.PriceLvl27Column)
        End Function

        Public Sub SetPriceLvl27Null()
            Me(Me.m_dtProduct.PriceLvl27Column) = Convert.DBNull
        End Sub

        Public Property PriceLvl28() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.PriceLvl28Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PriceLvl28' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl28Column) = value
            End Set
        End Property

        Public Function IsPriceLvl28Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.PriceLvl28Column)
        End Function

        Public Sub SetPriceLvl28Null()
            Me(Me.m_dtProduct.PriceLvl28Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal read of PriceLvl29. Test IsPriceLvl29Null before reading a level that may be
        ''' empty.
        ''' </summary>
        Public Property PriceLvl29() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.PriceLvl29Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PriceLvl29' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl29Column) = value
            End Set
        End Property

        Public Function IsPriceLvl29Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.PriceLvl29Column)
        End Function

        Public Sub SetPriceLvl29Null()
            Me(Me.m_dtProduct.PriceLvl29Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' PriceLvl30 is the last property in the price run. Its getter, null test and null setter
        ''' mirror PriceLvl21.
        ''' </summary>
        Public Property PriceLvl30() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.PriceLvl30Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'PriceLvl30' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl30Column) = value
            End Set
        End Property

        Public Function IsPriceLvl30Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.PriceLvl30Column)
        End Function

        ''' <summary>
        ''' Clears this price level to DBNull, so IsPriceLvl30Null then reports True.
        ''' </summary>
        Public Sub SetPriceLvl30Null()
            Me(Me.m_dtProduct.PriceLvl30Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Third free-text field, read through the String conversion. A DBNull cell is rethrown as
        ''' StrongTypingException.
        ''' </summary>
        Public Property ProductCustomText3() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductCustomText3Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductCustomText3' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.ProductCustomText3Column) = value
            End Set
        End Property

        Public Function IsProductCustomText3Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.ProductCustomText3Column)
        End Function

        Public Sub SetProductCustomText3Null()
            Me(Me.m_dtProduct.ProductCustomText3Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Fourth free-text field, read the same way as the other custom text fields.
        ''' </summary>
        Public Property ProductCustomText4() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.ProductCustomText4Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductCustomText4' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                ' Writes the text through the indexer, so the DataTable applies its column checks
                ' and raises its change events for this field too.
                Me(Me.m_dtProduct.ProductCustomText4Column) = value
            End Set
        End Property

    End Class


End Class
