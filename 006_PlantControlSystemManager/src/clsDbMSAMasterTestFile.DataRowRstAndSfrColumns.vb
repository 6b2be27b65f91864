Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region "clsDrMSAMasterTestFile "
        Partial Friend Class clsDrMSAMasterTestFile : Inherits DataRow

            ''' <summary>
            ''' Writing DBNull clears the field. Until a value is stored again, any read of the
            ''' matching property throws StrongTypingException.
            ''' </summary>
            Public Sub SetSTP045RSTNull()
                ' Convert.DBNull is the same object as DBNull.Value, so the field receives the
                ' row's null marker, not Nothing. The clear lands in the current values only.
                ' RejectChanges on the row or its table brings back the last accepted value, and
                ' AcceptChanges makes the cleared state the new original.
                Me(Me.m_dtMSAMasterTestFile.STP045RSTColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Read this only after IsOYS036RSTNull has returned False, or be ready to catch
            ''' StrongTypingException.
            ''' </summary>
            Public Overloads Property OYS036RST() As String
                Get
                    ' Only InvalidCastException is caught. Any other failure from the row indexer
                    ' passes through unchanged, such as reading a deleted row or using a column
                    ' that belongs to another table.
                    Try
                        ' A stored DBNull cannot be cast to String, so this CType raises
                        ' InvalidCastException whenever the field is empty, and the handler below
                        ' turns that into a clearer error.
                        Return CType(Me(Me.m_dtMSAMasterTestFile.OYS036RSTColumn), String)
                    Catch e As System.InvalidCastException
                        ' The cast error is kept as the inner exception. StrongTypingException
                        ' derives from DataException, so callers that catch DataException also
                        ' catch an empty field here.
                        Throw New System.Data.StrongTypingException("The value for column 'OYS036RST' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    ' The write goes through the DataRow indexer, so column constraints such as
                    ' MaxLength are checked and the table's column change events fire. An
                    ' unchanged row that is attached to a table becomes Modified.
                    Me(Me.m_dtMSAMasterTestFile.OYS036RSTColumn) = value
                End Set
            End Property

            ''' <summary>
            ''' An empty string is a stored value, not DBNull. This returns False for "", and the
            ''' getter then returns "" without error, so callers must test the two cases separately.
            ''' </summary>
            Public Function IsOYS036RSTNull() As Boolean
                ' IsNull reads the same default row version as the property getter, so inside a
                ' BeginEdit it sees the proposed value the getter would return. The check and the
                ' later read are separate calls. If an event handler or another thread clears the
                ' field between them, the getter still throws.
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.OYS036RSTColumn)
            End Function

            ''' <summary>
            ''' After this call IsOYS036RSTNull returns True, and the property getter throws until
            ''' the field is written again.
            ''' </summary>
            Public Sub SetOYS036RSTNull()
                ' Clearing a field that already holds DBNull is allowed and leaves it DBNull. The
                ' call still goes through the indexer, so the table's column change events fire
                ' for it as for any other write.
                Me(Me.m_dtMSAMasterTestFile.OYS036RSTColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Same contract as OYS036RST. An empty field throws on read, so test IsBLD096RSTNull
            ''' first.
            ''' </summary>
            Public Overloads Property BLD096RST() As String
                Get
                    ' The Try covers only the read and the cast, so the StrongTypingException
                    ' wrapping applies to read failures alone. The setter below has no handler,
                    ' and its exceptions reach the caller as DataRow raised them.
                    Try
                        ' For a stored string, the Visual Basic conversion hands back that same
                        ' string. For DBNull it has no String result and raises
                        ' InvalidCastException. Example: after SetBLD096RSTNull this line throws,
                        ' control moves to the Catch, and the caller receives
                        ' StrongTypingException naming BLD096RST.
                        Return CType(Me(Me.m_dtMSAMasterTestFile.BLD096RSTColumn), String)
                    Catch e As System.InvalidCastException
                        ' The table name in the message is a fixed literal, not read from the
                        ' table's TableName, so it reads 'dtDataTable' whatever the table is
                        ' called at run time. Each column name is typed into its own message in
                        ' the same way.
                        Throw New System.Data.StrongTypingException("The value for column 'BLD096RST' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    ' The value is not checked here for Nothing or length before the write. It
                    ' goes straight to the indexer, so the column's own rules, such as
                    ' AllowDBNull, MaxLength and any constraints on it, decide whether it is
                    ' accepted.
                    Me(Me.m_dtMSAMasterTestFile.BLD096RSTColumn) = value
                End Set
            End Property

            ''' <summary>
            ''' True means the field holds DBNull. False means only that BLD096RST will not fail on
            ''' the DBNull cast, and the stored string may still be "".
            ''' </summary>
            Public Function IsBLD096RSTNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.BLD096RSTColumn)
            End Function

            ''' <summary>
            ''' Clearing this field leaves BLD096SFR untouched, because each field maps to its own
            ''' column.
            ''' </summary>
            Public Sub SetBLD096RSTNull()
                ' Inside a BeginEdit the cleared value is only proposed. CancelEdit restores the
                ' value held before the edit began, and EndEdit commits the clear to the current
                ' version.
                Me(Me.m_dtMSAMasterTestFile.BLD096RSTColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' An empty field raises StrongTypingException on read. Check IsCTR085RSTNull before
            ''' reading.
            ''' </summary>
            Public Overloads Property CTR085RST() As String
                Get
                    Try
                        ' The indexer is keyed by the DataColumn object that the table holds, not
                        ' by a name, so changing the column's ColumnName does not break this
                        ' lookup, and no search by name is made on each read.
                        Return CType(Me(Me.m_dtMSAMasterTestFile.CTR085RSTColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'CTR085RST' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    ' The assignment replaces the whole field. There is no append or merge, so a
                    ' caller that wants to extend the text must read it first, and that read needs
                    ' the field to be non-empty.
                    Me(Me.m_dtMSAMasterTestFile.CTR085RSTColumn) = value
                End Set
            End Property

            ''' <summary>
            ''' Returns True only when the field holds DBNull. A field written with "" returns
            ''' False, and CTR085RST then reads back "".
            ''' </summary>
            Public Function IsCTR085RSTNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.CTR085RSTColumn)
            End Function

            Public Sub SetCTR085RSTNull()
                ' Clearing CTR085RST touches only its own column, and CTR085SFR keeps whatever it
                ' held.
                Me(Me.m_dtMSAMasterTestFile.CTR085RSTColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' RMP131RST and RMP231RST are separate columns, so writing one never changes the
            ''' other.
            ''' </summary>
            Public Overloads Property RMP131RST() As String
                Get
                    Try
                        ' With "12.5" stored, this returns "12.5" exactly. Nothing is trimmed,
                        ' parsed or formatted here, so any numeric meaning of the text is left to
                        ' the caller.
                        Return CType(Me(Me.m_dtMSAMasterTestFile.RMP131RSTColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'RMP131RST' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.RMP131RSTColumn) = value
                End Set
            End Property

            Public Function IsRMP131RSTNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP131RSTColumn)
            End Function

            ''' <summary>
            ''' After this call only RMP131RST is empty. RMP131SFR, RMP231RST and the rest of the
            ''' row keep their values, and IsRMP131RSTNull returns True until a string is written.
            ''' </summary>
            Public Sub SetRMP131RSTNull()
                Me(Me.m_dtMSAMasterTestFile.RMP131RSTColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Reading throws when the field holds DBNull. An empty string is returned as is.
            ''' </summary>
            Public Overloads Property RMP231RST() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.RMP231RSTColumn), String)
                    Catch e As System.InvalidCastException
                        ' The cast error becomes InnerException. A handler that logs only Message
                        ' therefore sees the column name, while the conversion detail stays one
                        ' level down.
                        Throw New System.Data.StrongTypingException("The value for column 'RMP231RST' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.RMP231RSTColumn) = value
                End Set
            End Property

            Public Function IsRMP231RSTNull() As Boolean
                ' Use this rather than comparing RMP231RST with Nothing, because for DBNull the
                ' getter throws instead of returning Nothing.
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP231RSTColumn)
            End Function

            Public Sub SetRMP231RSTNull()
                Me(Me.m_dtMSAMasterTestFile.RMP231RSTColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Test IsKNU066RSTNull first, because the getter cannot return a value for an empty
            ''' field.
            ''' </summary>
            Public Overloads Property KNU066RST() As String
                Get
                    Try
                        ' If the table defines this column with a non-string type, the conversion
                        ' turns a stored number into its text instead of failing. Only DBNull, and
                        ' values that have no String conversion, reach the handler.
                        Return CType(Me(Me.m_dtMSAMasterTestFile.KNU066RSTColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'KNU066RST' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.KNU066RSTColumn) = value
                End Set
            End Property

            Public Function IsKNU066RSTNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.KNU066RSTColumn)
            End Function

            ''' <summary>
            ''' Clearing is a write of DBNull, so a column whose AllowDBNull is False rejects this
            ''' call just as it would reject DBNull passed to the setter.
            ''' </summary>
            Public Sub SetKNU066RSTNull()
                Me(Me.m_dtMSAMasterTestFile.KNU066RSTColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' KNU099RST and KNU099SFR are stored in separate columns and are read, written and
            ''' cleared independently.
            ''' </summary>
            Public Overloads Property KNU099RST() As String
                Get
                    Try
                        ' Example: with KNU099RST holding "7" and KNU099SFR cleared, this returns
                        ' "7", while reading KNU099SFR throws.
                        Return CType(Me(Me.m_dtMSAMasterTestFile.KNU099RSTColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'KNU099RST' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.KNU099RSTColumn) = value
                End Set
            End Property

            Public Function IsKNU099RSTNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.KNU099RSTColumn)
            End Function

            Public Sub SetKNU099RSTNull()
                Me(Me.m_dtMSAMasterTestFile.KNU099RSTColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Reading an empty field throws StrongTypingException, with the cast error kept as its
            ''' inner exception.
            ''' </summary>
            Public Overloads Property OUT005RST() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.OUT005RSTColumn), String)
                    Catch e As System.InvalidCastException
                        ' A single Catch for DataException around both reads and writes cannot
                        ' tell an empty field from a rejected write. Catch StrongTypingException
                        ' first, or test IsOUT005RSTNull, to keep the two cases apart.
                        Throw New System.Data.StrongTypingException("The value for column 'OUT005RST' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    ' ColumnChanging fires before the value is stored and ColumnChanged fires
                    ' after, so table handlers see the new value in the event arguments. A handler
                    ' that throws from ColumnChanging stops the write and leaves the old value in
                    ' place.
                    Me(Me.m_dtMSAMasterTestFile.OUT005RSTColumn) = value
                End Set
            End Property

            Public Function IsOUT005RSTNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.OUT005RSTColumn)
            End Function

            Public Sub SetOUT005RSTNull()
                Me(Me.m_dtMSAMasterTestFile.OUT005RSTColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Check IsEYE075RSTNull before reading, since an empty field cannot be returned as a
            ''' String.
            ''' </summary>
            Public Overloads Property EYE075RST() As String
                Get
                    Try
                        ' Each read performs the cast anew and nothing is cached, so the next read
                        ' sees any write made through EYE075RST or straight through the indexer.
                        Return CType(Me(Me.m_dtMSAMasterTestFile.EYE075RSTColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'EYE075RST' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.EYE075RSTColumn) = value
                End Set
            End Property

            ''' <summary>
            ''' Testing this first avoids raising and catching two exceptions in the getter, which
            ''' matters when empty fields are common.
            ''' </summary>
            Public Function IsEYE075RSTNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.EYE075RSTColumn)
            End Function

            Public Sub SetEYE075RSTNull()
                Me(Me.m_dtMSAMasterTestFile.EYE075RSTColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' The getter throws on DBNull. Writing any string, including "", makes the field
            ''' readable again.
            ''' </summary>
            Public Overloads Property TOP073RST() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.TOP073RSTColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'TOP073RST' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.TOP073RSTColumn) = value
                End Set
            End Property

            Public Function IsTOP073RSTNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.TOP073RSTColumn)
            End Function

            Public Sub SetTOP073RSTNull()
                Me(Me.m_dtMSAMasterTestFile.TOP073RSTColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Reading an empty field throws. Use IsCHK078RSTNull to decide whether a value is
            ''' present.
            ''' </summary>
            Public Overloads Property CHK078RST() As String
                Get
                    Try
                        ' Example: with "A" stored this returns "A". After SetCHK078RSTNull the
                        ' same line throws InvalidCastException, which is caught below and
                        ' rethrown as StrongTypingException naming CHK078RST.
                        Return CType(Me(Me.m_dtMSAMasterTestFile.CHK078RSTColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'CHK078RST' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.CHK078RSTColumn) = value
                End Set
            End Property

            Public Function IsCHK078RSTNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.CHK078RSTColumn)
            End Function

            Public Sub SetCHK078RSTNull()
                Me(Me.m_dtMSAMasterTestFile.CHK078RSTColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' SPN081SFR follows the same rules: DBNull throws on read, and "" is a valid stored
            ''' value.
            ''' </summary>
            Public Overloads Property SPN081SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.SPN081SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'SPN081SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    ' The string is stored as given, and this code does no trimming or length
                    ' check. Any length limit comes from the column's MaxLength.
                    Me(Me.m_dtMSAMasterTestFile.SPN081SFRColumn) = value
                End Set
            End Property

            Public Function IsSPN081SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.SPN081SFRColumn)
            End Function

            Public Sub SetSPN081SFRNull()
                Me(Me.m_dtMSAMasterTestFile.SPN081SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' TDR034SFR and TDR062SFR are separate columns. A value or a clear written to one does
            ''' not carry over to the other.
            ''' </summary>
            Public Overloads Property TDR034SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.TDR034SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'TDR034SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.TDR034SFRColumn) = value
                End Set
            End Property

            Public Function IsTDR034SFRNull() As Boolean
                ' IsTDR034SFRNull and IsTDR062SFRNull each test one column, so both must be called
                ' to know that neither field is empty.
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.TDR034SFRColumn)
            End Function

            Public Sub SetTDR034SFRNull()
                Me(Me.m_dtMSAMasterTestFile.TDR034SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' TDR062SFR follows the same pattern. DBNull makes the getter throw
            ''' StrongTypingException naming TDR062SFR, and "" is read back as a value.
            ''' </summary>
            Public Overloads Property TDR062SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.TDR062SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'TDR062SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.TDR062SFRColumn) = value
                End Set
            End Property

            Public Function IsTDR062SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.TDR062SFRColumn)
            End Function

            Public Sub SetTDR062SFRNull()
                Me(Me.m_dtMSAMasterTestFile.TDR062SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Test IsCUB045SFRNull before reading, or catch StrongTypingException.
            ''' </summary>
            Public Overloads Property CUB045SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.CUB045SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'CUB045SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.CUB045SFRColumn) = value
                End Set
            End Property

            Public Function IsCUB045SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.CUB045SFRColumn)
            End Function

            Public Sub SetCUB045SFRNull()
                Me(Me.m_dtMSAMasterTestFile.CUB045SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' STA045SFR and STP045SFR are separate columns and can be empty independently of each
            ''' other.
            ''' </summary>
            Public Overloads Property STA045SFR() As String
                Get
                    Try
                        ' Example: with STA045SFR holding "3" and STP045SFR cleared, this returns
                        ' "3", while reading STP045SFR throws.
                        Return CType(Me(Me.m_dtMSAMasterTestFile.STA045SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'STA045SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.STA045SFRColumn) = value
                End Set
            End Property

            Public Function IsSTA045SFRNull() As Boolean
                ' IsSTA045SFRNull does not look at STP045SFR, so a row can report True here and
                ' False there.
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.STA045SFRColumn)
            End Function

            Public Sub SetSTA045SFRNull()
                Me(Me.m_dtMSAMasterTestFile.STA045SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Clearing or writing STP045SFR does not affect STP045RST, which has its own column
            ''' and its own clear method.
            ''' </summary>
            Public Overloads Property STP045SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.STP045SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'STP045SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.STP045SFRColumn) = value
                End Set
            End Property

            Public Function IsSTP045SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.STP045SFRColumn)
            End Function

            ''' <summary>
            ''' Clearing both STP045SFR and STP045RST takes two calls, one per column, and the
            ''' column change events fire once for each.
            ''' </summary>
            Public Sub SetSTP045SFRNull()
                Me(Me.m_dtMSAMasterTestFile.STP045SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' OYS036SFR is stored apart from OYS036RST, so each can be empty while the other holds
            ''' a value.
            ''' </summary>
            Public Overloads Property OYS036SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.OYS036SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'OYS036SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.OYS036SFRColumn) = value
                End Set
            End Property

            Public Function IsOYS036SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.OYS036SFRColumn)
            End Function

            Public Sub SetOYS036SFRNull()
                Me(Me.m_dtMSAMasterTestFile.OYS036SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' BLD095SFR and BLD096SFR are separate fields, and each needs its own null check
            ''' before reading.
            ''' </summary>
            Public Overloads Property BLD095SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.BLD095SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'BLD095SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.BLD095SFRColumn) = value
                End Set
            End Property

            Public Function IsBLD095SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.BLD095SFRColumn)
            End Function

            Public Sub SetBLD095SFRNull()
                Me(Me.m_dtMSAMasterTestFile.BLD095SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' BLD096SFR reads BLD096SFRColumn, which is a different column from the
            ''' BLD096RSTColumn behind BLD096RST, so a DBNull in one never makes the other throw.
            ''' </summary>
            Public Overloads Property BLD096SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.BLD096SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'BLD096SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.BLD096SFRColumn) = value
                End Set
            End Property

            Public Function IsBLD096SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.BLD096SFRColumn)
            End Function

            Public Sub SetBLD096SFRNull()
                Me(Me.m_dtMSAMasterTestFile.BLD096SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Reading throws on DBNull. Check IsCTR085SFRNull first.
            ''' </summary>
            Public Overloads Property CTR085SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.CTR085SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'CTR085SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.CTR085SFRColumn) = value
                End Set
            End Property

            Public Function IsCTR085SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.CTR085SFRColumn)
            End Function

            Public Sub SetCTR085SFRNull()
                Me(Me.m_dtMSAMasterTestFile.CTR085SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' RMP131SFR is independent of RMP131RST, and clearing one leaves the other readable.
            ''' </summary>
            Public Overloads Property RMP131SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.RMP131SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'RMP131SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.RMP131SFRColumn) = value
                End Set
            End Property

            Public Function IsRMP131SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP131SFRColumn)
            End Function

            Public Sub SetRMP131SFRNull()
                Me(Me.m_dtMSAMasterTestFile.RMP131SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' RMP231SFR has the same contract as RMP231RST but reads its own column, so each of
            ''' the two needs its own null test.
            ''' </summary>
            Public Overloads Property RMP231SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.RMP231SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'RMP231SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.RMP231SFRColumn) = value
                End Set
            End Property

            Public Function IsRMP231SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP231SFRColumn)
            End Function

            Public Sub SetRMP231SFRNull()
                Me(Me.m_dtMSAMasterTestFile.RMP231SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' The RMP field group has one column per property, so checks and clears must be made
            ''' field by field.
            ''' </summary>
            Public Overloads Property RMP005SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.RMP005SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'RMP005SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.RMP005SFRColumn) = value
                End Set
            End Property

            Public Function IsRMP005SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP005SFRColumn)
            End Function

            Public Sub SetRMP005SFRNull()
                Me(Me.m_dtMSAMasterTestFile.RMP005SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' RMP032SFR throws StrongTypingException naming RMP032SFR when the field is empty, and
            ''' returns any stored string, including "", unchanged.
            ''' </summary>
            Public Overloads Property RMP032SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.RMP032SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'RMP032SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.RMP032SFRColumn) = value
                End Set
            End Property

            Public Function IsRMP032SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP032SFRColumn)
            End Function

            Public Sub SetRMP032SFRNull()
                Me(Me.m_dtMSAMasterTestFile.RMP032SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' RMP087SFR is read, tested and cleared only through RMP087SFRColumn, so writing it
            ''' leaves RMP005SFR and RMP032SFR as they were.
            ''' </summary>
            Public Overloads Property RMP087SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.RMP087SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'RMP087SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.RMP087SFRColumn) = value
                End Set
            End Property

            Public Function IsRMP087SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.RMP087SFRColumn)
            End Function

            Public Sub SetRMP087SFRNull()
                Me(Me.m_dtMSAMasterTestFile.RMP087SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Test IsKNU066SFRNull before reading, because an empty field raises
            ''' StrongTypingException.
            ''' </summary>
            Public Overloads Property KNU066SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.KNU066SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'KNU066SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.KNU066SFRColumn) = value
                End Set
            End Property

            Public Function IsKNU066SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.KNU066SFRColumn)
            End Function

            Public Sub SetKNU066SFRNull()
                ' After this call, reading KNU066SFR throws until a string is written. KNU066RST
                ' is unaffected.
                Me(Me.m_dtMSAMasterTestFile.KNU066SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' KNU098SFR, KNU099SFR and KNU100SFR are three separate columns, each read, checked
            ''' and cleared on its own.
            ''' </summary>
            Public Overloads Property KNU098SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.KNU098SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'KNU098SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.KNU098SFRColumn) = value
                End Set
            End Property

            Public Function IsKNU098SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.KNU098SFRColumn)
            End Function

            Public Sub SetKNU098SFRNull()
                Me(Me.m_dtMSAMasterTestFile.KNU098SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Example: after SetKNU099SFRNull, IsKNU099SFRNull returns True and this getter
            ''' throws, while KNU098SFR and KNU100SFR read as before.
            ''' </summary>
            Public Overloads Property KNU099SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.KNU099SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'KNU099SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.KNU099SFRColumn) = value
                End Set
            End Property

            Public Function IsKNU099SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.KNU099SFRColumn)
            End Function

            Public Sub SetKNU099SFRNull()
                Me(Me.m_dtMSAMasterTestFile.KNU099SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' The getter's message names KNU100SFR, so the exception from a failed read shows
            ''' which of the three KNU SFR columns was empty.
            ''' </summary>
            Public Overloads Property KNU100SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.KNU100SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'KNU100SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    Me(Me.m_dtMSAMasterTestFile.KNU100SFRColumn) = value
                End Set
            End Property

            Public Function IsKNU100SFRNull() As Boolean
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.KNU100SFRColumn)
            End Function

            Public Sub SetKNU100SFRNull()
                Me(Me.m_dtMSAMasterTestFile.KNU100SFRColumn) = System.Convert.DBNull
            End Sub

            ''' <summary>
            ''' Reading an empty field throws. IsOUT005SFRNull reports whether a value is present.
            ''' </summary>
            Public Overloads Property OUT005SFR() As String
                Get
                    Try
                        Return CType(Me(Me.m_dtMSAMasterTestFile.OUT005SFRColumn), String)
                    Catch e As System.InvalidCastException
                        Throw New System.Data.StrongTypingException("The value for column 'OUT005SFR' in table 'dtDataTable' is DBNull.", e)
                    End Try
                End Get
                Set(ByVal value As String)
                    ' After this write with a string such as "" or "X", IsOUT005SFRNull returns
                    ' False, and the next read of OUT005SFR returns the stored text.
                    Me(Me.m_dtMSAMasterTestFile.OUT005SFRColumn) = value
                End Set
            End Property

            ''' <summary>
            ''' Returns False for an empty string, which the getter reads back as "" without error.
            ''' </summary>
            Public Function IsOUT005SFRNull() As Boolean
                ' IsNull returns True only for DBNull. It does not look at the length or content
                ' of a stored string.
                Return Me.IsNull(Me.m_dtMSAMasterTestFile.OUT005SFRColumn)
            End Function
        End Class

#End Region

End Class
