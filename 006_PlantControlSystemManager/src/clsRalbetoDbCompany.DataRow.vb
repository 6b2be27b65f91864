' Gives typed, per-column access to one company record held in an ADO.NET DataTable, through the
' nested row class clsRalbetoDrCompany. Each property reads or writes a single cell through the
' column objects of the owning clsRalbetoDtCompany table, which the constructor caches once and
' every accessor then shares. The first group of columns, CompanyID through CompanyCode, is read
' with a bare conversion and has no null helpers. Each later column also gets an IsXxxNull check
' and a SetXxxNull writer, and its getter turns a DBNull read into StrongTypingException, so
' callers should test the null check before reading.
Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region "Datatable Definition"
'NOTE: -----------THE CODE BELOW is the "DataAccess-Layer" and should be in a separate file ---------------------------------

    Partial Friend Class clsRalbetoDrCompany
        Inherits DataRow
        ''' <summary>
        ''' Rows are only created through the table's DataRowBuilder, never directly. The cast on
        ''' the next line requires the owning table to be a clsRalbetoDtCompany; under any other table,
        ''' construction fails with InvalidCastException.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            ' The base DataRow constructor must run first because it attaches the row to its table
            ' through the builder; Me.Table has no value to cast until this call returns.
            MyBase.New(rb)
            ' Every accessor below dereferences m_dtCompany to reach its column object, so this
            ' assignment is what makes the whole class usable; a row built any other way would
            ' fail on its first property access.
            Me.m_dtCompany = CType(Me.Table, clsRalbetoDtCompany)
        End Sub

