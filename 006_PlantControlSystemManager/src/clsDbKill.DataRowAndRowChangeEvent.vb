' Gives typed access to the columns of one kill record and carries details of changes to such a
' row. clsDrKill exposes each of its columns through three members: a property that reads the cell
' with CType and writes it through the DataRow indexer, an Is...Null test, and a Set...Null that
' stores DBNull. Every member reaches its cell through a column object held by m_dtKill, so the
' row must belong to that table before any member is used. A null cell makes the getter throw
' StrongTypingException instead of returning a default, so callers test Is...Null before reading.
' clsDtKillRowChangeEventArgs pairs one such row with the DataRowAction applied to it.
Partial Friend NotInheritable Class clsDbKill
    
    Partial Friend Class clsDrKill
        Inherits DataRow
        
        ''' <summary>
        ''' Boolean flag column. The getter converts the stored object with CType, so a boxed
        ''' Boolean comes back unchanged, while a DBNull cell cannot be converted and ends in
        ''' StrongTypingException.
        ''' </summary>
        Public Property fldKillDataModified() As Boolean
            Get
                ' The Try covers both the indexer read and the cast, but only InvalidCastException
                ' is caught. Anything else the indexer throws, such as the error for a deleted or
                ' detached row, passes through unchanged.
                Try 
                    Return CType(Me(Me.m_dtKill.fldKillDataModifiedColumn),Boolean)
                Catch e As InvalidCastException
                    ' The original InvalidCastException is kept as InnerException. The message is
                    ' fixed text naming the column and table as written here, and it is the same
                    ' whatever made the cast fail.
                    Throw New StrongTypingException("The value for column 'fldKillDataModified' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                ' Writing through the indexer lets the DataTable check the value against the
                ' column's type and raise its column and row change notifications. Outside
                ' BeginEdit, an Unchanged row becomes Modified. Inside BeginEdit, the value stays
                ' proposed until EndEdit.
                Me(Me.m_dtKill.fldKillDataModifiedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' True only when the cell holds DBNull. This is the check to make before reading
        ''' fldKillDataModified, since the getter has no fallback value for a null cell.
        ''' </summary>
        Public Function IsfldKillDataModifiedNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldKillDataModifiedColumn)
        End Function
        
        Public Sub SetfldKillDataModifiedNull()
            ' Convert.DBNull is the same object as DBNull.Value, the DataRow marker for an absent
            ' value. Afterwards IsfldKillDataModifiedNull returns True and the getter throws until
            ' a Boolean is assigned again.
            Me(Me.m_dtKill.fldKillDataModifiedColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Reads a 16-bit value through VB conversion rules. A boxed Short of 3 returns 3, but a
        ''' stored number outside -32768 to 32767 raises OverflowException, which this Catch does
        ''' not turn into StrongTypingException.
        ''' </summary>
        Public Property fldMSAGradeCode() As Short
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSAGradeCodeColumn),Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAGradeCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldMSAGradeCodeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: after SetfldMSAGradeCodeNull, this returns True. After fldMSAGradeCode = 5, it
        ''' returns False and the getter returns 5.
        ''' </summary>
        Public Function IsfldMSAGradeCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSAGradeCodeColumn)
        End Function
        
        Public Sub SetfldMSAGradeCodeNull()
            Me(Me.m_dtKill.fldMSAGradeCodeColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Follows the same Short pattern as fldMSAGradeCode, with its own column object, so a null
        ''' here is independent of the other MSA columns on the row.
        ''' </summary>
        Public Property fldMSARib() As Short
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSARibColumn),Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSARib' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldMSARibColumn) = value
            End Set
        End Property
        
        Public Function IsfldMSARibNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSARibColumn)
        End Function
        
        ''' <summary>
        ''' Clearing this cell leaves every other column untouched; a row can hold DBNull in some
        ''' MSA columns and values in others.
        ''' </summary>
        Public Sub SetfldMSARibNull()
            Me(Me.m_dtKill.fldMSARibColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldMSARibFat() As Short
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSARibFatColumn),Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSARibFat' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldMSARibFatColumn) = value
            End Set
        End Property
        
        Public Function IsfldMSARibFatNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSARibFatColumn)
        End Function
        
        Public Sub SetfldMSARibFatNull()
            Me(Me.m_dtKill.fldMSARibFatColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Short column. Reading it on a row where IsfldMSAEMANull is True throws, so bulk readers
        ''' of the MSA figures need one Is...Null check per column, not one per row.
        ''' </summary>
        Public Property fldMSAEMA() As Short
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSAEMAColumn),Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAEMA' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                ' The Short is boxed into the row. If the column's DataType differs, the DataTable
                ' converts or rejects the value when it is stored.
                Me(Me.m_dtKill.fldMSAEMAColumn) = value
            End Set
        End Property
        
        Public Function IsfldMSAEMANull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSAEMAColumn)
        End Function
        
        Public Sub SetfldMSAEMANull()
            Me(Me.m_dtKill.fldMSAEMAColumn) = System.Convert.DBNull
        End Sub
        
        Public Property fldMSAFatColour() As Short
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSAFatColourColumn),Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAFatColour' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldMSAFatColourColumn) = value
            End Set
        End Property
        
        Public Function IsfldMSAFatColourNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSAFatColourColumn)
        End Function
        
        Public Sub SetfldMSAFatColourNull()
            Me(Me.m_dtKill.fldMSAFatColourColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Decimal keeps the stored fraction exactly: a cell holding 2.5 reads back as 2.5D. A
        ''' DBNull cell throws like the other getters.
        ''' </summary>
        Public Property fldMSALoinTemp() As Decimal
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSALoinTempColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSALoinTemp' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                ' Whether a value given here is stored as given or converted depends on the
                ' column's DataType, which m_dtKill defines.
                Me(Me.m_dtKill.fldMSALoinTempColumn) = value
            End Set
        End Property
        
        Public Function IsfldMSALoinTempNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSALoinTempColumn)
        End Function
        
        Public Sub SetfldMSALoinTempNull()
            Me(Me.m_dtKill.fldMSALoinTempColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' CType to String fails on DBNull, so a null grader never reads back as Nothing. Only
        ''' IsfldMSAGraderNull tells the null case apart before reading.
        ''' </summary>
        Public Property fldMSAGrader() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSAGraderColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAGrader' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldMSAGraderColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' String columns need this test just as numeric ones do; catching StrongTypingException
        ''' from the getter is the only other way to learn the cell is null.
        ''' </summary>
        Public Function IsfldMSAGraderNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSAGraderColumn)
        End Function
        
        Public Sub SetfldMSAGraderNull()
            Me(Me.m_dtKill.fldMSAGraderColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same String pattern as fldMSAGrader: the getter returns the stored text, or throws
        ''' StrongTypingException when the cell is DBNull.
        ''' </summary>
        Public Property fldKillSex() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldKillSexColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldKillSex' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldKillSexColumn) = value
            End Set
        End Property
        
        Public Function IsfldKillSexNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldKillSexColumn)
        End Function
        
        Public Sub SetfldKillSexNull()
            Me(Me.m_dtKill.fldKillSexColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Integer read through CType: a boxed 42 returns 42, and a larger stored number beyond
        ''' Integer range would raise OverflowException instead of the wrapped exception.
        ''' </summary>
        Public Property fldMSAChainNo() As Integer
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSAChainNoColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAChainNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldMSAChainNoColumn) = value
            End Set
        End Property
        
        Public Function IsfldMSAChainNoNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSAChainNoColumn)
        End Function
        
        Public Sub SetfldMSAChainNoNull()
            Me(Me.m_dtKill.fldMSAChainNoColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Integer column with the same null rules as fldMSAChainNo. A zero stored here is a real
        ''' value and reads back as 0, unlike DBNull, which throws.
        ''' </summary>
        Public Property fldMSAHidePullerDamage() As Integer
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSAHidePullerDamageColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAHidePullerDamage' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldMSAHidePullerDamageColumn) = value
            End Set
        End Property
        
        Public Function IsfldMSAHidePullerDamageNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSAHidePullerDamageColumn)
        End Function
        
        Public Sub SetfldMSAHidePullerDamageNull()
            Me(Me.m_dtKill.fldMSAHidePullerDamageColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Another Integer column. Set and read it independently of fldMSAHidePullerDamage; the two
        ''' share no storage.
        ''' </summary>
        Public Property fldMSAFailMisc() As Integer
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSAFailMiscColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAFailMisc' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldMSAFailMiscColumn) = value
            End Set
        End Property
        
        Public Function IsfldMSAFailMiscNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSAFailMiscColumn)
        End Function
        
        Public Sub SetfldMSAFailMiscNull()
            Me(Me.m_dtKill.fldMSAFailMiscColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' String column. Any text assigned is stored as it is, and the row applies no length or
        ''' content check of its own.
        ''' </summary>
        Public Property fldMSAButtShape() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSAButtShapeColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAButtShape' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldMSAButtShapeColumn) = value
            End Set
        End Property
        
        Public Function IsfldMSAButtShapeNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSAButtShapeColumn)
        End Function
        
        Public Sub SetfldMSAButtShapeNull()
            Me(Me.m_dtKill.fldMSAButtShapeColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Integer column. Its value is not checked here against fldMSAIndex or any other column,
        ''' so keeping related MSA figures consistent is up to the caller.
        ''' </summary>
        Public Property fldMSAWeightClass() As Integer
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSAWeightClassColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAWeightClass' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldMSAWeightClassColumn) = value
            End Set
        End Property
        
        Public Function IsfldMSAWeightClassNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSAWeightClassColumn)
        End Function
        
        Public Sub SetfldMSAWeightClassNull()
            Me(Me.m_dtKill.fldMSAWeightClassColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Integer column with the same conversion and null behaviour as fldMSAWeightClass.
        ''' </summary>
        Public Property fldMSAIndex() As Integer
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSAIndexColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAIndex' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldMSAIndexColumn) = value
            End Set
        End Property
        
        Public Function IsfldMSAIndexNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSAIndexColumn)
        End Function
        
        Public Sub SetfldMSAIndexNull()
            Me(Me.m_dtKill.fldMSAIndexColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' String column. Like the other String properties, it fails on DBNull instead of returning
        ''' Nothing.
        ''' </summary>
        Public Property fldMSAFatClass() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldMSAFatClassColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldMSAFatClass' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldMSAFatClassColumn) = value
            End Set
        End Property
        
        Public Function IsfldMSAFatClassNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldMSAFatClassColumn)
        End Function
        
        Public Sub SetfldMSAFatClassNull()
            Me(Me.m_dtKill.fldMSAFatClassColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Free-text column. Reading it on a row with no note throws, so display code should call
        ''' IsfldKillDamageNoteNull first.
        ''' </summary>
        Public Property fldKillDamageNote() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldKillDamageNoteColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldKillDamageNote' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldKillDamageNoteColumn) = value
            End Set
        End Property
        
        Public Function IsfldKillDamageNoteNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldKillDamageNoteColumn)
        End Function
        
        Public Sub SetfldKillDamageNoteNull()
            Me(Me.m_dtKill.fldKillDamageNoteColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' 64-bit identifier column. An ID such as 3000000000 is beyond Integer range but reads
        ''' back here without overflow.
        ''' </summary>
        Public Property fldKillDestinationID() As Long
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldKillDestinationIDColumn),Long)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldKillDestinationID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                ' The Long is boxed and stored, and the column's DataType decides any conversion.
                Me(Me.m_dtKill.fldKillDestinationIDColumn) = value
            End Set
        End Property
        
        Public Function IsfldKillDestinationIDNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldKillDestinationIDColumn)
        End Function
        
        Public Sub SetfldKillDestinationIDNull()
            Me(Me.m_dtKill.fldKillDestinationIDColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Decimal column read with CType like fldMSALoinTemp. A stored 512.75 returns 512.75
        ''' exactly.
        ''' </summary>
        Public Property fldKillLiveWgt() As Decimal
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldKillLiveWgtColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldKillLiveWgt' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldKillLiveWgtColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' True when no live weight has been recorded as a value; a stored 0 counts as a value and
        ''' returns False here.
        ''' </summary>
        Public Function IsfldKillLiveWgtNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldKillLiveWgtColumn)
        End Function
        
        Public Sub SetfldKillLiveWgtNull()
            Me(Me.m_dtKill.fldKillLiveWgtColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The right and left tag values are separate columns, each nullable on its own, so one
        ''' side being DBNull never affects reading the other.
        ''' </summary>
        Public Property KillRFIDRight() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.KillRFIDRightColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'KillRFIDRight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.KillRFIDRightColumn) = value
            End Set
        End Property
        
        Public Function IsKillRFIDRightNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.KillRFIDRightColumn)
        End Function
        
        Public Sub SetKillRFIDRightNull()
            Me(Me.m_dtKill.KillRFIDRightColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same String pattern as KillRFIDRight, using its own column object.
        ''' </summary>
        Public Property KillRFIDLeft() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.KillRFIDLeftColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'KillRFIDLeft' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.KillRFIDLeftColumn) = value
            End Set
        End Property
        
        Public Function IsKillRFIDLeftNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.KillRFIDLeftColumn)
        End Function
        
        Public Sub SetKillRFIDLeftNull()
            Me(Me.m_dtKill.KillRFIDLeftColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' CType to Boolean follows VB rules, so a numeric cell of 0 reads False and any nonzero
        ''' value such as 2 reads True. Only DBNull or an unconvertible value reaches the Catch.
        ''' </summary>
        Public Property fldKillStampHalal() As Boolean
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldKillStampHalalColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldKillStampHalal' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldKillStampHalalColumn) = value
            End Set
        End Property
        
        Public Function IsfldKillStampHalalNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldKillStampHalalColumn)
        End Function
        
        ''' <summary>
        ''' Storing DBNull here is distinct from storing False: afterwards IsfldKillStampHalalNull
        ''' is True and the getter throws, whereas False reads back normally.
        ''' </summary>
        Public Sub SetfldKillStampHalalNull()
            Me(Me.m_dtKill.fldKillStampHalalColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Boolean column with the same tri-state behaviour as fldKillStampHalal: True, False, or
        ''' DBNull, which throws on read.
        ''' </summary>
        Public Property fldKillStampAA() As Boolean
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldKillStampAAColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldKillStampAA' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldKillStampAAColumn) = value
            End Set
        End Property
        
        Public Function IsfldKillStampAANull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldKillStampAAColumn)
        End Function
        
        Public Sub SetfldKillStampAANull()
            Me(Me.m_dtKill.fldKillStampAAColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' String column. It follows the same rule as the other String properties: it throws on
        ''' DBNull and returns the stored text otherwise.
        ''' </summary>
        Public Property fldKillGroupCode() As String
            Get
                Try 
                    Return CType(Me(Me.m_dtKill.fldKillGroupCodeColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldKillGroupCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtKill.fldKillGroupCodeColumn) = value
            End Set
        End Property
        
        Public Function IsfldKillGroupCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtKill.fldKillGroupCodeColumn)
        End Function
        
        ''' <summary>
        ''' Last of the nullable setters. Like the rest, it marks the row changed and raises the
        ''' table's change notifications as any assignment would.
        ''' </summary>
        Public Sub SetfldKillGroupCodeNull()
            Me(Me.m_dtKill.fldKillGroupCodeColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries one clsDrKill and the DataRowAction applied to it. Both are fixed by the constructor
    ''' and exposed only through read-only properties, so a handler cannot replace the row or action
    ''' it receives.
    ''' </summary>
    Friend Class clsDtKillRowChangeEventArgs
        Inherits EventArgs
        
        ''' <summary>
        ''' Holds a reference to the row, not a copy, so a handler reading Row sees the live row,
        ''' including any edits made after the event was raised.
        ''' </summary>
        Private eventRow As clsDrKill
        
        Private eventAction As DataRowAction
        
        ''' <summary>
        ''' Stores both arguments without checks: a Nothing row is kept and later returned by Row as
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByVal row As clsDrKill, ByVal action As DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        ''' <summary>
        ''' Returns the stored row object, through which a handler can read or change the row's
        ''' columns.
        ''' </summary>
        Public ReadOnly Property Row() As clsDrKill
            Get
                Return Me.eventRow
            End Get
        End Property
        
        ''' <summary>
        ''' Passes back the DataRowAction given at construction, such as Add, Change, Delete or
        ''' Commit, telling the handler what happened to Row.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
