' Extends the nested row class clsDrProduct with typed accessors for product storage, packing,
' nutrition, category, custom-text and retail-price cells. Every property reads its cell through
' the DataRow indexer, using a DataColumn object taken from m_dtProduct rather than a name string,
' and converts it with CType. An InvalidCastException from that conversion, which is what a DBNull
' cell produces, is rethrown as a StrongTypingException with the original kept as the inner
' exception. Each IsXNull function asks DataRow.IsNull about the same column and each SetXNull sub
' writes System.Convert.DBNull into it, so a caller that tests IsXNull before reading never meets
' the exception. Setters write straight through the indexer, so type and constraint checks happen
' inside the DataRow.
Partial Class clsDbProduct

Partial Friend Class clsDrProduct
    Inherits DataRow

    ''' <summary>
    ''' Passes the column object, not its name, to DataRow.IsNull, so the test is True only while
    ''' the counter cell holds DBNull.
    ''' </summary>
    Public Function IsfldProductCounterNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductCounterColumn)
    End Function

    ''' <summary>
    ''' System.Convert.DBNull is the DBNull.Value singleton, so after this call
    ''' IsfldProductCounterNull returns True. Like any indexer write, it goes through the row's
    ''' change handling, so a row that is attached and Unchanged becomes Modified.
    ''' </summary>
    Public Sub SetfldProductCounterNull()
        Me(Me.m_dtProduct.fldProductCounterColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Integer accessor for the shelf-size cell. A DBNull cell does not read back as 0: the getter
    ''' throws, so test IsfldProductShelfSizeNull first when the column may be empty.
    ''' </summary>
    Public Property fldProductShelfSize() As Integer
        Get
            ' The Try wraps only the conversion. CType from the boxed cell value to Integer raises
            ' InvalidCastException when the cell is DBNull, and the Catch below turns that into
            ' the typed-row exception.
            Try
                Return CType(Me(Me.m_dtProduct.fldProductShelfSizeColumn), Integer)
            Catch e As InvalidCastException
                ' The caught exception goes in as InnerException, so the stack of the failed cast
                ' survives. Any InvalidCastException raised by the conversion is wrapped the same
                ' way and gets this same message.
                Throw New StrongTypingException("The value for column 'fldProductShelfSize' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Integer)
            ' Boxes the Integer and stores it through the indexer. The DataRow checks the value
            ' against the column's type and constraints, so a value the column rejects throws from
            ' the indexer, not from this property.
            Me(Me.m_dtProduct.fldProductShelfSizeColumn) = value
        End Set
    End Property

    ''' <summary>
    ''' Example: right after SetfldProductShelfSizeNull this returns True, and reading
    ''' fldProductShelfSize at that point throws StrongTypingException instead of returning a
    ''' number.
    ''' </summary>
    Public Function IsfldProductShelfSizeNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductShelfSizeColumn)
    End Function

    Public Sub SetfldProductShelfSizeNull()
        Me(Me.m_dtProduct.fldProductShelfSizeColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Integer accessor for the picked column. It follows the same get, test and clear contract as
    ''' fldProductShelfSize above, including the exception on a DBNull cell.
    ''' </summary>
    Public Property fldProductPicked() As Integer
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductPickedColumn), Integer)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductPicked' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Integer)
            Me(Me.m_dtProduct.fldProductPickedColumn) = value
        End Set
    End Property

    ''' <summary>
    ''' Checks the same column object the property reads, so the result tells exactly whether the
    ''' getter would hit the DBNull cast failure.
    ''' </summary>
    Public Function IsfldProductPickedNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductPickedColumn)
    End Function

    ''' <summary>
    ''' Storing DBNull is the only way here to make the cell empty again. Assigning 0 through
    ''' fldProductPicked stores a real zero, and IsfldProductPickedNull then returns False.
    ''' </summary>
    Public Sub SetfldProductPickedNull()
        Me(Me.m_dtProduct.fldProductPickedColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Long accessor for the location ID cell. Because an empty cell throws instead of yielding 0,
    ''' code that uses this value as a lookup key should branch on IsfldProductLocationIDNull first
    ''' rather than catching the exception.
    ''' </summary>
    Public Property fldProductLocationID() As Long
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductLocationIDColumn), Long)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductLocationID' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Long)
            Me(Me.m_dtProduct.fldProductLocationIDColumn) = value
        End Set
    End Property

    Public Function IsfldProductLocationIDNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductLocationIDColumn)
    End Function

    ''' <summary>
    ''' After this call the getter above throws until a new Long is assigned through the property.
    ''' </summary>
    Public Sub SetfldProductLocationIDNull()
        Me(Me.m_dtProduct.fldProductLocationIDColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' String accessor for the customer code cell. A DBNull cell does not come back as Nothing or
    ''' an empty string: the CType to String fails, and the getter throws StrongTypingException, so
    ''' IsfldProductCustCodeNull is how absence is detected.
    ''' </summary>
    Public Property fldProductCustCode() As String
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductCustCodeColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductCustCode' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            ' Writes the string through the indexer unchanged. No trimming or length check is done
            ' here, so any limit the column enforces is reported by the DataRow.
            Me(Me.m_dtProduct.fldProductCustCodeColumn) = value
        End Set
    End Property

    Public Function IsfldProductCustCodeNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductCustCodeColumn)
    End Function

    Public Sub SetfldProductCustCodeNull()
        Me(Me.m_dtProduct.fldProductCustCodeColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Boolean accessor for the non-inventory flag. A DBNull cell is neither True nor False here.
    ''' Reading it throws, so a three-state check needs IsfldProductNonInventoryNull before the
    ''' property.
    ''' </summary>
    Public Property fldProductNonInventory() As Boolean
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNonInventoryColumn), Boolean)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductNonInventory' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Boolean)
            Me(Me.m_dtProduct.fldProductNonInventoryColumn) = value
        End Set
    End Property

    ''' <summary>
    ''' Example: a freshly nulled flag gives True here. After assigning False through the property
    ''' this returns False, and the getter returns False.
    ''' </summary>
    Public Function IsfldProductNonInventoryNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNonInventoryColumn)
    End Function

    Public Sub SetfldProductNonInventoryNull()
        Me(Me.m_dtProduct.fldProductNonInventoryColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for the packets cell. Decimal holds fractional counts exactly, so a stored
    ''' 2.5 reads back as 2.5. A DBNull cell throws rather than reading as 0.
    ''' </summary>
    Public Property fldProductPackets() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductPacketsColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductPackets' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductPacketsColumn) = value
        End Set
    End Property

    Public Function IsfldProductPacketsNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductPacketsColumn)
    End Function

    ''' <summary>
    ''' Clearing this cell does not touch fldProductPacked or fldProductPackedWeight. Each column is
    ''' nulled only by its own SetXNull call.
    ''' </summary>
    Public Sub SetfldProductPacketsNull()
        Me(Me.m_dtProduct.fldProductPacketsColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for the packed cell. It is independent of fldProductPackets: the code never
    ''' derives or checks one from the other.
    ''' </summary>
    Public Property fldProductPacked() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductPackedColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductPacked' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductPackedColumn) = value
        End Set
    End Property

    Public Function IsfldProductPackedNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductPackedColumn)
    End Function

    Public Sub SetfldProductPackedNull()
        Me(Me.m_dtProduct.fldProductPackedColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for the packed-weight cell, with the same DBNull-to-StrongTypingException
    ''' behaviour as the other Decimal properties.
    ''' </summary>
    Public Property fldProductPackedWeight() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductPackedWeightColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductPackedWeight' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductPackedWeightColumn) = value
        End Set
    End Property

    Public Function IsfldProductPackedWeightNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductPackedWeightColumn)
    End Function

    ''' <summary>
    ''' Leaves the weight cell as DBNull, so any caller summing weights across rows must skip rows
    ''' where IsfldProductPackedWeightNull is True, or the getter will throw.
    ''' </summary>
    Public Sub SetfldProductPackedWeightNull()
        Me(Me.m_dtProduct.fldProductPackedWeightColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' String accessor for the allergen text cell. The whole cell value is returned as one string,
    ''' and no splitting or parsing of its contents happens here.
    ''' </summary>
    Public Property fldProductNutritionAllergens() As String
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNutritionAllergensColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductNutritionAllergens' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(Me.m_dtProduct.fldProductNutritionAllergensColumn) = value
        End Set
    End Property

    ''' <summary>
    ''' An empty string stored in this cell is not DBNull, so this returns False for it. Only
    ''' SetfldProductNutritionAllergensNull or a DBNull loaded from the source makes it True.
    ''' </summary>
    Public Function IsfldProductNutritionAllergensNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNutritionAllergensColumn)
    End Function

    Public Sub SetfldProductNutritionAllergensNull()
        Me(Me.m_dtProduct.fldProductNutritionAllergensColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' String accessor for the ingredients text, read and written whole, like the allergen cell.
    ''' </summary>
    Public Property fldProductNutritionIngredients() As String
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNutritionIngredientsColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductNutritionIngredients' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(Me.m_dtProduct.fldProductNutritionIngredientsColumn) = value
        End Set
    End Property

    Public Function IsfldProductNutritionIngredientsNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNutritionIngredientsColumn)
    End Function

    Public Sub SetfldProductNutritionIngredientsNull()
        Me(Me.m_dtProduct.fldProductNutritionIngredientsColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' From here to fldProductNutritionServes, each nutrition value is a separate Decimal cell.
    ''' None is computed from another in this code, so changing one leaves the rest as they were.
    ''' </summary>
    Public Property fldProductNutritionPotassium() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNutritionPotassiumColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductNutritionPotassium' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductNutritionPotassiumColumn) = value
        End Set
    End Property

    ''' <summary>
    ''' Nutrition cells can be empty independently. A row may have sodium set while potassium is
    ''' DBNull, so each value needs its own IsXNull test before display.
    ''' </summary>
    Public Function IsfldProductNutritionPotassiumNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNutritionPotassiumColumn)
    End Function

    Public Sub SetfldProductNutritionPotassiumNull()
        Me(Me.m_dtProduct.fldProductNutritionPotassiumColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for sodium. Reading a DBNull cell throws StrongTypingException with the
    ''' cast failure kept as the inner exception.
    ''' </summary>
    Public Property fldProductNutritionSodium() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNutritionSodiumColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductNutritionSodium' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductNutritionSodiumColumn) = value
        End Set
    End Property

    Public Function IsfldProductNutritionSodiumNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNutritionSodiumColumn)
    End Function

    Public Sub SetfldProductNutritionSodiumNull()
        Me(Me.m_dtProduct.fldProductNutritionSodiumColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for sugars. No relation to fldProductNutritionCarbTotal is checked, so
    ''' sugars can be set above the carbohydrate total without any error from this class.
    ''' </summary>
    Public Property fldProductNutritionSugars() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNutritionSugarsColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductNutritionSugars' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductNutritionSugarsColumn) = value
        End Set
    End Property

    Public Function IsfldProductNutritionSugarsNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNutritionSugarsColumn)
    End Function

    Public Sub SetfldProductNutritionSugarsNull()
        Me(Me.m_dtProduct.fldProductNutritionSugarsColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for the carbohydrate total. It is stored as entered, not summed from other
    ''' nutrition cells.
    ''' </summary>
    Public Property fldProductNutritionCarbTotal() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNutritionCarbTotalColumn), Decimal)
            Catch e As InvalidCastException
                ' The message literal is split across two source lines with an ampersand and a
                ' line continuation. The joined text follows the same pattern as the other
                ' properties.
                Throw New StrongTypingException("The value for column 'fldProductNutritionCarbTotal' in table 'dtDataTable' is DBNull" & _
                        ".", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductNutritionCarbTotalColumn) = value
        End Set
    End Property

    Public Function IsfldProductNutritionCarbTotalNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNutritionCarbTotalColumn)
    End Function

    Public Sub SetfldProductNutritionCarbTotalNull()
        Me(Me.m_dtProduct.fldProductNutritionCarbTotalColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' The fat and fat-total cells are separate columns with separate accessors. The code never
    ''' combines them, so the two can hold unrelated values.
    ''' </summary>
    Public Property fldProductNutritionFat() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNutritionFatColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductNutritionFat' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductNutritionFatColumn) = value
        End Set
    End Property

    Public Function IsfldProductNutritionFatNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNutritionFatColumn)
    End Function

    Public Sub SetfldProductNutritionFatNull()
        Me(Me.m_dtProduct.fldProductNutritionFatColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for the fat total, read and written independently of
    ''' fldProductNutritionFat.
    ''' </summary>
    Public Property fldProductNutritionFatTotal() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNutritionFatTotalColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductNutritionFatTotal' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductNutritionFatTotalColumn) = value
        End Set
    End Property

    Public Function IsfldProductNutritionFatTotalNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNutritionFatTotalColumn)
    End Function

    Public Sub SetfldProductNutritionFatTotalNull()
        Me(Me.m_dtProduct.fldProductNutritionFatTotalColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for protein, with the same null contract: test
    ''' IsfldProductNutritionProteinNull before reading.
    ''' </summary>
    Public Property fldProductNutritionProtein() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNutritionProteinColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductNutritionProtein' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductNutritionProteinColumn) = value
        End Set
    End Property

    Public Function IsfldProductNutritionProteinNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNutritionProteinColumn)
    End Function

    Public Sub SetfldProductNutritionProteinNull()
        Me(Me.m_dtProduct.fldProductNutritionProteinColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for the energy cell. No unit conversion is applied, so the stored number is
    ''' returned exactly as the column holds it.
    ''' </summary>
    Public Property fldProductNutritionEnergy() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNutritionEnergyColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductNutritionEnergy' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductNutritionEnergyColumn) = value
        End Set
    End Property

    Public Function IsfldProductNutritionEnergyNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNutritionEnergyColumn)
    End Function

    Public Sub SetfldProductNutritionEnergyNull()
        Me(Me.m_dtProduct.fldProductNutritionEnergyColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for the nutrition size cell. It is not divided or multiplied by
    ''' fldProductNutritionServes anywhere in this code.
    ''' </summary>
    Public Property fldProductNutritionSize() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNutritionSizeColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductNutritionSize' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductNutritionSizeColumn) = value
        End Set
    End Property

    Public Function IsfldProductNutritionSizeNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNutritionSizeColumn)
    End Function

    Public Sub SetfldProductNutritionSizeNull()
        Me(Me.m_dtProduct.fldProductNutritionSizeColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for the serves cell. A value such as 2.5 is kept exactly because the
    ''' property is Decimal rather than Integer.
    ''' </summary>
    Public Property fldProductNutritionServes() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductNutritionServesColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductNutritionServes' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldProductNutritionServesColumn) = value
        End Set
    End Property

    ''' <summary>
    ''' Any code dividing by serves needs this check and a non-zero check. A DBNull cell throws on
    ''' read, and a stored 0 reads back as 0.
    ''' </summary>
    Public Function IsfldProductNutritionServesNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductNutritionServesColumn)
    End Function

    Public Sub SetfldProductNutritionServesNull()
        Me(Me.m_dtProduct.fldProductNutritionServesColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Long accessor for the category ID cell, following the same pattern as fldProductLocationID:
    ''' DBNull throws, so test before using it as a key.
    ''' </summary>
    Public Property fldProductCategoryID() As Long
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductCategoryIDColumn), Long)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductCategoryID' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Long)
            Me(Me.m_dtProduct.fldProductCategoryIDColumn) = value
        End Set
    End Property

    Public Function IsfldProductCategoryIDNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductCategoryIDColumn)
    End Function

    ''' <summary>
    ''' Nulling the category ID only writes DBNull into this row's cell. No related row or table is
    ''' touched by this call.
    ''' </summary>
    Public Sub SetfldProductCategoryIDNull()
        Me(Me.m_dtProduct.fldProductCategoryIDColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' The three fldProductCustomN string accessors below are interchangeable in code. Each maps to
    ''' its own column and keeps its own null state.
    ''' </summary>
    Public Property fldProductCustom1() As String
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductCustom1Column), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductCustom1' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(Me.m_dtProduct.fldProductCustom1Column) = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only for DBNull. A cell holding an empty string is a value and reads back
    ''' without throwing.
    ''' </summary>
    Public Function IsfldProductCustom1Null() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductCustom1Column)
    End Function

    Public Sub SetfldProductCustom1Null()
        Me(Me.m_dtProduct.fldProductCustom1Column) = System.Convert.DBNull
    End Sub

    Public Property fldProductCustom2() As String
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductCustom2Column), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductCustom2' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(Me.m_dtProduct.fldProductCustom2Column) = value
        End Set
    End Property

    Public Function IsfldProductCustom2Null() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductCustom2Column)
    End Function

    Public Sub SetfldProductCustom2Null()
        Me(Me.m_dtProduct.fldProductCustom2Column) = System.Convert.DBNull
    End Sub

    Public Property fldProductCustom3() As String
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductCustom3Column), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductCustom3' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(Me.m_dtProduct.fldProductCustom3Column) = value
        End Set
    End Property

    Public Function IsfldProductCustom3Null() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductCustom3Column)
    End Function

    Public Sub SetfldProductCustom3Null()
        Me(Me.m_dtProduct.fldProductCustom3Column) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' fldProductCustomText1 and fldProductCustomText2 are separate string columns from
    ''' fldProductCustom1 to fldProductCustom3, reached through their own column objects on
    ''' m_dtProduct.
    ''' </summary>
    Public Property fldProductCustomText1() As String
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductCustomText1Column), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductCustomText1' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(Me.m_dtProduct.fldProductCustomText1Column) = value
        End Set
    End Property

    Public Function IsfldProductCustomText1Null() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductCustomText1Column)
    End Function

    Public Sub SetfldProductCustomText1Null()
        Me(Me.m_dtProduct.fldProductCustomText1Column) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' String accessor for the second custom text cell, with the same DBNull-throws-on-read
    ''' contract.
    ''' </summary>
    Public Property fldProductCustomText2() As String
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductCustomText2Column), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductCustomText2' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(Me.m_dtProduct.fldProductCustomText2Column) = value
        End Set
    End Property

    Public Function IsfldProductCustomText2Null() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductCustomText2Column)
    End Function

    Public Sub SetfldProductCustomText2Null()
        Me(Me.m_dtProduct.fldProductCustomText2Column) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' String accessor for the retail-ready package cell. The value is stored as text, so it is not
    ''' converted to a number or flag here.
    ''' </summary>
    Public Property fldProductRetailReadyPackage() As String
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldProductRetailReadyPackageColumn), String)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldProductRetailReadyPackage' in table 'dtDataTable' is DBNull." & _
                        "", e)
            End Try
        End Get
        Set(ByVal value As String)
            Me(Me.m_dtProduct.fldProductRetailReadyPackageColumn) = value
        End Set
    End Property

    ''' <summary>
    ''' Checks only this column for DBNull. The price and cost cells that follow have their own
    ''' separate null tests.
    ''' </summary>
    Public Function IsfldProductRetailReadyPackageNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldProductRetailReadyPackageColumn)
    End Function

    Public Sub SetfldProductRetailReadyPackageNull()
        Me(Me.m_dtProduct.fldProductRetailReadyPackageColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for the retail cost cell. Decimal avoids binary rounding, so a cost such as
    ''' 0.10 is stored and read back exactly.
    ''' </summary>
    Public Property fldPriceRetailCost() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldPriceRetailCostColumn), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldPriceRetailCost' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldPriceRetailCostColumn) = value
        End Set
    End Property

    ''' <summary>
    ''' Test this before any margin arithmetic. A DBNull cost throws on read instead of acting as
    ''' zero.
    ''' </summary>
    Public Function IsfldPriceRetailCostNull() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldPriceRetailCostColumn)
    End Function

    Public Sub SetfldPriceRetailCostNull()
        Me(Me.m_dtProduct.fldPriceRetailCostColumn) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Three retail price levels follow as separate Decimal cells. This code never compares them
    ''' with each other or with fldPriceRetailCost.
    ''' </summary>
    Public Property fldPriceRetailPrice1() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldPriceRetailPrice1Column), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldPriceRetailPrice1' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldPriceRetailPrice1Column) = value
        End Set
    End Property

    ''' <summary>
    ''' Example: after SetfldPriceRetailPrice1Null this returns True. Assigning 4.99 through
    ''' fldPriceRetailPrice1 makes it False, and the getter returns 4.99.
    ''' </summary>
    Public Function IsfldPriceRetailPrice1Null() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldPriceRetailPrice1Column)
    End Function

    Public Sub SetfldPriceRetailPrice1Null()
        Me(Me.m_dtProduct.fldPriceRetailPrice1Column) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for the second price level, independent of the first and third.
    ''' </summary>
    Public Property fldPriceRetailPrice2() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldPriceRetailPrice2Column), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldPriceRetailPrice2' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldPriceRetailPrice2Column) = value
        End Set
    End Property

    Public Function IsfldPriceRetailPrice2Null() As Boolean
        Return Me.IsNull(Me.m_dtProduct.fldPriceRetailPrice2Column)
    End Function

    Public Sub SetfldPriceRetailPrice2Null()
        Me(Me.m_dtProduct.fldPriceRetailPrice2Column) = System.Convert.DBNull
    End Sub

    ''' <summary>
    ''' Decimal accessor for the third price level. The getter converts the boxed cell with CType,
    ''' and the setter stores the value through the indexer using
    ''' m_dtProduct.fldPriceRetailPrice3Column, like the properties above.
    ''' </summary>
    Public Property fldPriceRetailPrice3() As Decimal
        Get
            Try
                Return CType(Me(Me.m_dtProduct.fldPriceRetailPrice3Column), Decimal)
            Catch e As InvalidCastException
                Throw New StrongTypingException("The value for column 'fldPriceRetailPrice3' in table 'dtDataTable' is DBNull.", e)
            End Try
        End Get
        Set(ByVal value As Decimal)
            Me(Me.m_dtProduct.fldPriceRetailPrice3Column) = value
        End Set
    End Property

End Class

End Class
