' Gives typed access to the columns of one lot row held in a DataTable, reading and writing each
' cell through the row's indexer with a column object reached through m_dtLot. Each getter casts
' the stored Object to the property's .NET type, so callers work with Long, Integer, Short,
' Decimal, Boolean and String values. Columns that may hold DBNull come as a trio: a guarded
' property, an Is...Null test and a Set...Null writer. Callers should test Is...Null before
' reading a guarded property. Writes change only the in-memory row, and nothing here sends data to
' SQL Server.
Imports System.Math
Imports System.data.sqlclient

Partial Friend NotInheritable Class clsDbLot

    Partial Friend Class clsDrLot
        Inherits DataRow

        ''' <summary>
        ''' The getter unboxes the cell into a Long. When the cell holds DBNull, CType raises
        ''' InvalidCastException. The Catch rethrows it as StrongTypingException, with the message
        ''' naming the column and the original exception kept as InnerException, so callers can
        ''' catch a single exception type for any null typed column.
        ''' </summary>
        Public Property fldProducerID() As Long
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldProducerIDColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProducerID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                ' The value goes through the DataRow indexer, which converts or rejects it
                ' according to the column's DataType and constraints and marks the row as
                ' modified. A Long setter cannot express null, so a cell cleared by mistake can
                ' only be blanked again with SetfldProducerIDNull.
                Me(Me.m_dtLot.fldProducerIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Test this before reading fldProducerID. If it returns True, the getter would throw, so a
        ''' caller reads the value only when this returns False.
        ''' </summary>
        Public Function IsfldProducerIDNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldProducerIDColumn)
        End Function

        ''' <summary>
        ''' System.Convert.DBNull is the DBNull singleton that IsNull looks for. Assigning Nothing
        ''' to the Long property instead would store 0, which is a real value and not null, and
        ''' IsfldProducerIDNull would then return False.
        ''' </summary>
        Public Sub SetfldProducerIDNull()
            Me(Me.m_dtLot.fldProducerIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Follows the same guarded pattern as fldProducerID: a DBNull cell surfaces as
        ''' StrongTypingException rather than a bare cast failure, so test IsfldAgentIDNull first.
        ''' </summary>
        Public Property fldAgentID() As Long
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldAgentIDColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldAgentID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtLot.fldAgentIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns True only when the current value of the agent column is DBNull.
        ''' </summary>
        Public Function IsfldAgentIDNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldAgentIDColumn)
        End Function
        ''' <summary>
        ''' Clears the agent ID, after which IsfldAgentIDNull returns True and reading fldAgentID
        ''' throws.
        ''' </summary>
        Public Sub SetfldAgentIDNull()
            Me(Me.m_dtLot.fldAgentIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This property has no Try block and no null helpers, so a DBNull cell raises a raw
        ''' InvalidCastException from CType instead of StrongTypingException. Code relies on this
        ''' column always holding True or False.
        ''' </summary>
        Public Property fldNLISMode() As Boolean
            Get
                Return CType(Me(Me.m_dtLot.fldNLISModeColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtLot.fldNLISModeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' CType to Short narrows the stored value. If the cell held a wider integer outside
        ''' -32768..32767, an OverflowException would escape, because no handler wraps this getter.
        ''' A DBNull cell gives an uncaught InvalidCastException.
        ''' </summary>
        Public Property fldSpecieCode() As Short
            Get
                Return CType(Me(Me.m_dtLot.fldSpecieCodeColumn), Short)
            End Get
            Set(ByVal Value As Short)
                Me(Me.m_dtLot.fldSpecieCodeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' In Visual Basic, CType of DBNull to String throws rather than returning Nothing or an
        ''' empty string, so this unguarded getter fails on a null cell. An empty string is a stored
        ''' value and reads back as an empty string.
        ''' </summary>
        Public Property fldGradeFedCode() As String
            Get
                Return CType(Me(Me.m_dtLot.fldGradeFedCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtLot.fldGradeFedCodeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' This is an unguarded Integer. For example, setting 12 stores a boxed 12 and reading
        ''' returns 12. A DBNull cell throws InvalidCastException directly.
        ''' </summary>
        Public Property fldHeadCount() As Integer
            Get
                Return CType(Me(Me.m_dtLot.fldHeadCountColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtLot.fldHeadCountColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' This is a guarded Integer. For a row whose condemned cell was never filled,
        ''' IsfldHeadCondemnedNull returns True and this getter throws StrongTypingException. Once
        ''' the setter stores 2, the getter returns 2 and the null test returns False.
        ''' </summary>
        Public Property fldHeadCondemned() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldHeadCondemnedColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHeadCondemned' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtLot.fldHeadCondemnedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Use this to tell "not recorded" apart from a recorded zero, because the Integer property
        ''' cannot represent the difference.
        ''' </summary>
        Public Function IsfldHeadCondemnedNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldHeadCondemnedColumn)
        End Function

        ''' <summary>
        ''' Resets the condemned count to null. Setting the property to 0 would leave a real value
        ''' in the cell instead.
        ''' </summary>
        Public Sub SetfldHeadCondemnedNull()
            Me(Me.m_dtLot.fldHeadCondemnedColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Uses the same guarded Integer pattern as fldHeadCondemned, with separate
        ''' IsfldHeadDOANull and SetfldHeadDOANull helpers for the DOA count.
        ''' </summary>
        Public Property fldHeadDOA() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldHeadDOAColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHeadDOA' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtLot.fldHeadDOAColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns True when no DOA figure is held. Check it before reading fldHeadDOA.
        ''' </summary>
        Public Function IsfldHeadDOANull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldHeadDOAColumn)
        End Function

        Public Sub SetfldHeadDOANull()
            Me(Me.m_dtLot.fldHeadDOAColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is an unguarded String, so a DBNull cell makes the getter throw
        ''' InvalidCastException. Code reading it must rely on the cell always holding a string.
        ''' </summary>
        Public Property fldTailtag() As String
            Get
                Return CType(Me(Me.m_dtLot.fldTailtagColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtLot.fldTailtagColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' This is an unguarded Short, with the same narrowing and DBNull behaviour as
        ''' fldSpecieCode.
        ''' </summary>
        Public Property fldTrim() As Short
            Get
                Return CType(Me(Me.m_dtLot.fldTrimColumn), Short)
            End Get
            Set(ByVal Value As Short)
                Me(Me.m_dtLot.fldTrimColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Unlike fldComment further down, this note column has no null helpers and its getter
        ''' throws a bare InvalidCastException on DBNull.
        ''' </summary>
        Public Property fldNote() As String
            Get
                Return CType(Me(Me.m_dtLot.fldNoteColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtLot.fldNoteColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' The cell is unboxed as Decimal, so a price such as 4.85 reads back exactly as 4.85 with
        ''' no binary floating-point rounding. DBNull is not guarded here.
        ''' </summary>
        Public Property fldDefaultPriceKG() As Decimal
            Get
                Return CType(Me(Me.m_dtLot.fldDefaultPriceKGColumn), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtLot.fldDefaultPriceKGColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' This Boolean has three states: True, False and null. A caller must call
        ''' IsfldGSTExemptNull to see the null state, because the getter can only return True or
        ''' False, or throw.
        ''' </summary>
        Public Property fldGSTExempt() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldGSTExemptColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldGSTExempt' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtLot.fldGSTExemptColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True means no GST exemption setting is recorded, which is different from a stored False.
        ''' </summary>
        Public Function IsfldGSTExemptNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldGSTExemptColumn)
        End Function

        Public Sub SetfldGSTExemptNull()
            Me(Me.m_dtLot.fldGSTExemptColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Decimal, so a missing levy per head throws StrongTypingException when
        ''' read. Test IsfldLevyPerHeadNull before reading it in any arithmetic.
        ''' </summary>
        Public Property fldLevyPerHead() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldLevyPerHeadColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldLevyPerHead' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtLot.fldLevyPerHeadColumn) = Value
            End Set
        End Property

        Public Function IsfldLevyPerHeadNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldLevyPerHeadColumn)
        End Function

        ''' <summary>
        ''' After this call the levy per head reads as null. It does not read as zero.
        ''' </summary>
        Public Sub SetfldLevyPerHeadNull()
            Me(Me.m_dtLot.fldLevyPerHeadColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Integer. The null state lets a lot exist before any weigh bill number
        ''' is assigned.
        ''' </summary>
        Public Property fldWeighBillNo() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldWeighBillNoColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldWeighBillNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtLot.fldWeighBillNoColumn) = Value
            End Set
        End Property

        Public Function IsfldWeighBillNoNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldWeighBillNoColumn)
        End Function

        ''' <summary>
        ''' Blanks the weigh bill number so that IsfldWeighBillNoNull reports True.
        ''' </summary>
        Public Sub SetfldWeighBillNoNull()
            Me(Me.m_dtLot.fldWeighBillNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is an unguarded String, so a DBNull cell raises InvalidCastException and not
        ''' StrongTypingException.
        ''' </summary>
        Public Property fldMSANo() As String
            Get
                Return CType(Me(Me.m_dtLot.fldMSANoColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtLot.fldMSANoColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' This is a guarded Short. A DBNull cell is wrapped into StrongTypingException, but an
        ''' out-of-range wider value would still raise an unwrapped OverflowException, because only
        ''' InvalidCastException is caught.
        ''' </summary>
        Public Property fldMSABreedPerc() As Short
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldMSABreedPercColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSABreedPerc' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Short)
                Me(Me.m_dtLot.fldMSABreedPercColumn) = Value
            End Set
        End Property

        Public Function IsfldMSABreedPercNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldMSABreedPercColumn)
        End Function

        Public Sub SetfldMSABreedPercNull()
            Me(Me.m_dtLot.fldMSABreedPercColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Boolean with null helpers. It follows the same three-state rule as
        ''' fldGSTExempt.
        ''' </summary>
        Public Property fldMSAHGPStatus() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldMSAHGPStatusColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAHGPStatus' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtLot.fldMSAHGPStatusColumn) = Value
            End Set
        End Property

        Public Function IsfldMSAHGPStatusNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldMSAHGPStatusColumn)
        End Function

        Public Sub SetfldMSAHGPStatusNull()
            Me(Me.m_dtLot.fldMSAHGPStatusColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Boolean. Call IsfldMSARinseFlushNull before reading to avoid the
        ''' exception on an unset cell.
        ''' </summary>
        Public Property fldMSARinseFlush() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldMSARinseFlushColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSARinseFlush' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtLot.fldMSARinseFlushColumn) = Value
            End Set
        End Property

        Public Function IsfldMSARinseFlushNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldMSARinseFlushColumn)
        End Function

        Public Sub SetfldMSARinseFlushNull()
            Me(Me.m_dtLot.fldMSARinseFlushColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Boolean with the usual Is...Null and Set...Null pair.
        ''' </summary>
        Public Property fldMSAMilkFedVealer() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldMSAMilkFedVealerColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAMilkFedVealer' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtLot.fldMSAMilkFedVealerColumn) = Value
            End Set
        End Property

        Public Function IsfldMSAMilkFedVealerNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldMSAMilkFedVealerColumn)
        End Function

        Public Sub SetfldMSAMilkFedVealerNull()
            Me(Me.m_dtLot.fldMSAMilkFedVealerColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' A String could hold Nothing, yet this getter still throws StrongTypingException on
        ''' DBNull rather than returning Nothing. Callers must call IsfldMSAHungMethodNull first.
        ''' </summary>
        Public Property fldMSAHungMethod() As String
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldMSAHungMethodColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAHungMethod' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtLot.fldMSAHungMethodColumn) = Value
            End Set
        End Property

        Public Function IsfldMSAHungMethodNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldMSAHungMethodColumn)
        End Function

        ''' <summary>
        ''' This is the only way here to store a null hung method. The helper writes DBNull directly
        ''' instead of going through the String setter.
        ''' </summary>
        Public Sub SetfldMSAHungMethodNull()
            Me(Me.m_dtLot.fldMSAHungMethodColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is an unguarded Boolean. A DBNull cell raises InvalidCastException straight from
        ''' CType.
        ''' </summary>
        Public Property fldLotProcessed() As Boolean
            Get
                Return CType(Me(Me.m_dtLot.fldLotProcessedColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtLot.fldLotProcessedColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' This is a guarded Decimal. The property and its helpers keep the column's spelling,
        ''' fldLevyPecentage, so references must use that exact name.
        ''' </summary>
        Public Property fldLevyPecentage() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldLevyPecentageColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldLevyPecentage' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtLot.fldLevyPecentageColumn) = Value
            End Set
        End Property

        Public Function IsfldLevyPecentageNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldLevyPecentageColumn)
        End Function

        Public Sub SetfldLevyPecentageNull()
            Me(Me.m_dtLot.fldLevyPecentageColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Boolean. Read IsfldMSRequiredNull first to tell an unset value from
        ''' False.
        ''' </summary>
        Public Property fldMSRequired() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldMSRequiredColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSRequired' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtLot.fldMSRequiredColumn) = Value
            End Set
        End Property

        Public Function IsfldMSRequiredNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldMSRequiredColumn)
        End Function

        Public Sub SetfldMSRequiredNull()
            Me(Me.m_dtLot.fldMSRequiredColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Decimal. Like fldLevyPerHead, reading it while null throws instead of
        ''' yielding zero.
        ''' </summary>
        Public Property fldLevyPerKilo() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldLevyPerKiloColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldLevyPerKilo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtLot.fldLevyPerKiloColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' True when no per-kilo levy is stored. False when any value, including 0, is held.
        ''' </summary>
        Public Function IsfldLevyPerKiloNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldLevyPerKiloColumn)
        End Function

        Public Sub SetfldLevyPerKiloNull()
            Me(Me.m_dtLot.fldLevyPerKiloColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded String using the same pattern as fldMSAHungMethod.
        ''' </summary>
        Public Property fldTest() As String
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldTestColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldTest' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtLot.fldTestColumn) = Value
            End Set
        End Property

        Public Function IsfldTestNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldTestColumn)
        End Function

        Public Sub SetfldTestNull()
            Me(Me.m_dtLot.fldTestColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded String. Unlike fldNote, it can be tested and cleared with
        ''' IsfldCommentNull and SetfldCommentNull.
        ''' </summary>
        Public Property fldComment() As String
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldCommentColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldComment' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtLot.fldCommentColumn) = Value
            End Set
        End Property

        Public Function IsfldCommentNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldCommentColumn)
        End Function

        Public Sub SetfldCommentNull()
            Me(Me.m_dtLot.fldCommentColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Decimal. A DBNull cell is reported as StrongTypingException naming
        ''' fldLevyPHD.
        ''' </summary>
        Public Property fldLevyPHD() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldLevyPHDColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldLevyPHD' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtLot.fldLevyPHDColumn) = Value
            End Set
        End Property

        Public Function IsfldLevyPHDNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldLevyPHDColumn)
        End Function

        Public Sub SetfldLevyPHDNull()
            Me(Me.m_dtLot.fldLevyPHDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Long, read and written the same way as fldProducerID and fldAgentID.
        ''' </summary>
        Public Property fldHideCompanyID() As Long
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldHideCompanyIDColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtLot.fldHideCompanyIDColumn) = Value
            End Set
        End Property

        Public Function IsfldHideCompanyIDNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldHideCompanyIDColumn)
        End Function

        ''' <summary>
        ''' Clears the ID to DBNull. Assigning 0 through the property would store a zero ID instead.
        ''' </summary>
        Public Sub SetfldHideCompanyIDNull()
            Me(Me.m_dtLot.fldHideCompanyIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Boolean with its own null test and clear helper.
        ''' </summary>
        Public Property fldMSASaleyard() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldMSASaleyardColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSASaleyard' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtLot.fldMSASaleyardColumn) = Value
            End Set
        End Property

        Public Function IsfldMSASaleyardNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldMSASaleyardColumn)
        End Function

        Public Sub SetfldMSASaleyardNull()
            Me(Me.m_dtLot.fldMSASaleyardColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Long. Test IsfldProcessorIDNull before reading so that an unset
        ''' processor does not throw.
        ''' </summary>
        Public Property fldProcessorID() As Long
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldProcessorIDColumn), Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldProcessorID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtLot.fldProcessorIDColumn) = Value
            End Set
        End Property

        Public Function IsfldProcessorIDNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldProcessorIDColumn)
        End Function

        Public Sub SetfldProcessorIDNull()
            Me(Me.m_dtLot.fldProcessorIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Boolean. Null, True and False are separate stored states.
        ''' </summary>
        Public Property fldPrivateKill() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldPrivateKillColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPrivateKill' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtLot.fldPrivateKillColumn) = Value
            End Set
        End Property

        Public Function IsfldPrivateKillNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldPrivateKillColumn)
        End Function

        Public Sub SetfldPrivateKillNull()
            Me(Me.m_dtLot.fldPrivateKillColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Decimal. The getter returns the stored amount unchanged and applies no
        ''' calculation.
        ''' </summary>
        Public Property fldFemalePricePenalty() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldFemalePricePenaltyColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldFemalePricePenalty' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtLot.fldFemalePricePenaltyColumn) = Value
            End Set
        End Property

        Public Function IsfldFemalePricePenaltyNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldFemalePricePenaltyColumn)
        End Function

        Public Sub SetfldFemalePricePenaltyNull()
            Me(Me.m_dtLot.fldFemalePricePenaltyColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded String. The property and its helpers keep the column's spelling,
        ''' fldLotOrganicRegistrtionNo, which callers must match exactly.
        ''' </summary>
        Public Property fldLotOrganicRegistrtionNo() As String
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldLotOrganicRegistrtionNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldLotOrganicRegistrtionNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtLot.fldLotOrganicRegistrtionNoColumn) = Value
            End Set
        End Property

        Public Function IsfldLotOrganicRegistrtionNoNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldLotOrganicRegistrtionNoColumn)
        End Function

        Public Sub SetfldLotOrganicRegistrtionNoNull()
            Me(Me.m_dtLot.fldLotOrganicRegistrtionNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Boolean with the usual helper pair.
        ''' </summary>
        Public Property fldLotServiceKill() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldLotServiceKillColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldLotServiceKill' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtLot.fldLotServiceKillColumn) = Value
            End Set
        End Property

        Public Function IsfldLotServiceKillNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldLotServiceKillColumn)
        End Function

        Public Sub SetfldLotServiceKillNull()
            Me(Me.m_dtLot.fldLotServiceKillColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded String. An empty string and a null cell are distinct: only the null
        ''' cell makes IsfldLotOrderNoNull return True and makes the getter throw.
        ''' </summary>
        Public Property fldLotOrderNo() As String
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldLotOrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldLotOrderNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtLot.fldLotOrderNoColumn) = Value
            End Set
        End Property

        Public Function IsfldLotOrderNoNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldLotOrderNoColumn)
        End Function

        Public Sub SetfldLotOrderNoNull()
            Me(Me.m_dtLot.fldLotOrderNoColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded String that holds text for the adjustment, alongside
        ''' fldLotAdjustmentPrice and fldLotAdjustmentGST.
        ''' </summary>
        Public Property fldLotAdjustmentNote() As String
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldLotAdjustmentNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldLotAdjustmentNote' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtLot.fldLotAdjustmentNoteColumn) = Value
            End Set
        End Property

        Public Function IsfldLotAdjustmentNoteNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldLotAdjustmentNoteColumn)
        End Function

        Public Sub SetfldLotAdjustmentNoteNull()
            Me(Me.m_dtLot.fldLotAdjustmentNoteColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Decimal. A row with no adjustment amount reads as null through
        ''' IsfldLotAdjustmentPriceNull, not as 0.
        ''' </summary>
        Public Property fldLotAdjustmentPrice() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldLotAdjustmentPriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldLotAdjustmentPrice' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtLot.fldLotAdjustmentPriceColumn) = Value
            End Set
        End Property

        Public Function IsfldLotAdjustmentPriceNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldLotAdjustmentPriceColumn)
        End Function

        Public Sub SetfldLotAdjustmentPriceNull()
            Me(Me.m_dtLot.fldLotAdjustmentPriceColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' This is a guarded Boolean. Each of the three adjustment columns is nullable
        ''' independently, so any combination of them may be set or null.
        ''' </summary>
        Public Property fldLotAdjustmentGST() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtLot.fldLotAdjustmentGSTColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldLotAdjustmentGST' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtLot.fldLotAdjustmentGSTColumn) = Value
            End Set
        End Property

        Public Function IsfldLotAdjustmentGSTNull() As Boolean
            Return Me.IsNull(Me.m_dtLot.fldLotAdjustmentGSTColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull into the adjustment GST cell, after which IsfldLotAdjustmentGSTNull
        ''' returns True and reading fldLotAdjustmentGST throws StrongTypingException.
        ''' </summary>
        Public Sub SetfldLotAdjustmentGSTNull()
            Me(Me.m_dtLot.fldLotAdjustmentGSTColumn) = System.Convert.DBNull
        End Sub

    End Class

End Class
