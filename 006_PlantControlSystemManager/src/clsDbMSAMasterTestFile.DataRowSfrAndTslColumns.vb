' Gives the nested typed row class String access to a set of SFR and TSL test columns, one cell
' per column for each row. Most columns here follow one pattern: a property whose getter converts
' the cell to String and turns a DBNull conversion failure into a StrongTypingException, an
' IsXNull function that asks DataRow.IsNull, and a SetXNull sub that writes Convert.DBNull. Every
' member reaches its cell through the DataColumn objects exposed by m_dtMSAMasterTestFile, so the
' row must belong to that table. Callers that may meet empty cells should test IsXNull before
' reading the property, because a cell cleared by SetXNull makes the getter throw.
Partial Friend NotInheritable Class clsDbMSAMasterTestFile
    Partial Friend Class clsDrMSAMasterTestFile
        Inherits DataRow

        ''' <summary>
        ''' OUT005SFR set Null method
        ''' </summary>
        Public Sub SetOUT005SFRNull()
            ' Stores Convert.DBNull rather than Nothing, which DataRow.IsNull treats as an empty
            ' cell, so an IsNull check on OUT005SFR returns True after this call. As with any
            ' DataRow write, the change is tracked and RejectChanges can revert it until
            ' AcceptChanges runs.
            Me(Me.m_dtMSAMasterTestFile.OUT005SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' OUT029SFR Property  
        ''' </summary>
        Public Property OUT029SFR() As String
            Get
                ' The Try guards only the conversion. Fetching the cell through the indexer
                ' succeeds even for DBNull; the CType on the next line is what fails for an empty
                ' cell.
                Try
                    ' CType on an Object uses the Visual Basic runtime conversion, so a String
                    ' cell comes back unchanged and DBNull raises InvalidCastException. Example: a
                    ' cell holding "0.85" returns "0.85", and after SetOUT029SFRNull the same read
                    ' throws.
                    Return CType(Me(Me.m_dtMSAMasterTestFile.OUT029SFRColumn), String)
                Catch e As InvalidCastException
                    ' Wraps the cast failure in StrongTypingException and keeps the
                    ' InvalidCastException as InnerException. Only that exception type is caught,
                    ' so other errors raised by the DataRow indexer pass through this getter
                    ' unwrapped.
                    Throw New StrongTypingException("The value for column 'OUT029SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' The value is written as given, with no checks here. DataColumn rules such as
                ' MaxLength or AllowDBNull are enforced by the DataRow assignment itself and
                ' surface as exceptions from this line.
                Me(Me.m_dtMSAMasterTestFile.OUT029SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' OUT029SFR Null method  
        ''' </summary>
        Public Function IsOUT029SFRNull() As Boolean
            ' DataRow.IsNull is True only when the cell holds DBNull. Calling this before reading
            ' OUT029SFR is how a caller avoids the StrongTypingException path.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.OUT029SFRColumn)
        End Function

        ''' <summary>
        ''' OUT029SFR set Null method
        ''' </summary>
        Public Sub SetOUT029SFRNull()
            ' After this write IsOUT029SFRNull returns True, and reading OUT029SFR throws
            ' StrongTypingException until a new String is assigned.
            Me(Me.m_dtMSAMasterTestFile.OUT029SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' EYE075SFR Property  
        ''' </summary>
        Public Property EYE075SFR() As String
            Get
                Try
                    ' Indexing by the DataColumn object instead of the column name avoids a name
                    ' lookup on every read and keeps working if ColumnName changes.
                    Return CType(Me(Me.m_dtMSAMasterTestFile.EYE075SFRColumn), String)
                Catch e As InvalidCastException
                    ' The fixed message names the column. That name is what tells this failure
                    ' apart in a log from the otherwise identical failures raised by the other
                    ' getters of this row.
                    Throw New StrongTypingException("The value for column 'EYE075SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Text is stored exactly as passed, including any surrounding spaces. No
                ' formatting or rounding of the value happens on the way in.
                Me(Me.m_dtMSAMasterTestFile.EYE075SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' EYE075SFR Null method  
        ''' </summary>
        Public Function IsEYE075SFRNull() As Boolean
            ' Example trace: after SetEYE075SFRNull this returns True, and after EYE075SFR =
            ' "12.3" it returns False and the getter returns "12.3".
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.EYE075SFRColumn)
        End Function

        ''' <summary>
        ''' EYE075SFR set Null method 
        ''' </summary>
        Public Sub SetEYE075SFRNull()
            ' Only this one cell is cleared. The row stays in its table, and every other SFR and
            ' TSL cell keeps its value.
            Me(Me.m_dtMSAMasterTestFile.EYE075SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' TOP001SFR Property  
        ''' </summary>
        Public Property TOP001SFR() As String
            Get
                Try
                    ' Reading has no side effects: RowState and the stored value stay as they
                    ' were, whether the read succeeds or throws.
                    Return CType(Me(Me.m_dtMSAMasterTestFile.TOP001SFRColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TOP001SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' The assignment goes through the DataRow indexer, so the table's ColumnChanging
                ' and ColumnChanged events fire and their handlers see every write made through
                ' this property.
                Me(Me.m_dtMSAMasterTestFile.TOP001SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' TOP001SFR Null method   
        ''' </summary>
        Public Function IsTOP001SFRNull() As Boolean
            ' Mirrors the TOP001SFR getter: True means reading the property would throw
            ' StrongTypingException, and False means it returns the stored text.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TOP001SFRColumn)
        End Function

        ''' <summary>
        ''' TOP001SFR set Null method 
        ''' </summary>
        Public Sub SetTOP001SFRNull()
            ' Convert.DBNull is the same object as DBNull.Value, so code that compares the cell
            ' with DBNull.Value also sees it as cleared.
            Me(Me.m_dtMSAMasterTestFile.TOP001SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' TOP033SFR Property  
        ''' </summary>
        Public Property TOP033SFR() As String
            Get
                Try
                    ' If the column held a non-String type, CType would still produce text through
                    ' the Visual Basic conversion rules rather than fail, so DBNull is what
                    ' reaches the Catch.
                    Return CType(Me(Me.m_dtMSAMasterTestFile.TOP033SFRColumn), String)
                Catch e As InvalidCastException
                    ' A deleted row raises DeletedRowInaccessibleException from the indexer
                    ' instead. That is not an InvalidCastException, so it is never reported with
                    ' this DBNull message.
                    Throw New StrongTypingException("The value for column 'TOP033SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Writing to a deleted row fails inside the indexer before anything is stored, so
                ' the cell is never left half-updated.
                Me(Me.m_dtMSAMasterTestFile.TOP033SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' TOP033SFR Null method   
        ''' </summary>
        Public Function IsTOP033SFRNull() As Boolean
            ' Reads the cell without converting it and raises no exception for DBNull, which makes
            ' it cheaper than probing TOP033SFR inside a Try.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TOP033SFRColumn)
        End Function

        ''' <summary>
        ''' TOP033SFR set Null method 
        ''' </summary>
        Public Sub SetTOP033SFRNull()
            ' The cleared state is pending like any other edit. RejectChanges on the row brings
            ' the previous value back, while AcceptChanges makes DBNull the original value.
            Me(Me.m_dtMSAMasterTestFile.TOP033SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' TOP073SFR Property  
        ''' </summary>
        Public Property TOP073SFR() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.TOP073SFRColumn), String)
                Catch e As InvalidCastException
                    ' StrongTypingException derives from DataException, so callers can catch it
                    ' alone for empty cells or catch DataException to cover the wider set of row
                    ' errors.
                    Throw New StrongTypingException("The value for column 'TOP073SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.TOP073SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' TOP073SFR Null method   
        ''' </summary>
        Public Function IsTOP073SFRNull() As Boolean
            ' The DataColumn overload of IsNull requires the column to belong to this row's table.
            ' A column from another table makes it throw ArgumentException instead of returning
            ' False.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TOP073SFRColumn)
        End Function

        ''' <summary>
        ''' TOP073SFR set Null method 
        ''' </summary>
        Public Sub SetTOP073SFRNull()
            ' The previous value is not checked, so clearing an already empty cell simply writes
            ' DBNull again and IsTOP073SFRNull stays True.
            Me(Me.m_dtMSAMasterTestFile.TOP073SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' CHK_068_SFR property.
        ''' </summary>
        Public Property CHK068SFR() As String
            Get
                Try
                    ' The getter converts first and handles failure afterwards instead of calling
                    ' IsNull up front, so a filled cell costs a single read.
                    Return CType(Me(Me.m_dtMSAMasterTestFile.CHK068SFRColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CHK068SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Example: CHK068SFR = "OK" stores "OK", after which IsCHK068SFRNull returns False
                ' and the getter returns "OK".
                Me(Me.m_dtMSAMasterTestFile.CHK068SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' CHK068SFR Null method   
        ''' </summary>
        Public Function IsCHK068SFRNull() As Boolean
            ' Returns True for a cell cleared with SetCHK068SFRNull. It also returns True for a
            ' cell never written on a new row whose column has no DefaultValue, since such cells
            ' start as DBNull.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK068SFRColumn)
        End Function

        ''' <summary>
        ''' CHK068SFR set Null method 
        ''' </summary>
        Public Sub SetCHK068SFRNull()
            Me(Me.m_dtMSAMasterTestFile.CHK068SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' CHK_074_SFR property.
        ''' </summary>
        Public Property CHK074SFR() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.CHK074SFRColumn), String)
                Catch e As InvalidCastException
                    ' The outer message names CHK074SFR, while the inner InvalidCastException only
                    ' describes the DBNull to String conversion. Both are needed to locate the
                    ' failure.
                    Throw New StrongTypingException("The value for column 'CHK074SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.CHK074SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' CHK074SFR Null method   
        ''' </summary>
        Public Function IsCHK074SFRNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK074SFRColumn)
        End Function

        ''' <summary>
        ''' CHK074SFR set Null method 
        ''' </summary>
        Public Sub SetCHK074SFRNull()
            ' Clearing is not permanent. Assigning text to CHK074SFR afterwards makes the cell a
            ' normal value again, with no extra step.
            Me(Me.m_dtMSAMasterTestFile.CHK074SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' CHK_078_SFR Property
        ''' </summary>
        Public Property CHK078SFR() As String
            Get
                Try
                    ' An empty cell never comes back as Nothing from this getter; it ends in the
                    ' StrongTypingException below.
                    Return CType(Me(Me.m_dtMSAMasterTestFile.CHK078SFRColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CHK078SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Every setter here takes a String, so the column receives text. Converting
                ' numbers to String before assigning, and back after reading, is left to the
                ' caller.
                Me(Me.m_dtMSAMasterTestFile.CHK078SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' CHK078SFR Null method   
        ''' </summary>
        Public Function IsCHK078SFRNull() As Boolean
            ' A False here means the next read of CHK078SFR returns text, provided no other code
            ' writes the cell between the two calls.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK078SFRColumn)
        End Function

        ''' <summary>
        ''' CHK078SFR set Null method 
        ''' </summary>
        Public Sub SetCHK078SFRNull()
            ' A row that was Unchanged becomes Modified through this write, even though the new
            ' content is only DBNull.
            Me(Me.m_dtMSAMasterTestFile.CHK078SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' CHK081 
        ''' </summary>
        Public Property CHK081SFR() As String
            Get
                Try
                    ' Because the Catch wraps rather than swallows, a read of an empty CHK081SFR
                    ' always interrupts the caller; there is no fallback value.
                    Return CType(Me(Me.m_dtMSAMasterTestFile.CHK081SFRColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CHK081SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.CHK081SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' CHK081SFR Null method   
        ''' </summary>
        Public Function IsCHK081SFRNull() As Boolean
            ' Use this rather than comparing CHK081SFR with Nothing, since reading the property of
            ' an empty cell throws before any comparison could run.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK081SFRColumn)
        End Function

        ''' <summary>
        ''' CHK081SFR set Null method 
        ''' </summary>
        Public Sub SetCHK081SFRNull()
            Me(Me.m_dtMSAMasterTestFile.CHK081SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' CHK082
        ''' </summary>
        Public Property CHK082SFR() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.CHK082SFRColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CHK082SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Each setter writes one cell only. Setting CHK082SFR does not touch CHK081SFR or
                ' any other column of the row.
                Me(Me.m_dtMSAMasterTestFile.CHK082SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' CHK082SFR Null method   
        ''' </summary>
        Public Function IsCHK082SFRNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK082SFRColumn)
        End Function

        ''' <summary>
        ''' CHK082SFR set Null method 
        ''' </summary>
        Public Sub SetCHK082SFRNull()
            ' Writing DBNull to a column whose AllowDBNull is False fails with
            ' NoNullAllowedException, and this sub does not check for that beforehand.
            Me(Me.m_dtMSAMasterTestFile.CHK082SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' TFL 051
        ''' </summary>
        Public Property TFL051SFR() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.TFL051SFRColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TFL051SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.TFL051SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' TFL051SFR Null method   
        ''' </summary>
        Public Function IsTFL051SFRNull() As Boolean
            ' IsNull consults the row's default version of the cell, which during BeginEdit is the
            ' proposed value rather than the committed one.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TFL051SFRColumn)
        End Function

        ''' <summary>
        ''' TFL051SFR set Null method 
        ''' </summary>
        Public Sub SetTFL051SFRNull()
            ' Clears TFL051SFR only. TFL052SFR and TFL064SFR each have their own clearing sub.
            Me(Me.m_dtMSAMasterTestFile.TFL051SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' TFL052
        ''' </summary>
        Public Property TFL052SFR() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.TFL052SFRColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TFL052SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.TFL052SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' TFL052SFR Null method   
        ''' </summary>
        Public Function IsTFL052SFRNull() As Boolean
            ' This also holds during an edit: IsNull sees the proposed DBNull written by
            ' SetTFL052SFRNull before EndEdit is called.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TFL052SFRColumn)
        End Function

        ''' <summary>
        ''' TFL052SFR set Null method 
        ''' </summary>
        Public Sub SetTFL052SFRNull()
            Me(Me.m_dtMSAMasterTestFile.TFL052SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' TFL 064
        ''' </summary>
        Public Property TFL064SFR() As String
            Get
                Try
                    ' A failed read leaves the cell unchanged. A caller can catch the
                    ' StrongTypingException, assign a value and read TFL064SFR again.
                    Return CType(Me(Me.m_dtMSAMasterTestFile.TFL064SFRColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TFL064SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.TFL064SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' TFL064SFR Null method   
        ''' </summary>
        Public Function IsTFL064SFRNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.TFL064SFRColumn)
        End Function

        ''' <summary>
        ''' TFL064SFR set Null method 
        ''' </summary>
        Public Sub SetTFL064SFRNull()
            Me(Me.m_dtMSAMasterTestFile.TFL064SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' RIB041SFR Property  
        ''' </summary>
        Public Property RIB041SFR() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.RIB041SFRColumn), String)
                Catch e As InvalidCastException
                    ' The inner exception is kept, so the stack trace of the original conversion
                    ' failure for RIB041SFR remains available to whoever catches the wrapper.
                    Throw New StrongTypingException("The value for column 'RIB041SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.RIB041SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' RIB041SFR Null method   
        ''' </summary>
        Public Function IsRIB041SFRNull() As Boolean
            ' A pure read. It can be called any number of times, in any order, alongside the
            ' RIB041SFR getter and setter.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RIB041SFRColumn)
        End Function

        ''' <summary>
        ''' RIB041SFR set Null method 
        ''' </summary>
        Public Sub SetRIB041SFRNull()
            Me(Me.m_dtMSAMasterTestFile.RIB041SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' BRI056SFR Property  
        ''' </summary>
        Public Property BRI056SFR() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.BRI056SFRColumn), String)
                Catch e As InvalidCastException
                    ' Same wrapping as the other getters; only the column object and the column
                    ' name in the message differ.
                    Throw New StrongTypingException("The value for column 'BRI056SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.BRI056SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' BRI056SFR Null method   
        ''' </summary>
        Public Function IsBRI056SFRNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.BRI056SFRColumn)
        End Function

        ''' <summary>
        ''' BRI056SFR set Null method 
        ''' </summary>
        Public Sub SetBRI056SFRNull()
            ' Writes DBNull into BRI056SFR only; BRI057SFR keeps its value.
            Me(Me.m_dtMSAMasterTestFile.BRI056SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' BRI057SFR Property  
        ''' </summary>
        Public Property BRI057SFR() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.BRI057SFRColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'BRI057SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.BRI057SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' BRI057SFR Null method   
        ''' </summary>
        Public Function IsBRI057SFRNull() As Boolean
            ' Checks BRI057SFR. Its clearing sub sits after the INT037SFR members but targets the
            ' same BRI057SFRColumn.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.BRI057SFRColumn)
        End Function

        ''' <summary>
        ''' INT037SFR Property  
        ''' </summary>
        Public Property INT037SFR() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.INT037SFRColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'INT037SFR' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.INT037SFRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' INT037SFR Null method   
        ''' </summary>
        Public Function IsINT037SFRNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.INT037SFRColumn)
        End Function

        ''' <summary>
        ''' INT037SFR set Null method 
        ''' </summary>
        Public Sub SetINT037SFRNull()
            ' Clears INT037SFR only; the BRI057SFR cell is not affected by this call.
            Me(Me.m_dtMSAMasterTestFile.INT037SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' BRI057SFR set Null method 
        ''' </summary>
        Public Sub SetBRI057SFRNull()
            ' This clears BRI057SFR, not INT037SFR, even though it follows the INT037SFR members.
            ' Each SetXNull sub writes only the column named in its own body.
            Me(Me.m_dtMSAMasterTestFile.BRI057SFRColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' SPN081TSL Property  
        ''' </summary>
        Public Property SPN081TSL() As String
            Get
                Try
                    ' The TSL columns use the same String conversion and DBNull handling as the
                    ' SFR columns above, and no member here treats the two groups differently.
                    Return CType(Me(Me.m_dtMSAMasterTestFile.SPN081TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SPN081TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.SPN081TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' SPN081TSL Null method   
        ''' </summary>
        Public Function IsSPN081TSLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.SPN081TSLColumn)
        End Function

        ''' <summary>
        ''' SPN081TSL set Null method 
        ''' </summary>
        Public Sub SetSPN081TSLNull()
            ' After this call SPN081TSL reads as empty for IsSPN081TSLNull and throws from the
            ' property getter.
            Me(Me.m_dtMSAMasterTestFile.SPN081TSLColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' CUB045TSL Property  
        ''' </summary>
        Public Property CUB045TSL() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.CUB045TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CUB045TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.CUB045TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' CUB045TSL Null method   
        ''' </summary>
        Public Function IsCUB045TSLNull() As Boolean
            ' Example trace: a new row whose CUB045TSL column has no DefaultValue returns True
            ' here, and after CUB045TSL = "4.5" it returns False.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CUB045TSLColumn)
        End Function

        ''' <summary>
        ''' CUB045TSL set Null method 
        ''' </summary>
        Public Sub SetCUB045TSLNull()
            Me(Me.m_dtMSAMasterTestFile.CUB045TSLColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' STA045TSL Property  
        ''' </summary>
        Public Property STA045TSL() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.STA045TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'STA045TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.STA045TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' STA045TSL Null method   
        ''' </summary>
        Public Function IsSTA045TSLNull() As Boolean
            ' Returns False for any stored String, so a False result says the cell was written
            ' with text, not that the text is a valid number.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.STA045TSLColumn)
        End Function

        ''' <summary>
        ''' STA045TSL set Null method 
        ''' </summary>
        Public Sub SetSTA045TSLNull()
            Me(Me.m_dtMSAMasterTestFile.STA045TSLColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' STP045TSL Property  
        ''' </summary>
        Public Property STP045TSL() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.STP045TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'STP045TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' STP045TSL and STA045TSL are separate columns, so writing one here leaves the
                ' other unchanged.
                Me(Me.m_dtMSAMasterTestFile.STP045TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' STP045TSL Null method   
        ''' </summary>
        Public Function IsSTP045TSLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.STP045TSLColumn)
        End Function

        ''' <summary>
        ''' STP045TSL set Null method 
        ''' </summary>
        Public Sub SetSTP045TSLNull()
            Me(Me.m_dtMSAMasterTestFile.STP045TSLColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' OYS036TSL Property  
        ''' </summary>
        Public Property OYS036TSL() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.OYS036TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'OYS036TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.OYS036TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' OYS036TSL Null method   
        ''' </summary>
        Public Function IsOYS036TSLNull() As Boolean
            ' Lets callers skip OYS036TSL on rows where the test left no value, without the cost
            ' of a thrown exception.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.OYS036TSLColumn)
        End Function

        ''' <summary>
        ''' OYS036TSL set Null method 
        ''' </summary>
        Public Sub SetOYS036TSLNull()
            Me(Me.m_dtMSAMasterTestFile.OYS036TSLColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' BLD096TSL Property  
        ''' </summary>
        Public Property BLD096TSL() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.BLD096TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'BLD096TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.BLD096TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' BLD096TSL Null method   
        ''' </summary>
        Public Function IsBLD096TSLNull() As Boolean
            ' Reads only this cell; other TSL cells of the same row can still be DBNull when this
            ' returns False.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.BLD096TSLColumn)
        End Function

        ''' <summary>
        ''' BLD096TSL set Null method 
        ''' </summary>
        Public Sub SetBLD096TSLNull()
            Me(Me.m_dtMSAMasterTestFile.BLD096TSLColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' CTR085TSL Property  
        ''' </summary>
        Public Property CTR085TSL() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.CTR085TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CTR085TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.CTR085TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' CTR085TSL Null method   
        ''' </summary>
        Public Function IsCTR085TSLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.CTR085TSLColumn)
        End Function

        ''' <summary>
        ''' CTR085TSL set Null method 
        ''' </summary>
        Public Sub SetCTR085TSLNull()
            ' Changes the cell immediately in memory. Persisting it to any store depends on later
            ' AcceptChanges or an adapter update, which this sub does not perform.
            Me(Me.m_dtMSAMasterTestFile.CTR085TSLColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' RMP131TSL Property  
        ''' </summary>
        Public Property RMP131TSL() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.RMP131TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RMP131TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.RMP131TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' RMP131TSL Null method   
        ''' </summary>
        Public Function IsRMP131TSLNull() As Boolean
            ' Pairs with the RMP131TSL getter: when this returns True, that getter throws instead
            ' of returning text.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP131TSLColumn)
        End Function

        ''' <summary>
        ''' RMP131TSL set Null method 
        ''' </summary>
        Public Sub SetRMP131TSLNull()
            Me(Me.m_dtMSAMasterTestFile.RMP131TSLColumn) = Convert.DBNull
        End Sub


        ''' <summary>
        ''' RMP231TSL Property  
        ''' </summary>
        Public Property RMP231TSL() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.RMP231TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RMP231TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.RMP231TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' RMP231TSL Null method   
        ''' </summary>
        Public Function IsRMP231TSLNull() As Boolean
            ' Checks RMP231TSL only; RMP131TSL and RMP005TSL are tested by their own functions.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP231TSLColumn)
        End Function

        ''' <summary>
        ''' RMP231TSL set Null method 
        ''' </summary>
        Public Sub SetRMP231TSLNull()
            Me(Me.m_dtMSAMasterTestFile.RMP231TSLColumn) = Convert.DBNull
        End Sub


        ''' <summary>
        ''' RMP005TSL Property  
        ''' </summary>
        Public Property RMP005TSL() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.RMP005TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'RMP005TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.RMP005TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' RMP005TSL Null method   
        ''' </summary>
        Public Function IsRMP005TSLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP005TSLColumn)
        End Function

        ''' <summary>
        ''' RMP005TSL set Null method 
        ''' </summary>
        Public Sub SetRMP005TSLNull()
            ' Clearing RMP005TSL leaves RMP131TSL and RMP231TSL untouched, since each has its own
            ' clearing sub writing its own column.
            Me(Me.m_dtMSAMasterTestFile.RMP005TSLColumn) = Convert.DBNull

        End Sub

        ''' <summary>
        ''' KNU066TSL Property  
        ''' </summary>
        Public Property KNU066TSL() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.KNU066TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'KNU066TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.KNU066TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' KNU066TSL Null method   
        ''' </summary>
        Public Function IsKNU066TSLNull() As Boolean
            ' Example trace: with KNU066TSL holding "7", this returns False; after
            ' SetKNU066TSLNull it returns True.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.KNU066TSLColumn)
        End Function

        ''' <summary>
        ''' KNU066TSL set Null method 
        ''' </summary>
        Public Sub SetKNU066TSLNull()
            Me(Me.m_dtMSAMasterTestFile.KNU066TSLColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' KNU098TSL Property  
        ''' </summary>
        Public Property KNU098TSL() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.KNU098TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'KNU098TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.KNU098TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' KNU098TSL Null method   
        ''' </summary>
        Public Function IsKNU098TSLNull() As Boolean
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.KNU098TSLColumn)
        End Function

        ''' <summary>
        ''' KNU098TSL set Null method 
        ''' </summary>
        Public Sub SetKNU098TSLNull()
            ' Only KNU098TSL is affected. KNU066TSL, KNU099TSL and KNU100TSL keep their values.
            Me(Me.m_dtMSAMasterTestFile.KNU098TSLColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' KNU099TSL Property  
        ''' </summary>
        Public Property KNU099TSL() As String
            Get
                Try
                    Return CType(Me(Me.m_dtMSAMasterTestFile.KNU099TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'KNU099TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.KNU099TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' KNU099TSL Null method   
        ''' </summary>
        Public Function IsKNU099TSLNull() As Boolean
            ' A True result is the signal to skip reading KNU099TSL, because its getter would
            ' throw StrongTypingException.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.KNU099TSLColumn)
        End Function

        ''' <summary>
        ''' KNU099TSL set Null method 
        ''' </summary>
        Public Sub SetKNU099TSLNull()
            Me(Me.m_dtMSAMasterTestFile.KNU099TSLColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' KNU100TSL Property  
        ''' </summary>
        Public Property KNU100TSL() As String
            Get
                Try
                    ' For KNU100TSL, a stored String is returned as is, while DBNull fails in
                    ' CType and is rethrown below with the column named.
                    Return CType(Me(Me.m_dtMSAMasterTestFile.KNU100TSLColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'KNU100TSL' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtMSAMasterTestFile.KNU100TSLColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' KNU100TSL Null method   
        ''' </summary>
        Public Function IsKNU100TSLNull() As Boolean
            ' Reads the cell without conversion, so it never throws StrongTypingException. Call it
            ' before reading KNU100TSL when the cell may be empty.
            Return Me.IsNull(Me.m_dtMSAMasterTestFile.KNU100TSLColumn)
        End Function


    End Class


End Class
