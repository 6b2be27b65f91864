Partial Friend NotInheritable Class clsDbPricing

    Partial Friend Class clsDrPricing
        Inherits DataRow

#Region "Private Members"

#End Region

#Region "Public Members"

        ''' <summary>
        ''' Minimum weight of set 4. Read it only after IsfldPricingMinWeight4Null returns False,
        ''' because a DBNull cell cannot become a Decimal and the getter throws
        ''' StrongTypingException.
        ''' </summary>
        Public Property fldPricingMinWeight4() As Decimal
            Get
                ' Only InvalidCastException is caught here. On a deleted row the indexer throws
                ' DeletedRowInaccessibleException, and that passes through unchanged.
                Try
                    ' The indexer reads the default row version. Between BeginEdit and EndEdit
                    ' this returns the proposed value, not the stored one.
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeight4Column), Decimal)
                Catch e As InvalidCastException
                    ' Any stored value that CType cannot turn into Decimal ends here, not only
                    ' DBNull. The original exception is kept as the inner exception so the real
                    ' cause stays visible.
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeight4' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' Writing through the indexer raises the table's ColumnChanging and ColumnChanged
                ' events and turns an Unchanged row into Modified. It also enforces the column's
                ' constraints, such as ReadOnly. A Decimal cannot carry null, so clearing goes
                ' through SetfldPricingMinWeight4Null instead.
                Me(Me.m_dtPricing.fldPricingMinWeight4Column) = value
            End Set
        End Property

        ''' <summary>
        ''' Guard to call before the getter. It returns True when the default version of the cell
        ''' holds DBNull.
        ''' </summary>
        Public Function IsfldPricingMinWeight4Null() As Boolean
            ' IsNull given a DataColumn checks the same default version that the getter reads.
            ' After a False result, the getter will not hit DBNull unless something writes the
            ' cell in between. A cell that holds a value which cannot be converted still gives
            ' False here, and the getter can still throw.
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeight4Column)
        End Function

        ''' <summary>
        ''' Convert.DBNull is DBNull.Value. It is the only way to empty a Decimal field through this
        ''' class. If the column has AllowDBNull set to False, this assignment throws.
        ''' </summary>
        Public Sub SetfldPricingMinWeight4Null()
            ' Clearing is an ordinary write through the indexer, so it raises the same change
            ' events as the setter. Afterwards IsfldPricingMinWeight4Null returns True, and the
            ' getter throws StrongTypingException until a new value is assigned.
            Me(Me.m_dtPricing.fldPricingMinWeight4Column) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Unit that goes with the minimum weight of set 4. It is typed Decimal like the weights,
        ''' so it is stored and read as a number and follows the same DBNull rules.
        ''' </summary>
        Public Property fldPricingMinWeightUnit4() As Decimal
            Get
                ' Only InvalidCastException is wrapped. If the cell held a Double outside the
                ' Decimal range, such as 1E30, the conversion throws OverflowException, and that
                ' exception leaves this getter unwrapped.
                Try
                    ' CType on an Object follows the Visual Basic conversion rules. A stored
                    ' Decimal comes back as it is and other numeric types are converted. DBNull
                    ' and values with no conversion end in the catch below.
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeightUnit4Column), Decimal)
                Catch e As InvalidCastException
                    ' The column and table names in this message are fixed text. Renaming the
                    ' column or the table does not change what the message says.
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeightUnit4' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' Zero is stored as a real value, distinct from DBNull. After assigning 0,
                ' IsfldPricingMinWeightUnit4Null returns False and the getter returns 0.
                Me(Me.m_dtPricing.fldPricingMinWeightUnit4Column) = value
            End Set
        End Property

        ''' <summary>
        ''' Guard for the unit getter. It tests only the unit column, so a row can report the set-4
        ''' minimum weight as null while its unit is not, and each field that is read needs its own
        ''' test.
        ''' </summary>
        Public Function IsfldPricingMinWeightUnit4Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeightUnit4Column)
        End Function

        ''' <summary>
        ''' Empties the unit column alone and leaves fldPricingMinWeight4 with its value, so
        ''' emptying the whole minimum takes both clear methods.
        ''' </summary>
        Public Sub SetfldPricingMinWeightUnit4Null()
            ' Within a BeginEdit block this changes only the proposed version, and CancelEdit
            ' brings back the earlier value.
            Me(Me.m_dtPricing.fldPricingMinWeightUnit4Column) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Maximum-weight unit of set 4, declared ahead of the maximum weight itself. Declaration
        ''' order has no effect, because each property reaches its column through its own column
        ''' object on m_dtPricing.
        ''' </summary>
        Public Property fldPricingMaxWeightUnit4() As Decimal
            Get
                Try
                    ' Indexing by a DataColumn object skips the lookup by name. A column that does
                    ' not belong to this row's table makes the indexer throw ArgumentException
                    ' instead of returning a value.
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeightUnit4Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeightUnit4' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' Assigning replaces only this cell. A unit can be set while fldPricingMaxWeight4
                ' is still DBNull, and reading that maximum will still throw.
                Me(Me.m_dtPricing.fldPricingMaxWeightUnit4Column) = value
            End Set
        End Property

        ''' <summary>
        ''' True means this unit is missing. It says nothing about fldPricingMaxWeight4, which has
        ''' its own test.
        ''' </summary>
        Public Function IsfldPricingMaxWeightUnit4Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeightUnit4Column)
        End Function

        ''' <summary>
        ''' Clears the unit only. A later read of this property throws StrongTypingException until a
        ''' value is set again.
        ''' </summary>
        Public Sub SetfldPricingMaxWeightUnit4Null()
            Me(Me.m_dtPricing.fldPricingMaxWeightUnit4Column) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Upper weight bound of set 4. Nothing here ties it to fldPricingMinWeight4, so the two
        ''' values are stored exactly as given. For example, a maximum of 10 with a minimum of 20 is
        ''' stored without complaint.
        ''' </summary>
        Public Property fldPricingMaxWeight4() As Decimal
            Get
                Try
                    ' Same path as the minimum: the default version is read, DBNull ends in
                    ' StrongTypingException, and any exception other than InvalidCastException
                    ' passes through.
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeight4Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeight4' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' Each write is its own change. Setting the minimum and then the maximum raises
                ' two ColumnChanged notifications, and a handler on the first one still sees the
                ' old maximum.
                Me(Me.m_dtPricing.fldPricingMaxWeight4Column) = value
            End Set
        End Property

        ''' <summary>
        ''' A stored 0 counts as present. With a maximum of 0 this returns False, and the getter
        ''' returns 0 instead of treating the bound as missing.
        ''' </summary>
        Public Function IsfldPricingMaxWeight4Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeight4Column)
        End Function

        ''' <summary>
        ''' After this call the set-4 maximum reads as missing, while its unit, its minimum and the
        ''' penalties keep their values.
        ''' </summary>
        Public Sub SetfldPricingMaxWeight4Null()
            Me(Me.m_dtPricing.fldPricingMaxWeight4Column) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The penalty with no number is the first of the series. Penalties 2 to 7 follow the same
        ''' read, guard and clear pattern and the same null rules.
        ''' </summary>
        Public Property fldPricingWeightPenalty() As Decimal
            Get
                Try
                    ' The first penalty is read exactly like the weight fields. A DBNull cell
                    ' gives StrongTypingException, so test IsfldPricingWeightPenaltyNull first.
                    Return CType(Me(Me.m_dtPricing.fldPricingWeightPenaltyColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingWeightPenalty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' No sign or range check is made. Values such as -1.5 or 0 are stored as given,
                ' and the Decimal keeps the digits passed in.
                Me(Me.m_dtPricing.fldPricingWeightPenaltyColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Tests the unnumbered penalty column only. Penalties 2 to 7 each need their own test.
        ''' </summary>
        Public Function IsfldPricingWeightPenaltyNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingWeightPenaltyColumn)
        End Function

        ''' <summary>
        ''' Empties the first penalty. None of the numbered penalties is affected.
        ''' </summary>
        Public Sub SetfldPricingWeightPenaltyNull()
            Me(Me.m_dtPricing.fldPricingWeightPenaltyColumn) = System.Convert.DBNull
        End Sub

        Public Property fldPricingWeightPenalty2() As Decimal
            Get
                Try
                    ' Penalty 2 uses its own column object, so its null state does not depend on
                    ' the first penalty. Penalty 1 can hold 5 while penalty 2 is DBNull.
                    Return CType(Me(Me.m_dtPricing.fldPricingWeightPenalty2Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingWeightPenalty2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingWeightPenalty2Column) = value
            End Set
        End Property

        Public Function IsfldPricingWeightPenalty2Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingWeightPenalty2Column)
        End Function

        ''' <summary>
        ''' Clearing penalty 2 leaves penalties 1 and 3 as they were. A read of penalty 2 then
        ''' throws until it is assigned again.
        ''' </summary>
        Public Sub SetfldPricingWeightPenalty2Null()
            Me(Me.m_dtPricing.fldPricingWeightPenalty2Column) = System.Convert.DBNull
        End Sub

        Public Property fldPricingWeightPenalty3() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingWeightPenalty3Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingWeightPenalty3' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingWeightPenalty3Column) = value
            End Set
        End Property

        Public Function IsfldPricingWeightPenalty3Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingWeightPenalty3Column)
        End Function

        Public Sub SetfldPricingWeightPenalty3Null()
            Me(Me.m_dtPricing.fldPricingWeightPenalty3Column) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Penalty 4 shares the number 4 with the set-4 weight fields, but nothing here links them.
        ''' Each one is read and written on its own.
        ''' </summary>
        Public Property fldPricingWeightPenalty4() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingWeightPenalty4Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingWeightPenalty4' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingWeightPenalty4Column) = value
            End Set
        End Property

        ''' <summary>
        ''' Returns True for a DBNull penalty 4 even when every set-4 weight holds a value.
        ''' </summary>
        Public Function IsfldPricingWeightPenalty4Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingWeightPenalty4Column)
        End Function

        Public Sub SetfldPricingWeightPenalty4Null()
            Me(Me.m_dtPricing.fldPricingWeightPenalty4Column) = System.Convert.DBNull
        End Sub

        ' Purpose: Pricing adjustment 5
        Public Property fldPricingMinWeight5() As Decimal
            Get
                ' Set 5 repeats the layout of set 4: minimum weight and unit, penalty, then
                ' maximum weight and unit. Each field has its own null test and clear method. The
                ' fields are independent, so clearing one leaves the rest of the set as it was.
                Try
                    ' Reads the set-5 minimum from the default version. With no value stored, the
                    ' getter throws instead of returning 0.
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeight5Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeight5' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' Writing the set-5 minimum touches no set-4 field, since each set has separate
                ' columns.
                Me(Me.m_dtPricing.fldPricingMinWeight5Column) = value
            End Set
        End Property

        Public Function IsfldPricingMinWeight5Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeight5Column)
        End Function

        Public Sub SetfldPricingMinWeight5Null()
            Me(Me.m_dtPricing.fldPricingMinWeight5Column) = System.Convert.DBNull
        End Sub

        Public Property fldPricingMinWeightUnit5() As Decimal
            Get
                Try
                    ' Like the set-4 unit, this unit is a Decimal and is read with the same DBNull
                    ' rule, so a missing unit throws instead of reading as 0.
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeightUnit5Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeightUnit5' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMinWeightUnit5Column) = value
            End Set
        End Property

        Public Function IsfldPricingMinWeightUnit5Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeightUnit5Column)
        End Function

        Public Sub SetfldPricingMinWeightUnit5Null()
            Me(Me.m_dtPricing.fldPricingMinWeightUnit5Column) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Penalty 5 is declared inside set 5, between its minimum and maximum, while penalties 1
        ''' to 4 stand apart. The columns are still read and written the same way.
        ''' </summary>
        Public Property fldPricingWeightPenalty5() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingWeightPenalty5Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingWeightPenalty5' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingWeightPenalty5Column) = value
            End Set
        End Property

        Public Function IsfldPricingWeightPenalty5Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingWeightPenalty5Column)
        End Function

        Public Sub SetfldPricingWeightPenalty5Null()
            Me(Me.m_dtPricing.fldPricingWeightPenalty5Column) = System.Convert.DBNull
        End Sub

        Public Property fldPricingMaxWeight5() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeight5Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeight5' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' A maximum of 10 written here while fldPricingMinWeight5 holds 20 is accepted.
                ' Set 5 has no ordering check either.
                Me(Me.m_dtPricing.fldPricingMaxWeight5Column) = value
            End Set
        End Property

        Public Function IsfldPricingMaxWeight5Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeight5Column)
        End Function

        Public Sub SetfldPricingMaxWeight5Null()
            ' Empties the set-5 maximum alone, and its unit keeps whatever it held.
            Me(Me.m_dtPricing.fldPricingMaxWeight5Column) = System.Convert.DBNull
        End Sub

        Public Property fldPricingMaxWeightUnit5() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeightUnit5Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeightUnit5' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMaxWeightUnit5Column) = value
            End Set
        End Property

        Public Function IsfldPricingMaxWeightUnit5Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeightUnit5Column)
        End Function

        Public Sub SetfldPricingMaxWeightUnit5Null()
            Me(Me.m_dtPricing.fldPricingMaxWeightUnit5Column) = System.Convert.DBNull
        End Sub

        ' Purpose: Pricing adjustment 6
        Public Property fldPricingMinWeight6() As Decimal
            Get
                ' Set 6 follows the same pattern and null rules as set 5.
                Try
                    ' Set 6 reads only its own columns, so these accessors accept a row with set 6
                    ' filled and set 5 empty.
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeight6Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeight6' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMinWeight6Column) = value
            End Set
        End Property

        Public Function IsfldPricingMinWeight6Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeight6Column)
        End Function

        Public Sub SetfldPricingMinWeight6Null()
            Me(Me.m_dtPricing.fldPricingMinWeight6Column) = System.Convert.DBNull
        End Sub

        Public Property fldPricingMinWeightUnit6() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeightUnit6Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeightUnit6' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMinWeightUnit6Column) = value
            End Set
        End Property

        Public Function IsfldPricingMinWeightUnit6Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeightUnit6Column)
        End Function

        Public Sub SetfldPricingMinWeightUnit6Null()
            Me(Me.m_dtPricing.fldPricingMinWeightUnit6Column) = System.Convert.DBNull
        End Sub

        Public Property fldPricingWeightPenalty6() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingWeightPenalty6Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingWeightPenalty6' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' Penalty 6 accepts any Decimal, including 0 and negative values. Only DBNull
                ' needs the clear method.
                Me(Me.m_dtPricing.fldPricingWeightPenalty6Column) = value
            End Set
        End Property

        Public Function IsfldPricingWeightPenalty6Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingWeightPenalty6Column)
        End Function

        Public Sub SetfldPricingWeightPenalty6Null()
            Me(Me.m_dtPricing.fldPricingWeightPenalty6Column) = System.Convert.DBNull
        End Sub

        Public Property fldPricingMaxWeight6() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeight6Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeight6' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMaxWeight6Column) = value
            End Set
        End Property

        Public Function IsfldPricingMaxWeight6Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeight6Column)
        End Function

        Public Sub SetfldPricingMaxWeight6Null()
            Me(Me.m_dtPricing.fldPricingMaxWeight6Column) = System.Convert.DBNull
        End Sub

        Public Property fldPricingMaxWeightUnit6() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeightUnit6Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeightUnit6' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' Writing the set-6 maximum unit raises the row's change events like every other
                ' setter here.
                Me(Me.m_dtPricing.fldPricingMaxWeightUnit6Column) = value
            End Set
        End Property

        Public Function IsfldPricingMaxWeightUnit6Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeightUnit6Column)
        End Function

        Public Sub SetfldPricingMaxWeightUnit6Null()
            ' Clearing is subject to the column's AllowDBNull setting, like every clear method in
            ' this class.
            Me(Me.m_dtPricing.fldPricingMaxWeightUnit6Column) = System.Convert.DBNull
        End Sub

        ' Allow Higher Price Classes
        ' Purpose: Pricing adjustment 7
        Public Property fldPricingMinWeight7() As Decimal
            Get
                ' Set 7 is the highest set handled here and follows the same pattern and null
                ' rules.
                Try
                    ' The set-7 minimum follows the same read path. DBNull becomes
                    ' StrongTypingException, and other conversion failures are wrapped the same
                    ' way.
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeight7Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeight7' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' Setting the set-7 minimum leaves sets 4 to 6 untouched.
                Me(Me.m_dtPricing.fldPricingMinWeight7Column) = value
            End Set
        End Property

        Public Function IsfldPricingMinWeight7Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeight7Column)
        End Function

        Public Sub SetfldPricingMinWeight7Null()
            Me(Me.m_dtPricing.fldPricingMinWeight7Column) = System.Convert.DBNull
        End Sub

        Public Property fldPricingMinWeightUnit7() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeightUnit7Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeightUnit7' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMinWeightUnit7Column) = value
            End Set
        End Property

        Public Function IsfldPricingMinWeightUnit7Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeightUnit7Column)
        End Function

        Public Sub SetfldPricingMinWeightUnit7Null()
            Me(Me.m_dtPricing.fldPricingMinWeightUnit7Column) = System.Convert.DBNull
        End Sub

        Public Property fldPricingWeightPenalty7() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingWeightPenalty7Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingWeightPenalty7' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' Penalty 7 is written without reference to penalty 6 or to the set-7 weights.
                Me(Me.m_dtPricing.fldPricingWeightPenalty7Column) = value
            End Set
        End Property

        Public Function IsfldPricingWeightPenalty7Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingWeightPenalty7Column)
        End Function

        Public Sub SetfldPricingWeightPenalty7Null()
            Me(Me.m_dtPricing.fldPricingWeightPenalty7Column) = System.Convert.DBNull
        End Sub

        Public Property fldPricingMaxWeight7() As Decimal
            Get
                Try
                    ' Reading the set-7 maximum on a deleted row fails in the indexer before any
                    ' conversion happens.
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeight7Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeight7' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMaxWeight7Column) = value
            End Set
        End Property

        Public Function IsfldPricingMaxWeight7Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeight7Column)
        End Function

        Public Sub SetfldPricingMaxWeight7Null()
            ' Emptying the set-7 maximum does not empty its unit. Both clear methods are needed to
            ' remove the bound completely.
            Me(Me.m_dtPricing.fldPricingMaxWeight7Column) = System.Convert.DBNull
        End Sub

        Public Property fldPricingMaxWeightUnit7() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeightUnit7Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeightUnit7' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' The value passed is stored in this one cell. Sets 4 to 7 each keep their own
                ' maximum unit.
                Me(Me.m_dtPricing.fldPricingMaxWeightUnit7Column) = value
            End Set
        End Property

        Public Function IsfldPricingMaxWeightUnit7Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeightUnit7Column)
        End Function

        Public Sub SetfldPricingMaxWeightUnit7Null()
            ' Last clear method of the series. As with the others, a column that does not allow
            ' DBNull rejects it.
            Me(Me.m_dtPricing.fldPricingMaxWeightUnit7Column) = System.Convert.DBNull
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Carries a changed pricing row and the action applied to it, for typed row-change handlers.
    ''' Both values are fixed at construction and exposed read-only.
    ''' </summary>
    Friend Class clsDtPricingRowChangeEventArgs
        Inherits EventArgs

#Region "Private Members"

        ''' <summary>
        ''' Holds the reference passed to the constructor. DataRow is a class, so this is the
        ''' caller's object and not a copy, and reads through Row show the row's current values, not
        ''' those at event time.
        ''' </summary>
        Private eventRow As clsDrPricing
        ''' <summary>
        ''' Fixed at construction; nothing in this class changes it afterwards.
        ''' </summary>
        Private eventAction As DataRowAction

#End Region

#Region "Constructors"

        ''' <summary>
        ''' The row is not checked. If Nothing is passed in, Row returns Nothing and callers must
        ''' allow for that.
        ''' </summary>
        Public Sub New(ByVal row As clsDrPricing, ByVal action As DataRowAction)
            MyBase.New()
            ' Only the reference is stored. A handler that assigns through Row changes that same
            ' row object directly.
            Me.eventRow = row
            Me.eventAction = action
        End Sub

#End Region

#Region "Public Properties"

        Public ReadOnly Property Row() As clsDrPricing
            Get
                ' Returns the stored reference unchanged, so each call gives the same object.
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' When Action is Delete and the row is already deleted, reading the row's typed properties
        ''' throws. Use the Is...Null checks or the Original version instead.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                ' DataRowAction is a flags enumeration. A test with = matches only one exact
                ' value, such as Change, and not a combined value.
                Return Me.eventAction
            End Get
        End Property

#End Region

    End Class

End Class
