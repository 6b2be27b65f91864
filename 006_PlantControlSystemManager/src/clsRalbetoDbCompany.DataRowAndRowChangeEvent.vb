' Wraps a Company data row with one typed property per column, plus the argument type for Company
' row change events. Each property reads and writes its cell through the owning table's column
' objects in m_dtCompany. Each property has an IsXNull check and a SetXNull writer beside it. A
' caller must test IsXNull before reading, because reading a DBNull cell ends in a
' StrongTypingException rather than a default value. The event argument type only carries a row
' and the DataRowAction that was applied to it.
Partial Friend NotInheritable Class clsRalbetoDbCompany

    Partial Friend Class clsRalbetoDrCompany
        Inherits DataRow

        ''' <summary>
        ''' Reads and writes the CompanyContact cell through the column object held by the owning
        ''' table, not by column name or index.
        ''' </summary>
        Public Property CompanyContact() As String
            Get
                ' Every getter in this class follows the same pattern. A failed cast, which a
                ' DBNull cell produces, is caught and rethrown as StrongTypingException, keeping
                ' the original exception as the inner one.
                Try
                    Return CType(Me(Me.m_dtCompany.CompanyContactColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyContact' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The setter writes the value into the cell without checking it. The column's own
                ' type and constraints decide whether the write is accepted.
                Me(Me.m_dtCompany.CompanyContactColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Callers use this check before reading CompanyContact so that a DBNull cell does not
        ''' raise StrongTypingException.
        ''' </summary>
        Public Function IsCompanyContactNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.CompanyContactColumn)
        End Function

        ''' <summary>
        ''' Writes DBNull.Value rather than Nothing. After this call, IsCompanyContactNull returns
        ''' True and the getter throws.
        ''' </summary>
        Public Sub SetCompanyContactNull()
            Me(Me.m_dtCompany.CompanyContactColumn) = System.Convert.DBNull
        End Sub

        Public Property CountryID() As System.Guid
            Get
                Try
                    ' Guid is a value type, so a DBNull cell cannot be unboxed here and always
                    ' goes to the catch block.
                    Return CType(Me(Me.m_dtCompany.CountryIDColumn), System.Guid)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CountryID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As System.Guid)
                Me(Me.m_dtCompany.CountryIDColumn) = Value
            End Set
        End Property

        Public Function IsCountryIDNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.CountryIDColumn)
        End Function

        ''' <summary>
        ''' This is the only way to clear CountryID, because the Guid setter cannot take a null
        ''' value.
        ''' </summary>
        Public Sub SetCountryIDNull()
            Me(Me.m_dtCompany.CountryIDColumn) = System.Convert.DBNull
        End Sub

        Public Property ExcludeExport() As Boolean
            Get
                Try
                    ' A DBNull cell does not read as False; the getter throws instead. Test
                    ' IsExcludeExportNull first to tell "not set" apart from False.
                    Return CType(Me(Me.m_dtCompany.ExcludeExportColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ExcludeExport' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompany.ExcludeExportColumn) = Value
            End Set
        End Property

        Public Function IsExcludeExportNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.ExcludeExportColumn)
        End Function

        Public Sub SetExcludeExportNull()
            Me(Me.m_dtCompany.ExcludeExportColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyNotifyBackOrder() As Boolean
            Get
                Try
                    ' The Boolean columns CompanyNotifyBackOrder, CompanyReqCtnPacking and
                    ' CompanyEmailOnExport behave like ExcludeExport: DBNull throws rather than
                    ' reading as False.
                    Return CType(Me(Me.m_dtCompany.CompanyNotifyBackOrderColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyNotifyBackOrder' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompany.CompanyNotifyBackOrderColumn) = Value
            End Set
        End Property

        Public Function IsCompanyNotifyBackOrderNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.CompanyNotifyBackOrderColumn)
        End Function

        Public Sub SetCompanyNotifyBackOrderNull()
            Me(Me.m_dtCompany.CompanyNotifyBackOrderColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyReqCtnPacking() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtCompany.CompanyReqCtnPackingColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyReqCtnPacking' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompany.CompanyReqCtnPackingColumn) = Value
            End Set
        End Property

        Public Function IsCompanyReqCtnPackingNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.CompanyReqCtnPackingColumn)
        End Function

        ''' <summary>
        ''' A Boolean column has three states: True, False, or DBNull as set here.
        ''' </summary>
        Public Sub SetCompanyReqCtnPackingNull()
            Me(Me.m_dtCompany.CompanyReqCtnPackingColumn) = System.Convert.DBNull
        End Sub

        Public Property SiteID() As Integer
            Get
                Try
                    ' As with the other value-type columns, a DBNull SiteID cannot become 0 and
                    ' raises StrongTypingException.
                    Return CType(Me(Me.m_dtCompany.SiteIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'SiteID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtCompany.SiteIDColumn) = Value
            End Set
        End Property

        Public Function IsSiteIDNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.SiteIDColumn)
        End Function

        Public Sub SetSiteIDNull()
            Me(Me.m_dtCompany.SiteIDColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyModified() As Date
            Get
                Try
                    ' A Date column holding DBNull cannot be read as Date.MinValue; the getter
                    ' throws.
                    Return CType(Me(Me.m_dtCompany.CompanyModifiedColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyModified' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dtCompany.CompanyModifiedColumn) = Value
            End Set
        End Property

        Public Function IsCompanyModifiedNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.CompanyModifiedColumn)
        End Function

        ''' <summary>
        ''' Clearing CompanyModified is the only way to mark the date as unknown, since the Date
        ''' setter needs a real value.
        ''' </summary>
        Public Sub SetCompanyModifiedNull()
            Me(Me.m_dtCompany.CompanyModifiedColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyEmailOnExport() As Boolean
            Get
                Try
                    Return CType(Me(Me.m_dtCompany.CompanyEmailOnExportColumn), Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyEmailOnExport' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtCompany.CompanyEmailOnExportColumn) = Value
            End Set
        End Property

        Public Function IsCompanyEmailOnExportNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.CompanyEmailOnExportColumn)
        End Function

        Public Sub SetCompanyEmailOnExportNull()
            Me(Me.m_dtCompany.CompanyEmailOnExportColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyMargin() As Decimal
            Get
                Try
                    ' A DBNull cell does not read as zero; test IsCompanyMarginNull first.
                    Return CType(Me(Me.m_dtCompany.CompanyMarginColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyMargin' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtCompany.CompanyMarginColumn) = Value
            End Set
        End Property

        Public Function IsCompanyMarginNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.CompanyMarginColumn)
        End Function

        Public Sub SetCompanyMarginNull()
            Me(Me.m_dtCompany.CompanyMarginColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyExoAccNo() As String
            Get
                Try
                    ' String columns such as CompanyExoAccNo, CompanyConsumerKey,
                    ' CompanyConsumerSecret and CompanyABN use the same pattern. A DBNull cell is
                    ' reported through StrongTypingException rather than returned as Nothing.
                    Return CType(Me(Me.m_dtCompany.CompanyExoAccNoColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyExoAccNo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtCompany.CompanyExoAccNoColumn) = Value
            End Set
        End Property

        Public Function IsCompanyExoAccNoNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.CompanyExoAccNoColumn)
        End Function

        Public Sub SetCompanyExoAccNoNull()
            Me(Me.m_dtCompany.CompanyExoAccNoColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyConsumerKey() As String
            Get
                Try
                    Return CType(Me(Me.m_dtCompany.CompanyConsumerKeyColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyConsumerKey' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                ' The value is stored in the row as given. This class does not mask or transform
                ' it.
                Me(Me.m_dtCompany.CompanyConsumerKeyColumn) = Value
            End Set
        End Property

        Public Function IsCompanyConsumerKeyNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.CompanyConsumerKeyColumn)
        End Function

        Public Sub SetCompanyConsumerKeyNull()
            Me(Me.m_dtCompany.CompanyConsumerKeyColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyConsumerSecret() As String
            Get
                Try
                    Return CType(Me(Me.m_dtCompany.CompanyConsumerSecretColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyConsumerSecret' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtCompany.CompanyConsumerSecretColumn) = Value
            End Set
        End Property

        Public Function IsCompanyConsumerSecretNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.CompanyConsumerSecretColumn)
        End Function

        Public Sub SetCompanyConsumerSecretNull()
            ' Writes DBNull, so after this call IsCompanyConsumerSecretNull returns True.
            Me(Me.m_dtCompany.CompanyConsumerSecretColumn) = System.Convert.DBNull
        End Sub

        Public Property CompanyABN() As String
            Get
                Try
                    Return CType(Me(Me.m_dtCompany.CompanyABNColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyABN' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtCompany.CompanyABNColumn) = Value
            End Set
        End Property

        Public Function IsCompanyABNNull() As Boolean
            Return Me.IsNull(Me.m_dtCompany.CompanyABNColumn)
        End Function

        Public Sub SetCompanyABNNull()
            Me(Me.m_dtCompany.CompanyABNColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' Event arguments for Company row changes: the typed row paired with the DataRowAction that
    ''' was applied, such as Add, Change or Delete.
    ''' </summary>
    Friend Class clsRalbetoDtCompanyRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Set only in the constructor and exposed read-only, so handlers cannot swap the row or
        ''' the action.
        ''' </summary>
        Private eventRow As clsRalbetoDrCompany
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Both values are stored as passed. A Nothing row is not rejected here.
        ''' </summary>
        Public Sub New(ByVal row As clsRalbetoDrCompany, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrCompany
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class