#Region "Column wrappers"

        ''' <summary>
        ''' This is the first column in the group CompanyID through CompanyCode, which has no IsNull
        ''' or SetNull helpers. A DBNull in any of these columns surfaces as a plain
        ''' InvalidCastException from the getter, not as StrongTypingException, so a caller that
        ''' only catches StrongTypingException will not see it.
        ''' </summary>
        Public Property CompanyID() As Integer
            Get
                ' Indexing by DataColumn reads the Current version of the cell, and on a row whose
                ' RowState is Deleted the indexer throws DeletedRowInaccessibleException before
                ' any conversion happens. CType from Object goes through the Visual Basic runtime
                ' conversion rather than a plain unbox.
                Return CType(Me(m_dtCompany.CompanyIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                ' Assigning through the indexer raises the table's ColumnChanging and
                ' ColumnChanged events and moves an Unchanged row to Modified. Between BeginEdit
                ' and EndEdit the value is held as the Proposed version.
                Me(m_dtCompany.CompanyIDColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Integer key column like CompanyID, and like it without null helpers, so reading it while
        ''' it holds DBNull throws InvalidCastException.
        ''' </summary>
        Public Property SuburbID() As Integer
            Get
                Return CType(Me(m_dtCompany.SuburbIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(m_dtCompany.SuburbIDColumn) = Value
            End Set
        End Property
        Public Property CompanyName() As String
            Get
                Return CType(Me(m_dtCompany.CompanyNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyNameColumn) = Value
            End Set
        End Property
        Public Property CompanyAddress() As String
            Get
                Return CType(Me(m_dtCompany.CompanyAddressColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyAddressColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Same Integer pattern as SuburbID, with no null helpers.
        ''' </summary>
        Public Property StateID() As Integer
            Get
                Return CType(Me(m_dtCompany.StateIDColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(m_dtCompany.StateIDColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Held as Short, so the setter only accepts values from -32768 to 32767; a larger Integer
        ''' must be narrowed by the caller before assignment, where Visual Basic overflow checking
        ''' throws OverflowException, for example for 40000.
        ''' </summary>
        Public Property CompanyPricingLevel() As Short
            Get
                Return CType(Me(m_dtCompany.CompanyPricingLevelColumn), Short)
            End Get
            Set(ByVal Value As Short)
                Me(m_dtCompany.CompanyPricingLevelColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Boolean without null helpers: a DBNull cell makes the getter throw InvalidCastException
        ''' rather than return False.
        ''' </summary>
        Public Property CompanyInactive() As Boolean
            Get
                Return CType(Me(m_dtCompany.CompanyInactiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(m_dtCompany.CompanyInactiveColumn) = Value
            End Set
        End Property
        Public Property CompanyWebsite() As String
            Get
                Return CType(Me(m_dtCompany.CompanyWebsiteColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyWebsiteColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Integer column read and written with the same bare conversion as the others in this
        ''' group.
        ''' </summary>
        Public Property CompanyTruckRunNo() As Integer
            Get
                Return CType(Me(m_dtCompany.CompanyTruckRunNoColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(m_dtCompany.CompanyTruckRunNoColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Integer column; like the rest of this group it has no way to store DBNull through the
        ''' wrapper, so writing always puts a concrete number in the cell.
        ''' </summary>
        Public Property CompanyDeliveryPriority() As Integer
            Get
                Return CType(Me(m_dtCompany.CompanyDeliveryPriorityColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(m_dtCompany.CompanyDeliveryPriorityColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Short column with the same -32768 to 32767 range limit as CompanyPricingLevel.
        ''' </summary>
        Public Property CompanyTerminalNo() As Short
            Get
                Return CType(Me(m_dtCompany.CompanyTerminalNoColumn), Short)
            End Get
            Set(ByVal Value As Short)
                Me(m_dtCompany.CompanyTerminalNoColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Short column; note that CompanyTypeID is Short while CompanyID and the other ID columns
        ''' above are Integer, so values passed between them need explicit narrowing.
        ''' </summary>
        Public Property CompanyTypeID() As Short
            Get
                Return CType(Me(m_dtCompany.CompanyTypeIDColumn), Short)
            End Get
            Set(ByVal Value As Short)
                Me(m_dtCompany.CompanyTypeIDColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Last column of the group without null helpers; everything below follows the nullable
        ''' pattern.
        ''' </summary>
        Public Property CompanyCode() As String
            Get
                Return CType(Me(m_dtCompany.CompanyCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyCodeColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' First nullable column. Pattern for this and every later property: the getter converts
        ''' the cell and wraps the InvalidCastException a DBNull produces; IsXxxNull reports whether
        ''' the cell is DBNull; SetXxxNull stores DBNull. For example, for a row whose postal
        ''' address cell is DBNull, IsCompanyPostalAddressNull returns True, and reading
        ''' CompanyPostalAddress throws StrongTypingException.
        ''' </summary>
        Public Property CompanyPostalAddress() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyPostalAddressColumn), String)
                Catch e As InvalidCastException
                    ' The message text is fixed and names 'dtDataTable' whatever the table is
                    ' actually called; the original InvalidCastException is kept as
                    ' InnerException, so a handler can still inspect it.
                    Throw New StrongTypingException("The value for column 'CompanyPostalAddress' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyPostalAddressColumn) = Value
            End Set
        End Property
        ''' <summary>
        ''' Call this before the getter to avoid the exception; IsNull reads the Current version, so
        ''' on a Deleted row it throws like the getter does.
        ''' </summary>
        Public Function IsCompanyPostalAddressNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyPostalAddressColumn)
        End Function
        Public Sub SetCompanyPostalAddressNull()
            ' Convert.DBNull is the same object as DBNull.Value. If the column's AllowDBNull is
            ' False, ADO.NET rejects the assignment with NoNullAllowedException, so this helper
            ' only works on columns the table defines as nullable.
            Me(m_dtCompany.CompanyPostalAddressColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Short column in the nullable pattern; reading it while null throws
        ''' StrongTypingException, so code that needs a default must check IsCompanyStatusNull first
        ''' and supply the default itself.
        ''' </summary>
        Public Property CompanyStatus() As Short
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyStatusColumn), Short)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyStatus' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Short)
                Me(m_dtCompany.CompanyStatusColumn) = Value
            End Set
        End Property
        Public Function IsCompanyStatusNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyStatusColumn)
        End Function
        Public Sub SetCompanyStatusNull()
            Me(m_dtCompany.CompanyStatusColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Date column; nothing in this class stamps it automatically, so a value appears only when
        ''' a caller or the data source sets one.
        ''' </summary>
        Public Property CompanyEditDate() As Date
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyEditDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyEditDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(m_dtCompany.CompanyEditDateColumn) = Value
            End Set
        End Property
        Public Function IsCompanyEditDateNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyEditDateColumn)
        End Function
        Public Sub SetCompanyEditDateNull()
            Me(m_dtCompany.CompanyEditDateColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Decimal column; DBNull and zero are different states here, so IsCompanyRebateNull tells
        ''' "no value" apart from a rebate of 0.
        ''' </summary>
        Public Property CompanyRebate() As Decimal
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyRebateColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyRebate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtCompany.CompanyRebateColumn) = Value
            End Set
        End Property
        Public Function IsCompanyRebateNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyRebateColumn)
        End Function
        Public Sub SetCompanyRebateNull()
            Me(m_dtCompany.CompanyRebateColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Integer column in the nullable pattern, unlike the ID columns in the first group, which
        ''' cannot be cleared to DBNull through this class.
        ''' </summary>
        Public Property GroupID() As Integer
            Get
                Try
                    Return CType(Me(m_dtCompany.GroupIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'GroupID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(m_dtCompany.GroupIDColumn) = Value
            End Set
        End Property
        Public Function IsGroupIDNull() As Boolean
            Return Me.IsNull(m_dtCompany.GroupIDColumn)
        End Function
        Public Sub SetGroupIDNull()
            Me(m_dtCompany.GroupIDColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Stored and returned as String despite the name, so any arithmetic on it needs the caller
        ''' to parse the text; the setter does not check that the text is numeric.
        ''' </summary>
        Public Property CompanyCreditDays() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyCreditDaysColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyCreditDays' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyCreditDaysColumn) = Value
            End Set
        End Property
        Public Function IsCompanyCreditDaysNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyCreditDaysColumn)
        End Function
        Public Sub SetCompanyCreditDaysNull()
            Me(m_dtCompany.CompanyCreditDaysColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Nullable Boolean, so it effectively has three states: True, False and DBNull; reading it
        ''' while null throws, so check IsCompanyRequiresOrderNoNull first.
        ''' </summary>
        Public Property CompanyRequiresOrderNo() As Boolean
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyRequiresOrderNoColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyRequiresOrderNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(m_dtCompany.CompanyRequiresOrderNoColumn) = Value
            End Set
        End Property
        Public Function IsCompanyRequiresOrderNoNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyRequiresOrderNoColumn)
        End Function
        Public Sub SetCompanyRequiresOrderNoNull()
            Me(m_dtCompany.CompanyRequiresOrderNoColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' String column; the setter stores whatever text it is given, and no format check is made
        ''' here.
        ''' </summary>
        Public Property CompanyEmailAddress() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyEmailAddressColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyEmailAddress' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyEmailAddressColumn) = Value
            End Set
        End Property
        Public Function IsCompanyEmailAddressNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyEmailAddressColumn)
        End Function
        Public Sub SetCompanyEmailAddressNull()
            Me(m_dtCompany.CompanyEmailAddressColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' String column in the nullable pattern.
        ''' </summary>
        Public Property CompanyFax() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyFaxColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyFax' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyFaxColumn) = Value
            End Set
        End Property
        Public Function IsCompanyFaxNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyFaxColumn)
        End Function
        Public Sub SetCompanyFaxNull()
            Me(m_dtCompany.CompanyFaxColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' String column in the nullable pattern; an empty string and DBNull are distinct, and only
        ''' DBNull makes IsCompanyTelNull return True.
        ''' </summary>
        Public Property CompanyTel() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyTelColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyTel' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyTelColumn) = Value
            End Set
        End Property
        Public Function IsCompanyTelNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyTelColumn)
        End Function
        Public Sub SetCompanyTelNull()
            Me(m_dtCompany.CompanyTelColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' The five custom text columns are declared in the order 3, 2, 1, 5, 4; order has no
        ''' effect, since each accessor is bound by its own column object.
        ''' </summary>
        Public Property CompanyCustomText3() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyCustomText3Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyCustomText3' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyCustomText3Column) = Value
            End Set
        End Property
        Public Function IsCompanyCustomText3Null() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyCustomText3Column)
        End Function
        Public Sub SetCompanyCustomText3Null()
            Me(m_dtCompany.CompanyCustomText3Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Same pattern as CompanyCustomText3, bound to its own column.
        ''' </summary>
        Public Property CompanyCustomText2() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyCustomText2Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyCustomText2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyCustomText2Column) = Value
            End Set
        End Property
        Public Function IsCompanyCustomText2Null() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyCustomText2Column)
        End Function
        Public Sub SetCompanyCustomText2Null()
            Me(m_dtCompany.CompanyCustomText2Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Same pattern, bound to the CustomText1 column.
        ''' </summary>
        Public Property CompanyCustomText1() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyCustomText1Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyCustomText1' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyCustomText1Column) = Value
            End Set
        End Property
        Public Function IsCompanyCustomText1Null() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyCustomText1Column)
        End Function
        Public Sub SetCompanyCustomText1Null()
            Me(m_dtCompany.CompanyCustomText1Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Same pattern, bound to the CustomText5 column.
        ''' </summary>
        Public Property CompanyCustomText5() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyCustomText5Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyCustomText5' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyCustomText5Column) = Value
            End Set
        End Property
        Public Function IsCompanyCustomText5Null() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyCustomText5Column)
        End Function
        Public Sub SetCompanyCustomText5Null()
            Me(m_dtCompany.CompanyCustomText5Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Same pattern, bound to the CustomText4 column.
        ''' </summary>
        Public Property CompanyCustomText4() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyCustomText4Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyCustomText4' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyCustomText4Column) = Value
            End Set
        End Property
        Public Function IsCompanyCustomText4Null() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyCustomText4Column)
        End Function
        Public Sub SetCompanyCustomText4Null()
            Me(m_dtCompany.CompanyCustomText4Column) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Date column with its own null state; this class does not tie it to
        ''' CompanyStandingOrderNo, so one can be DBNull while the other holds a value.
        ''' </summary>
        Public Property CompanyStandingOrderNoDate() As Date
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyStandingOrderNoDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyStandingOrderNoDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(m_dtCompany.CompanyStandingOrderNoDateColumn) = Value
            End Set
        End Property
        Public Function IsCompanyStandingOrderNoDateNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyStandingOrderNoDateColumn)
        End Function
        Public Sub SetCompanyStandingOrderNoDateNull()
            Me(m_dtCompany.CompanyStandingOrderNoDateColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' String column whose null state is independent of CompanyStandingOrderNoDate; a caller
        ''' that clears one must clear the other itself if they should stay in step.
        ''' </summary>
        Public Property CompanyStandingOrderNo() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyStandingOrderNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyStandingOrderNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyStandingOrderNoColumn) = Value
            End Set
        End Property
        Public Function IsCompanyStandingOrderNoNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyStandingOrderNoColumn)
        End Function
        Public Sub SetCompanyStandingOrderNoNull()
            Me(m_dtCompany.CompanyStandingOrderNoColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' String column in the nullable pattern.
        ''' </summary>
        Public Property CompanyNote() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyNote' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyNoteColumn) = Value
            End Set
        End Property
        Public Function IsCompanyNoteNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyNoteColumn)
        End Function
        Public Sub SetCompanyNoteNull()
            Me(m_dtCompany.CompanyNoteColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Nullable Boolean, with the same three states as CompanyRequiresOrderNo.
        ''' </summary>
        Public Property CompanyIsSynch() As Boolean
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyIsSynchColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyIsSynch' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(m_dtCompany.CompanyIsSynchColumn) = Value
            End Set
        End Property
        Public Function IsCompanyIsSynchNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyIsSynchColumn)
        End Function
        Public Sub SetCompanyIsSynchNull()
            Me(m_dtCompany.CompanyIsSynchColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Nullable Boolean; reading it while DBNull throws StrongTypingException rather than
        ''' returning False.
        ''' </summary>
        Public Property CompanyIsEnableCarton() As Boolean
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyIsEnableCartonColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyIsEnableCarton' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(m_dtCompany.CompanyIsEnableCartonColumn) = Value
            End Set
        End Property
        Public Function IsCompanyIsEnableCartonNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyIsEnableCartonColumn)
        End Function
        Public Sub SetCompanyIsEnableCartonNull()
            Me(m_dtCompany.CompanyIsEnableCartonColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Integer column in the nullable pattern.
        ''' </summary>
        Public Property HQID() As Integer
            Get
                Try
                    Return CType(Me(m_dtCompany.HQIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'HQID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(m_dtCompany.HQIDColumn) = Value
            End Set
        End Property
        Public Function IsHQIDNull() As Boolean
            Return Me.IsNull(m_dtCompany.HQIDColumn)
        End Function
        Public Sub SetHQIDNull()
            Me(m_dtCompany.HQIDColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' String column in the nullable pattern.
        ''' </summary>
        Public Property CompanyReferenceCode() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyReferenceCodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyReferenceCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyReferenceCodeColumn) = Value
            End Set
        End Property
        Public Function IsCompanyReferenceCodeNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyReferenceCodeColumn)
        End Function
        Public Sub SetCompanyReferenceCodeNull()
            Me(m_dtCompany.CompanyReferenceCodeColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Integer column; the setter does not reject negative values.
        ''' </summary>
        Public Property HooksOnLoan() As Integer
            Get
                Try
                    Return CType(Me(m_dtCompany.HooksOnLoanColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'HooksOnLoan' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(m_dtCompany.HooksOnLoanColumn) = Value
            End Set
        End Property
        Public Function IsHooksOnLoanNull() As Boolean
            Return Me.IsNull(m_dtCompany.HooksOnLoanColumn)
        End Function
        Public Sub SetHooksOnLoanNull()
            Me(m_dtCompany.HooksOnLoanColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Decimal column like CompanyRebate, where DBNull and 0 stay distinguishable through
        ''' IsCompanyDiscountNull.
        ''' </summary>
        Public Property CompanyDiscount() As Decimal
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyDiscountColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyDiscount' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(m_dtCompany.CompanyDiscountColumn) = Value
            End Set
        End Property
        Public Function IsCompanyDiscountNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyDiscountColumn)
        End Function
        Public Sub SetCompanyDiscountNull()
            Me(m_dtCompany.CompanyDiscountColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' String column in the nullable pattern.
        ''' </summary>
        Public Property CompanyOrderNote() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyOrderNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyOrderNote' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyOrderNoteColumn) = Value
            End Set
        End Property
        Public Function IsCompanyOrderNoteNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyOrderNoteColumn)
        End Function
        Public Sub SetCompanyOrderNoteNull()
            Me(m_dtCompany.CompanyOrderNoteColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' String column in the nullable pattern.
        ''' </summary>
        Public Property CompanySalesNote() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanySalesNoteColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanySalesNote' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanySalesNoteColumn) = Value
            End Set
        End Property
        Public Function IsCompanySalesNoteNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanySalesNoteColumn)
        End Function
        Public Sub SetCompanySalesNoteNull()
            Me(m_dtCompany.CompanySalesNoteColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' String column in the nullable pattern.
        ''' </summary>
        Public Property CompanyEntity() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyEntityColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyEntity' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyEntityColumn) = Value
            End Set
        End Property
        Public Function IsCompanyEntityNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyEntityColumn)
        End Function
        Public Sub SetCompanyEntityNull()
            Me(m_dtCompany.CompanyEntityColumn) = System.Convert.DBNull
        End Sub
        ''' <summary>
        ''' Last nullable column; to add a column, follow this shape: a getter wrapping
        ''' InvalidCastException, a setter, and the IsXxxNull and SetXxxNull pair, plus a matching
        ''' column property on clsRalbetoDtCompany.
        ''' </summary>
        Public Property CompanyPostcode() As String
            Get
                Try
                    Return CType(Me(m_dtCompany.CompanyPostcodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyPostcode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(m_dtCompany.CompanyPostcodeColumn) = Value
            End Set
        End Property
        Public Function IsCompanyPostcodeNull() As Boolean
            Return Me.IsNull(m_dtCompany.CompanyPostcodeColumn)
        End Function
        Public Sub SetCompanyPostcodeNull()
            ' Like every SetXxxNull helper, this goes through the indexer, so it raises the column
            ' change events and marks an Unchanged row as Modified, just as a normal assignment
            ' does.
            Me(m_dtCompany.CompanyPostcodeColumn) = System.Convert.DBNull
        End Sub
#End Region

    End Class

#End Region

End Class
