' Wraps one product record held in a DataTable so the rest of the program reads and writes its
' cells as typed values instead of boxed objects. Each property getter fetches its cell through a
' DataColumn object exposed by the owning clsDtProduct and converts it with CType, and each setter
' boxes the value back into the same cell. Columns that may be empty come with an Is...Null test
' and a Set...Null writer, and their getters turn the cast failure on DBNull into a
' StrongTypingException, so callers check the Is...Null function before reading. Every accessor
' depends on the table reference that the constructor caches, so column lookup never repeats the
' cast.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbProduct

    Partial Friend Class clsDrProduct
        Inherits DataRow
        ''' <summary>
        ''' Typed reference to the owning table, taken once in the constructor; every accessor reads
        ''' its column object from it, so the row must belong to a clsDtProduct.
        ''' </summary>
        Private m_dtProduct As clsDtProduct
        ''' <summary>
        ''' DataRowBuilder has no public constructor in ADO.NET, so this constructor runs only when
        ''' a table creates a row; it is Friend so code outside the assembly cannot build rows
        ''' directly.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            ' The base constructor attaches the row to its table, so Me.Table has a value only
            ' after this call; the cast on the next line depends on this order.
            MyBase.New(rb)
            ' If the builder's table is not a clsDtProduct, CType throws InvalidCastException here
            ' and no row is returned; afterwards the field is never reassigned.
            Me.m_dtProduct = CType(Me.Table, clsDtProduct)
        End Sub
        ''' <summary>
        ''' Unguarded column: no Try and no Is...Null companion, so a DBNull cell makes the getter
        ''' throw InvalidCastException straight to the caller rather than a StrongTypingException.
        ''' </summary>
        Public Property fldProductCode() As String
            Get
                ' Indexing by the DataColumn object rather than by name skips a name lookup on
                ' every read; the boxed cell is then converted, so a stored "AB12" comes back as
                ' "AB12".
                Return CType(Me(Me.m_dtProduct.fldProductCodeColumn), String)
            End Get
            Set(value As String)
                ' Assigning through the indexer raises the table's ColumnChanging and
                ' ColumnChanged events and, outside an edit, marks an Unchanged row as Modified,
                ' so each set is a tracked change.
                Me(Me.m_dtProduct.fldProductCodeColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' Stored as a Long, which reaches about 9.2e18, so a 13-digit value such as 1234567890123
        ''' fits; being numeric, any leading zeros are not kept. Like the code above, it has no null
        ''' guard.
        ''' </summary>
        Public Property fldProductEANBarcode() As Long
            Get
                Return CType(Me(Me.m_dtProduct.fldProductEANBarcodeColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtProduct.fldProductEANBarcodeColumn) = value
            End Set
        End Property
        Public Property fldProductGeneralStatement() As String
            Get
                Return CType(Me(Me.m_dtProduct.fldProductGeneralStatementColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.fldProductGeneralStatementColumn) = value
            End Set
        End Property
        Public Property fldProductDescription() As String
            Get
                Return CType(Me(Me.m_dtProduct.fldProductDescriptionColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.fldProductDescriptionColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' First nullable column: the Try turns the InvalidCastException that CType raises on
        ''' DBNull into a StrongTypingException. Only that exception type is caught, so any other
        ''' error from the conversion reaches the caller unchanged.
        ''' </summary>
        Public Property fldProductFixWeight() As Decimal
            Get
                Try
                    ' Example: a cell holding 12.500 returns 12.500D; a DBNull cell makes this
                    ' cast throw and the handler below rethrows.
                    Return CType(Me(Me.m_dtProduct.fldProductFixWeightColumn), Decimal)
                Catch e As InvalidCastException
                    ' The original cast failure is passed as the inner exception, so callers keep
                    ' both the uniform StrongTypingException and the underlying cause.
                    Throw New StrongTypingException("The value for column 'fldProductFixWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                ' Decimal is a value type, so this setter cannot store DBNull; clearing the cell
                ' goes through SetfldProductFixWeightNull instead.
                Me(Me.m_dtProduct.fldProductFixWeightColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' Tests the cell for DBNull without converting it, so it does not throw for an empty cell.
        ''' Example: after SetfldProductFixWeightNull it returns True and the getter would throw.
        ''' </summary>
        Public Function IsfldProductFixWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductFixWeightColumn)
        End Function
        Public Sub SetfldProductFixWeightNull()
            ' System.Convert.DBNull is the same object as DBNull.Value, so IsNull reports True
            ' afterwards and the change is tracked like any other set.
            Me(Me.m_dtProduct.fldProductFixWeightColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Min and max weight are stored as two separate nullable cells; this row does not compare
        ''' them, so any rule that min stays below max is kept by the caller.
        ''' </summary>
        Public Property fldProductMinWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductMinWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMinWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.fldProductMinWeightColumn) = value
            End Set
        End Property
        Public Function IsfldProductMinWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductMinWeightColumn)
        End Function
        Public Sub SetfldProductMinWeightNull()
            Me(Me.m_dtProduct.fldProductMinWeightColumn) = System.Convert.DBNull
        End Sub
        Public Property fldProductMaxWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductMaxWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMaxWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.fldProductMaxWeightColumn) = value
            End Set
        End Property
        Public Function IsfldProductMaxWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductMaxWeightColumn)
        End Function
        Public Sub SetfldProductMaxWeightNull()
            Me(Me.m_dtProduct.fldProductMaxWeightColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Short holds -32768 to 32767; a DBNull cell is reported the same way as the weight
        ''' columns, and any other conversion error passes through uncaught.
        ''' </summary>
        Public Property fldProductMSAGrade() As Short
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductMSAGradeColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMSAGrade' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Short)
                Me(Me.m_dtProduct.fldProductMSAGradeColumn) = value
            End Set
        End Property
        Public Function IsfldProductMSAGradeNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductMSAGradeColumn)
        End Function
        Public Sub SetfldProductMSAGradeNull()
            Me(Me.m_dtProduct.fldProductMSAGradeColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Unlike fldProductCode, this string column can be tested with IsfldProductHungStyleNull;
        ''' reading it on DBNull throws rather than returning Nothing or an empty string.
        ''' </summary>
        Public Property fldProductHungStyle() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductHungStyleColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductHungStyle' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.fldProductHungStyleColumn) = value
            End Set
        End Property
        Public Function IsfldProductHungStyleNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductHungStyleColumn)
        End Function
        Public Sub SetfldProductHungStyleNull()
            Me(Me.m_dtProduct.fldProductHungStyleColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' The six MSA grade ID properties from here share one shape: Long, no Try and no Is...Null
        ''' companion, so a DBNull cell in any of them makes the getter throw InvalidCastException
        ''' directly.
        ''' </summary>
        Public Property fldMSAGrillGradeID() As Long
            Get
                Return CType(Me(Me.m_dtProduct.fldMSAGrillGradeIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtProduct.fldMSAGrillGradeIDColumn) = value
            End Set
        End Property
        Public Property fldMSACornGradeID() As Long
            Get
                Return CType(Me(Me.m_dtProduct.fldMSACornGradeIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtProduct.fldMSACornGradeIDColumn) = value
            End Set
        End Property
        Public Property fldMSARoastGradeID() As Long
            Get
                Return CType(Me(Me.m_dtProduct.fldMSARoastGradeIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtProduct.fldMSARoastGradeIDColumn) = value
            End Set
        End Property
        Public Property fldMSAStirFryGradeID() As Long
            Get
                Return CType(Me(Me.m_dtProduct.fldMSAStirFryGradeIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtProduct.fldMSAStirFryGradeIDColumn) = value
            End Set
        End Property
        Public Property fldMSASlowCookGradeID() As Long
            Get
                Return CType(Me(Me.m_dtProduct.fldMSASlowCookGradeIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtProduct.fldMSASlowCookGradeIDColumn) = value
            End Set
        End Property
        Public Property fldMSAThinSliceGradeID() As Long
            Get
                Return CType(Me(Me.m_dtProduct.fldMSAThinSliceGradeIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtProduct.fldMSAThinSliceGradeIDColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' Unguarded Boolean, as are fldProductEnterPieces and fldProductUseExpiry below: a DBNull
        ''' cell throws InvalidCastException, so code reading these assumes the column is filled.
        ''' </summary>
        Public Property fldProductActive() As Boolean
            Get
                Return CType(Me(Me.m_dtProduct.fldProductActiveColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(Me.m_dtProduct.fldProductActiveColumn) = value
            End Set
        End Property
        Public Property fldProductEnterPieces() As Boolean
            Get
                Return CType(Me(Me.m_dtProduct.fldProductEnterPiecesColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(Me.m_dtProduct.fldProductEnterPiecesColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' A product without a price is told apart by IsfldProductPriceNull, not by comparing with
        ''' zero, since 0D is a value the setter can store; the stored scale is kept, so 4.50 reads
        ''' back as 4.50.
        ''' </summary>
        Public Property fldProductPrice() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductPrice' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.fldProductPriceColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' Returns True only for DBNull; a stored 0 returns False.
        ''' </summary>
        Public Function IsfldProductPriceNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductPriceColumn)
        End Function
        Public Sub SetfldProductPriceNull()
            Me(Me.m_dtProduct.fldProductPriceColumn) = System.Convert.DBNull
        End Sub
        Public Property fldProductUseExpiry() As Boolean
            Get
                Return CType(Me(Me.m_dtProduct.fldProductUseExpiryColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(Me.m_dtProduct.fldProductUseExpiryColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' Tare weight is its own nullable cell; no arithmetic between weight columns happens in
        ''' this row, so any derived weight is computed by the caller.
        ''' </summary>
        Public Property fldProductTareWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductTareWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductTareWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.fldProductTareWeightColumn) = value
            End Set
        End Property
        Public Function IsfldProductTareWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductTareWeightColumn)
        End Function
        Public Sub SetfldProductTareWeightNull()
            Me(Me.m_dtProduct.fldProductTareWeightColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' An Integer ID where DBNull and 0 are different states: 0 is a stored value, while an
        ''' unset type is tested with IsfldProductTypeIDNull.
        ''' </summary>
        Public Property fldProductTypeID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductTypeIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductTypeID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(Me.m_dtProduct.fldProductTypeIDColumn) = value
            End Set
        End Property
        Public Function IsfldProductTypeIDNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductTypeIDColumn)
        End Function
        ''' <summary>
        ''' Clears the type; afterwards the getter throws until a new ID is assigned.
        ''' </summary>
        Public Sub SetfldProductTypeIDNull()
            Me(Me.m_dtProduct.fldProductTypeIDColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' A nullable Boolean gives three states: True, False, and DBNull as tested by
        ''' IsfldProductTaxNull. The getter cannot express the third and throws instead, so test
        ''' first.
        ''' </summary>
        Public Property fldProductTax() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductTaxColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductTax' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(Me.m_dtProduct.fldProductTaxColumn) = value
            End Set
        End Property
        Public Function IsfldProductTaxNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductTaxColumn)
        End Function
        Public Sub SetfldProductTaxNull()
            Me(Me.m_dtProduct.fldProductTaxColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Same three-state rule as fldProductTax; reading False does not imply the cell was ever
        ''' set.
        ''' </summary>
        Public Property fldProductWeightBase() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductWeightBaseColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductWeightBase' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(Me.m_dtProduct.fldProductWeightBaseColumn) = value
            End Set
        End Property
        Public Function IsfldProductWeightBaseNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductWeightBaseColumn)
        End Function
        Public Sub SetfldProductWeightBaseNull()
            Me(Me.m_dtProduct.fldProductWeightBaseColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Short like fldProductMSAGrade, but guarded: a DBNull cell raises StrongTypingException
        ''' rather than returning 0.
        ''' </summary>
        Public Property fldSpecieCode() As Short
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldSpecieCodeColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldSpecieCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Short)
                Me(Me.m_dtProduct.fldSpecieCodeColumn) = value
            End Set
        End Property
        Public Function IsfldSpecieCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldSpecieCodeColumn)
        End Function
        Public Sub SetfldSpecieCodeNull()
            Me(Me.m_dtProduct.fldSpecieCodeColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' The package, grade and accounting code strings below share the guarded pattern: test
        ''' with their Is...Null function, since a DBNull read throws instead of returning an empty
        ''' string.
        ''' </summary>
        Public Property fldProductPackage() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductPackageColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductPackage' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.fldProductPackageColumn) = value
            End Set
        End Property
        Public Function IsfldProductPackageNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductPackageColumn)
        End Function
        Public Sub SetfldProductPackageNull()
            Me(Me.m_dtProduct.fldProductPackageColumn) = System.Convert.DBNull
        End Sub
        Public Property fldProductGrade() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductGradeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductGrade' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.fldProductGradeColumn) = value
            End Set
        End Property
        Public Function IsfldProductGradeNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductGradeColumn)
        End Function
        Public Sub SetfldProductGradeNull()
            Me(Me.m_dtProduct.fldProductGradeColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Stored as free text; this row applies no format or length rule to it.
        ''' </summary>
        Public Property fldProductAccountingCode() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductAccountingCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductAccountingCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.fldProductAccountingCodeColumn) = value
            End Set
        End Property
        Public Function IsfldProductAccountingCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductAccountingCodeColumn)
        End Function
        Public Sub SetfldProductAccountingCodeNull()
            Me(Me.m_dtProduct.fldProductAccountingCodeColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' fldProductMinLevel, fldProductMinLevel2, fldProductMaxLevel and fldProductMaxLevel2 are
        ''' four independent nullable Decimal cells; no pairing or order between them is enforced
        ''' here.
        ''' </summary>
        Public Property fldProductMinLevel() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductMinLevelColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMinLevel' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.fldProductMinLevelColumn) = value
            End Set
        End Property
        Public Function IsfldProductMinLevelNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductMinLevelColumn)
        End Function
        Public Sub SetfldProductMinLevelNull()
            Me(Me.m_dtProduct.fldProductMinLevelColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Guarded Decimal; DBNull means no value and must be tested with IsfldProductValueNull
        ''' rather than compared with zero.
        ''' </summary>
        Public Property fldProductValue() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductValueColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductValue' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.fldProductValueColumn) = value
            End Set
        End Property
        Public Function IsfldProductValueNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductValueColumn)
        End Function
        Public Sub SetfldProductValueNull()
            Me(Me.m_dtProduct.fldProductValueColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Same guarded Decimal pattern; setting any value, including 0, makes
        ''' IsfldProductLevelNull return False.
        ''' </summary>
        Public Property fldProductLevel() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductLevelColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductLevel' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.fldProductLevelColumn) = value
            End Set
        End Property
        Public Function IsfldProductLevelNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductLevelColumn)
        End Function
        Public Sub SetfldProductLevelNull()
            Me(Me.m_dtProduct.fldProductLevelColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Integer count, guarded; a DBNull cell throws StrongTypingException, while 0 is a valid
        ''' stored count.
        ''' </summary>
        Public Property fldProductPieces() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductPiecesColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductPieces' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Integer)
                Me(Me.m_dtProduct.fldProductPiecesColumn) = value
            End Set
        End Property
        Public Function IsfldProductPiecesNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductPiecesColumn)
        End Function
        Public Sub SetfldProductPiecesNull()
            Me(Me.m_dtProduct.fldProductPiecesColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Second minimum level, held apart from fldProductMinLevel; writing one never changes the
        ''' other.
        ''' </summary>
        Public Property fldProductMinLevel2() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductMinLevel2Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMinLevel2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.fldProductMinLevel2Column) = value
            End Set
        End Property
        Public Function IsfldProductMinLevel2Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductMinLevel2Column)
        End Function
        Public Sub SetfldProductMinLevel2Null()
            Me(Me.m_dtProduct.fldProductMinLevel2Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Nullable like the minimum levels; nothing here checks it against fldProductMinLevel.
        ''' </summary>
        Public Property fldProductMaxLevel() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductMaxLevelColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMaxLevel' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.fldProductMaxLevelColumn) = value
            End Set
        End Property
        Public Function IsfldProductMaxLevelNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductMaxLevelColumn)
        End Function
        Public Sub SetfldProductMaxLevelNull()
            Me(Me.m_dtProduct.fldProductMaxLevelColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Held as free text; this row does no parsing, so the format of the days value is read and
        ''' written by the calling code.
        ''' </summary>
        Public Property fldProductLevelDays() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductLevelDaysColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductLevelDays' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.fldProductLevelDaysColumn) = value
            End Set
        End Property
        Public Function IsfldProductLevelDaysNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductLevelDaysColumn)
        End Function
        Public Sub SetfldProductLevelDaysNull()
            Me(Me.m_dtProduct.fldProductLevelDaysColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Second days string, independent of fldProductLevelDays; clearing one with its Set...Null
        ''' leaves the other intact.
        ''' </summary>
        Public Property fldProductLevelDays2() As String
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductLevelDays2Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductLevelDays2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtProduct.fldProductLevelDays2Column) = value
            End Set
        End Property
        Public Function IsfldProductLevelDays2Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductLevelDays2Column)
        End Function
        Public Sub SetfldProductLevelDays2Null()
            Me(Me.m_dtProduct.fldProductLevelDays2Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Date column where DBNull means no value, while Date.MinValue would be a real stored
        ''' date; clear it with SetfldProductLastPrintNull rather than assigning a default Date.
        ''' </summary>
        Public Property fldProductLastPrint() As Date
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductLastPrintColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductLastPrint' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Date)
                Me(Me.m_dtProduct.fldProductLastPrintColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' True only when the cell is DBNull, so a row that was never printed can be told apart
        ''' from any stored date.
        ''' </summary>
        Public Function IsfldProductLastPrintNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductLastPrintColumn)
        End Function
        Public Sub SetfldProductLastPrintNull()
            Me(Me.m_dtProduct.fldProductLastPrintColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Same three-state Boolean rule as fldProductTax; the getter throws on DBNull.
        ''' </summary>
        Public Property fldProductTriger() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductTrigerColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductTriger' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(Me.m_dtProduct.fldProductTrigerColumn) = value
            End Set
        End Property
        Public Function IsfldProductTrigerNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductTrigerColumn)
        End Function
        Public Sub SetfldProductTrigerNull()
            Me(Me.m_dtProduct.fldProductTrigerColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Same rule as fldProductLastPrint: DBNull is the empty state, and the getter throws
        ''' rather than returning a default date.
        ''' </summary>
        Public Property fldProductLastWarning() As Date
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductLastWarningColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductLastWarning' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Date)
                Me(Me.m_dtProduct.fldProductLastWarningColumn) = value
            End Set
        End Property
        Public Function IsfldProductLastWarningNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductLastWarningColumn)
        End Function
        ''' <summary>
        ''' After this, IsfldProductLastWarningNull returns True until a new date is assigned.
        ''' </summary>
        Public Sub SetfldProductLastWarningNull()
            Me(Me.m_dtProduct.fldProductLastWarningColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Second maximum level, stored apart from fldProductMaxLevel and not checked against it.
        ''' </summary>
        Public Property fldProductMaxLevel2() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductMaxLevel2Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductMaxLevel2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.fldProductMaxLevel2Column) = value
            End Set
        End Property
        Public Function IsfldProductMaxLevel2Null() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductMaxLevel2Column)
        End Function
        Public Sub SetfldProductMaxLevel2Null()
            Me(Me.m_dtProduct.fldProductMaxLevel2Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Guarded Decimal; a DBNull read throws StrongTypingException, so check
        ''' IsfldProductLevelWeightNull first.
        ''' </summary>
        Public Property fldProductLevelWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductLevelWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductLevelWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.fldProductLevelWeightColumn) = value
            End Set
        End Property
        Public Function IsfldProductLevelWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.fldProductLevelWeightColumn)
        End Function
        Public Sub SetfldProductLevelWeightNull()
            Me(Me.m_dtProduct.fldProductLevelWeightColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Guarded Boolean with the same three states as fldProductTax; a DBNull cell can be tested
        ''' with the row's IsNull on the table's fldProductCounterColumn, since the getter throws on
        ''' it.
        ''' </summary>
        Public Property fldProductCounter() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtProduct.fldProductCounterColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProductCounter' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Boolean)
                Me(Me.m_dtProduct.fldProductCounterColumn) = value
            End Set
        End Property
    End Class
End Class
