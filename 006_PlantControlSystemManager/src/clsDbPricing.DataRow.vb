' Strongly typed accessors for the rows of a pricing table. Each property reads or writes one cell
' of the underlying DataRow, looks up the column object through the row's m_dtPricing reference,
' and converts the boxed cell with CType. Nullable columns come with an Is...Null test and a
' Set...Null writer, and their getters turn the InvalidCastException that CType raises on DBNull
' into a StrongTypingException, so callers should test Is...Null before reading. The MSA and
' denture getters have no such wrapper, so a DBNull there surfaces as a plain
' InvalidCastException. Every write goes through the DataRow indexer, so the table's change
' tracking and column validation apply to it.
Partial Friend NotInheritable Class clsDbPricing

#Region "Typed DataTable"
    Partial Friend Class clsDrPricing
        Inherits DataRow

        ''' <summary>
        ''' Stores DBNull in the cell through the row indexer, after which
        ''' IsfldPricingMaxWeightUnitNull returns True. If the column was defined to disallow nulls,
        ''' the DataRow raises an exception here instead of storing the value.
        ''' </summary>
        Public Sub SetfldPricingMaxWeightUnitNull()
            Me(Me.m_dtPricing.fldPricingMaxWeightUnitColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer view of the fldPricingMinFat cell. A new row holds DBNull here unless the column
        ''' supplies a default, so reading it before assignment throws StrongTypingException.
        ''' </summary>
        Public Property fldPricingMinFat() As Integer
            Get
                ' CType on a boxed DBNull raises InvalidCastException. The Catch converts it into
                ' StrongTypingException and keeps the original as InnerException, so handlers can
                ' catch one exception type for every guarded column.
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMinFatColumn), Integer)
                Catch e As InvalidCastException
                    ' The message is a fixed literal naming the column and 'dtDataTable'. It is
                    ' not read from the table, so it stays the same whatever the row's table is
                    ' called.
                    Throw New StrongTypingException("The value for column 'fldPricingMinFat' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                ' The DataRow indexer converts or rejects the boxed Integer according to the
                ' column's DataType, and it marks an unchanged row as Modified. Example: assigning
                ' 3 to a cell that held DBNull makes IsfldPricingMinFatNull return False, and the
                ' getter then returns 3.
                Me(Me.m_dtPricing.fldPricingMinFatColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' DataRow.IsNull is True only for DBNull. A stored 0 is a real value, reports False here
        ''' and reads back as 0.
        ''' </summary>
        Public Function IsfldPricingMinFatNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinFatColumn)
        End Function

        ''' <summary>
        ''' Paired with IsfldPricingMinFatNull: after this call the getter throws
        ''' StrongTypingException until a value is assigned again.
        ''' </summary>
        Public Sub SetfldPricingMinFatNull()
            Me(Me.m_dtPricing.fldPricingMinFatColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal accessor with the same DBNull guard. The Catch intercepts only
        ''' InvalidCastException, so other exceptions from the indexer pass through unchanged, for
        ''' example the one raised when reading a deleted row.
        ''' </summary>
        Public Property fldPricingMinFatPenalty() As Decimal
            Get
                Try
                    ' CType from Object performs a runtime conversion, so a cell boxed as another
                    ' numeric type still converts to Decimal, and only a failed conversion reaches
                    ' the Catch.
                    Return CType(Me(Me.m_dtPricing.fldPricingMinFatPenaltyColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMinFatPenalty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' The setter applies no range or sign check of its own. Any limit on the penalty
                ' has to come from the column definition or from the callers.
                Me(Me.m_dtPricing.fldPricingMinFatPenaltyColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Use this test before reading fldPricingMinFatPenalty when the cell may be empty, to
        ''' avoid the exception path.
        ''' </summary>
        Public Function IsfldPricingMinFatPenaltyNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinFatPenaltyColumn)
        End Function

        ''' <summary>
        ''' Writing DBNull leaves the cell empty rather than zero, so the check above distinguishes
        ''' "not set" from a penalty of 0.
        ''' </summary>
        Public Sub SetfldPricingMinFatPenaltyNull()
            Me(Me.m_dtPricing.fldPricingMinFatPenaltyColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal despite the Unit suffix. The value is stored and returned as a Decimal, and this
        ''' accessor does no rounding.
        ''' </summary>
        Public Property fldPricingMinWeightUnit() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeightUnitColumn), Decimal)
                Catch e As InvalidCastException
                    ' Same guard as the other nullable columns. The inner InvalidCastException
                    ' shows the failing conversion if the cell held something other than DBNull.
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeightUnit' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMinWeightUnitColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' True when the cell holds DBNull. Together with SetfldPricingMinWeightUnitNull this lets
        ''' a caller clear the column and detect the cleared state.
        ''' </summary>
        Public Function IsfldPricingMinWeightUnitNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeightUnitColumn)
        End Function

        Public Sub SetfldPricingMinWeightUnitNull()
            Me(Me.m_dtPricing.fldPricingMinWeightUnitColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' This getter has no Try/Catch, so a DBNull cell produces a raw InvalidCastException
        ''' instead of StrongTypingException. Handlers written for the guarded columns will not
        ''' catch it.
        ''' </summary>
        Public Property fldPricingMSAPenalty() As Decimal
            Get
                Return CType(Me(Me.m_dtPricing.fldPricingMSAPenaltyColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                ' The setter is the same as for the guarded columns. Assigning a value is the way
                ' to make this getter readable on a row whose cell is DBNull.
                Me(Me.m_dtPricing.fldPricingMSAPenaltyColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Unguarded like fldPricingMSAPenalty. Reading the threshold on a row where it was never
        ''' assigned, and the column has no default, throws InvalidCastException.
        ''' </summary>
        Public Property fldPricingDentureThreshold() As Decimal
            Get
                Return CType(Me(Me.m_dtPricing.fldPricingDentureThresholdColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingDentureThresholdColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The property and its column accessor share the spelling Thersholdpenalty, which differs
        ''' from fldPricingDentureThreshold. Code that binds to the column by name must use this
        ''' exact spelling.
        ''' </summary>
        Public Property fldPricingDentureThersholdPenalty() As Decimal
            Get
                Return CType(Me(Me.m_dtPricing.fldPricingDentureThersholdPenaltyColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingDentureThersholdPenaltyColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Integer read through runtime conversion. If the cell held a Decimal such as 2.5, CType
        ''' would round half to even and return 2.
        ''' </summary>
        Public Property fldPricingDentureThresholdUnit() As Integer
            Get
                Return CType(Me(Me.m_dtPricing.fldPricingDentureThresholdUnitColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingDentureThresholdUnitColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' fldPricingDentureLevel1 and fldPricingDentureLevel1Penalty are separate cells. Nothing
        ''' in this class ties them together, so a caller can update one without the other.
        ''' </summary>
        Public Property fldPricingDentureLevel1() As Integer
            Get
                Return CType(Me(Me.m_dtPricing.fldPricingDentureLevel1Column), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingDentureLevel1Column) = value
            End Set
        End Property

        ''' <summary>
        ''' Unguarded Decimal read. A DBNull cell raises InvalidCastException directly from this
        ''' line.
        ''' </summary>
        Public Property fldPricingDentureLevel1Penalty() As Decimal
            Get
                Return CType(Me(Me.m_dtPricing.fldPricingDentureLevel1PenaltyColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingDentureLevel1PenaltyColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Same unguarded Integer pattern as Level1. The two levels are independent columns, and
        ''' their relative order is not checked here.
        ''' </summary>
        Public Property fldPricingDentureLevel2() As Integer
            Get
                Return CType(Me(Me.m_dtPricing.fldPricingDentureLevel2Column), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingDentureLevel2Column) = value
            End Set
        End Property

        ''' <summary>
        ''' Penalty paired by name with fldPricingDentureLevel2. Like the other denture penalties,
        ''' the stored value is returned as is, with no conversion or scaling.
        ''' </summary>
        Public Property fldPricingDentureLevel2Penalty() As Decimal
            Get
                Return CType(Me(Me.m_dtPricing.fldPricingDentureLevel2PenaltyColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingDentureLevel2PenaltyColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The ...2 weight columns (MinWeight2, MaxWeight2 and their Unit companions) are
        ''' independent nullable cells. No ordering between the minimum and the maximum is enforced
        ''' here, so MinWeight2 = 50 with MaxWeight2 = 40 is stored as given.
        ''' </summary>
        Public Property fldPricingMinWeight2() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeight2Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeight2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMinWeight2Column) = value
            End Set
        End Property

        ''' <summary>
        ''' Check this before reading fldPricingMinWeight2 on rows where the column may be empty.
        ''' </summary>
        Public Function IsfldPricingMinWeight2Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeight2Column)
        End Function

        Public Sub SetfldPricingMinWeight2Null()
            Me(Me.m_dtPricing.fldPricingMinWeight2Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Guarded Decimal read of fldPricingMaxWeight2. DBNull leads to StrongTypingException with
        ''' the column name in the message.
        ''' </summary>
        Public Property fldPricingMaxWeight2() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeight2Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeight2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMaxWeight2Column) = value
            End Set
        End Property

        Public Function IsfldPricingMaxWeight2Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeight2Column)
        End Function

        ''' <summary>
        ''' Clears the cell to DBNull, which IsfldPricingMaxWeight2Null then reports as True.
        ''' </summary>
        Public Sub SetfldPricingMaxWeight2Null()
            Me(Me.m_dtPricing.fldPricingMaxWeight2Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Unit companion of the ...2 weight columns. It has its own null state, so clearing
        ''' MinWeight2 does not clear this cell.
        ''' </summary>
        Public Property fldPricingMinWeightUnit2() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeightUnit2Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeightUnit2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMinWeightUnit2Column) = value
            End Set
        End Property

        Public Function IsfldPricingMinWeightUnit2Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeightUnit2Column)
        End Function

        Public Sub SetfldPricingMinWeightUnit2Null()
            Me(Me.m_dtPricing.fldPricingMinWeightUnit2Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Guarded Decimal accessor. A caller that needs every ...2 column must check each one's
        ''' Is...Null separately, because a row can have any mix of empty and filled cells.
        ''' </summary>
        Public Property fldPricingMaxWeightUnit2() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeightUnit2Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeightUnit2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMaxWeightUnit2Column) = value
            End Set
        End Property

        Public Function IsfldPricingMaxWeightUnit2Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeightUnit2Column)
        End Function

        Public Sub SetfldPricingMaxWeightUnit2Null()
            Me(Me.m_dtPricing.fldPricingMaxWeightUnit2Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Fat1 through Fat5 each have Integer Min and Max and a Decimal Penalty, all nullable. The
        ''' class keeps no order between the numbered groups, so Fat1Max = 10 with Fat2Min = 8 is
        ''' accepted.
        ''' </summary>
        Public Property fldPricingFat1Min() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat1MinColumn), Integer)
                Catch e As InvalidCastException
                    ' StrongTypingException carries the column name, so a log entry shows which of
                    ' the many fat cells was empty.
                    Throw New StrongTypingException("The value for column 'fldPricingFat1Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingFat1MinColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat1MinNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat1MinColumn)
        End Function

        Public Sub SetfldPricingFat1MinNull()
            Me(Me.m_dtPricing.fldPricingFat1MinColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal penalty for the Fat1 group. It is read independently of Fat1Min and Fat1Max, and
        ''' an empty penalty does not stop the bounds from being read.
        ''' </summary>
        Public Property fldPricingFat1Penalty() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat1PenaltyColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat1Penalty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingFat1PenaltyColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat1PenaltyNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat1PenaltyColumn)
        End Function

        Public Sub SetfldPricingFat1PenaltyNull()
            Me(Me.m_dtPricing.fldPricingFat1PenaltyColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Declared before fldPricingFat1Max. Declaration order has no effect on behaviour, because
        ''' every accessor addresses its own column object.
        ''' </summary>
        Public Property fldPricingFat2Penalty() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat2PenaltyColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat2Penalty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingFat2PenaltyColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat2PenaltyNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat2PenaltyColumn)
        End Function

        Public Sub SetfldPricingFat2PenaltyNull()
            Me(Me.m_dtPricing.fldPricingFat2PenaltyColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Integer upper bound for Fat1. A DBNull cell throws StrongTypingException, so test
        ''' IsfldPricingFat1MaxNull before comparing against it.
        ''' </summary>
        Public Property fldPricingFat1Max() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat1MaxColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat1Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingFat1MaxColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat1MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat1MaxColumn)
        End Function

        Public Sub SetfldPricingFat1MaxNull()
            Me(Me.m_dtPricing.fldPricingFat1MaxColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same guarded Integer pattern. Writing a value through the setter is the only way to make
        ''' a previously cleared cell readable again.
        ''' </summary>
        Public Property fldPricingFat2Max() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat2MaxColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat2Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingFat2MaxColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat2MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat2MaxColumn)
        End Function

        Public Sub SetfldPricingFat2MaxNull()
            Me(Me.m_dtPricing.fldPricingFat2MaxColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Lower bound for Fat2. It is stored independently of fldPricingFat2Max, and this class
        ''' does not check that the minimum is at most the maximum.
        ''' </summary>
        Public Property fldPricingFat2Min() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat2MinColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat2Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingFat2MinColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat2MinNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat2MinColumn)
        End Function

        Public Sub SetfldPricingFat2MinNull()
            Me(Me.m_dtPricing.fldPricingFat2MinColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Fat3 repeats the Fat1 layout: Min, Max and Penalty, each with its own null test and
        ''' clear method.
        ''' </summary>
        Public Property fldPricingFat3Min() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat3MinColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat3Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingFat3MinColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat3MinNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat3MinColumn)
        End Function

        Public Sub SetfldPricingFat3MinNull()
            Me(Me.m_dtPricing.fldPricingFat3MinColumn) = Convert.DBNull
        End Sub

        Public Property fldPricingFat3Max() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat3MaxColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat3Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingFat3MaxColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat3MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat3MaxColumn)
        End Function

        Public Sub SetfldPricingFat3MaxNull()
            Me(Me.m_dtPricing.fldPricingFat3MaxColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' A Decimal penalty read through CType. The guard turns a DBNull cell into
        ''' StrongTypingException before any caller arithmetic sees it.
        ''' </summary>
        Public Property fldPricingFat3Penalty() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat3PenaltyColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat3Penalty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingFat3PenaltyColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat3PenaltyNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat3PenaltyColumn)
        End Function

        Public Sub SetfldPricingFat3PenaltyNull()
            Me(Me.m_dtPricing.fldPricingFat3PenaltyColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Fat4 bounds follow the same pattern. An empty cell means "not set" only if callers check
        ''' IsfldPricingFat4MinNull; the getter itself cannot return an empty value.
        ''' </summary>
        Public Property fldPricingFat4Min() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat4MinColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat4Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingFat4MinColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat4MinNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat4MinColumn)
        End Function

        Public Sub SetfldPricingFat4MinNull()
            Me(Me.m_dtPricing.fldPricingFat4MinColumn) = Convert.DBNull
        End Sub

        Public Property fldPricingFat4Max() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat4MaxColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat4Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingFat4MaxColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat4MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat4MaxColumn)
        End Function

        Public Sub SetfldPricingFat4MaxNull()
            Me(Me.m_dtPricing.fldPricingFat4MaxColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Penalty for the Fat4 group. A value of 0 and DBNull are different states here: the first
        ''' reads back as 0, the second throws.
        ''' </summary>
        Public Property fldPricingFat4Penalty() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat4PenaltyColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat4Penalty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingFat4PenaltyColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat4PenaltyNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat4PenaltyColumn)
        End Function

        Public Sub SetfldPricingFat4PenaltyNull()
            Me(Me.m_dtPricing.fldPricingFat4PenaltyColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Fat5 is the last numbered fat group in this class, with the same guarded Integer and
        ''' Decimal accessors as the others.
        ''' </summary>
        Public Property fldPricingFat5Min() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat5MinColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat5Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingFat5MinColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat5MinNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat5MinColumn)
        End Function

        Public Sub SetfldPricingFat5MinNull()
            Me(Me.m_dtPricing.fldPricingFat5MinColumn) = Convert.DBNull
        End Sub

        Public Property fldPricingFat5Max() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat5MaxColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat5Max' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPricing.fldPricingFat5MaxColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat5MaxNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat5MaxColumn)
        End Function

        Public Sub SetfldPricingFat5MaxNull()
            Me(Me.m_dtPricing.fldPricingFat5MaxColumn) = Convert.DBNull
        End Sub

        Public Property fldPricingFat5Penalty() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingFat5PenaltyColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingFat5Penalty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingFat5PenaltyColumn) = value
            End Set
        End Property

        Public Function IsfldPricingFat5PenaltyNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingFat5PenaltyColumn)
        End Function

        Public Sub SetfldPricingFat5PenaltyNull()
            Me(Me.m_dtPricing.fldPricingFat5PenaltyColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Guarded maximum weight. Its lower counterpart is not shown in this part of the class,
        ''' but SetfldPricingMaxWeightUnitNull clears the related unit cell.
        ''' </summary>
        Public Property fldPricingMaxWeight() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMaxWeightColumn) = value
            End Set
        End Property

        Public Function IsfldPricingMaxWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeightColumn)
        End Function

        Public Sub SetfldPricingMaxWeightNull()
            Me(Me.m_dtPricing.fldPricingMaxWeightColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' The ...3 weight columns mirror the ...2 set: four independent nullable Decimal cells
        ''' with no ordering check between the minimum and the maximum.
        ''' </summary>
        Public Property fldPricingMinWeight3() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeight3Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeight3' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMinWeight3Column) = value
            End Set
        End Property

        Public Function IsfldPricingMinWeight3Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeight3Column)
        End Function

        Public Sub SetfldPricingMinWeight3Null()
            Me(Me.m_dtPricing.fldPricingMinWeight3Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Guarded unit companion for the ...3 set. Clearing it does not affect
        ''' fldPricingMinWeight3 or the maximum cells.
        ''' </summary>
        Public Property fldPricingMinWeightUnit3() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMinWeightUnit3Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeightUnit3' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMinWeightUnit3Column) = value
            End Set
        End Property

        Public Function IsfldPricingMinWeightUnit3Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeightUnit3Column)
        End Function

        Public Sub SetfldPricingMinWeightUnit3Null()
            Me(Me.m_dtPricing.fldPricingMinWeightUnit3Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Decimal upper weight for the ...3 set. Reading DBNull yields StrongTypingException with
        ''' this column named in the message.
        ''' </summary>
        Public Property fldPricingMaxWeight3() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeight3Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeight3' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMaxWeight3Column) = value
            End Set
        End Property

        Public Function IsfldPricingMaxWeight3Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeight3Column)
        End Function

        Public Sub SetfldPricingMaxWeight3Null()
            Me(Me.m_dtPricing.fldPricingMaxWeight3Column) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Last accessor of the row. It follows the guarded pattern, so it pairs with
        ''' IsfldPricingMaxWeightUnit3Null and SetfldPricingMaxWeightUnit3Null.
        ''' </summary>
        Public Property fldPricingMaxWeightUnit3() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPricing.fldPricingMaxWeightUnit3Column), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeightUnit3' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMaxWeightUnit3Column) = value
            End Set
        End Property

        Public Function IsfldPricingMaxWeightUnit3Null() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeightUnit3Column)
        End Function

        ''' <summary>
        ''' Writes DBNull through the row indexer. Like every setter here, this marks an unchanged
        ''' row as Modified, so a later save of the table includes the cleared cell.
        ''' </summary>
        Public Sub SetfldPricingMaxWeightUnit3Null()
            Me(Me.m_dtPricing.fldPricingMaxWeightUnit3Column) = Convert.DBNull
        End Sub

    End Class

#End Region

End Class
