' Defines a strongly typed table and row for credit records, plus the event arguments the table
' raises about those rows. The table builds eleven typed columns in InitClass and keeps each in a
' field. Row properties read and write values through those fields, so the fields must be bound
' before any row is used: InitClass binds them for a new table, and InitVars binds them again
' after deserialization or Clone. Rows are created only through NewRowFromBuilder, which is why
' the casts to clsRalbetoDrCredits hold. Each base row notification is then raised again as a
' typed event that carries the row and its action.
Partial Friend NotInheritable Class clsRalbetoDbCredits

    ''' <summary>
    ''' A DataTable whose rows are all clsRalbetoDrCredits. It adds typed column accessors, typed
    ''' add and remove methods, and typed change events on top of the standard table.
    ''' </summary>
    Friend Class clsRalbetoDtCredits
        Inherits TypedTableBase(Of clsRalbetoDrCredits)

#Region "Column Objects"
        ''' <summary>
        ''' Cached column objects. Row properties index by these objects rather than by name, so
        ''' each field must refer to a column of this same table instance. They stay Nothing until
        ''' InitClass or InitVars assigns them.
        ''' </summary>
        Private m_dcCreditID As DataColumn ' CreditID
        Private m_dcCustomerID As DataColumn ' CustomerID
        Private m_dcRequestedDate As DataColumn ' RequestedDate
        Private m_dcCustomerReference As DataColumn ' CustomerReference
        Private m_dcOrderID As DataColumn ' OrderID
        Private m_dcCreditReasonID As DataColumn ' CreditReasonID
        Private m_dcComment As DataColumn ' Comment
        Private m_dcImported As DataColumn ' Imported
        Private m_dcCompanyID As DataColumn ' CompanyID
        Private m_dcCreditApproved As DataColumn ' CreditApproved
        Private m_dcApprovedByID As DataColumn ' ApprovedByID
#End Region

        ''' <summary>
        ''' Creates an empty table named Credits with its full column set. This is also the instance
        ''' CreateInstance returns for cloning.
        ''' </summary>
        Public Sub New()
            ' Set Table Name
            TableName = "Credits"
            ' Wrapping InitClass in BeginInit and EndInit holds back column validation until every
            ' column has been added.
            BeginInit()
            InitClass()
            EndInit()
        End Sub

        ''' <summary>
        ''' Copies naming and sizing settings from an existing table. It adds no columns and sets
        ''' none of the column fields. The table passed in must belong to a DataSet, because each
        ''' comparison reads table.DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            TableName = table.TableName
            ' A setting is copied only when it differs from the owning DataSet's value. Otherwise
            ' the new table keeps inheriting it rather than storing an explicit override.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their names, so two distinct CultureInfo objects for the
            ' same culture count as equal and nothing is copied.
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If

            ' Prefix and MinimumCapacity have no DataSet-level default, so they are copied
            ' unconditionally.
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Used during deserialization. The base constructor restores the columns and rows, then
        ''' InitVars rebinds the cached fields to those restored columns by name.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

#Region "Table Properties"
        Public ReadOnly Property CreditIDColumn() As DataColumn
            Get
                Return m_dcCreditID
            End Get
        End Property

        Public ReadOnly Property CustomerIDColumn() As DataColumn
            Get
                Return m_dcCustomerID
            End Get
        End Property

        Public ReadOnly Property RequestedDateColumn() As DataColumn
            Get
                Return m_dcRequestedDate
            End Get
        End Property

        Public ReadOnly Property CustomerReferenceColumn() As DataColumn
            Get
                Return m_dcCustomerReference
            End Get
        End Property

        Public ReadOnly Property OrderIDColumn() As DataColumn
            Get
                Return m_dcOrderID
            End Get
        End Property

        Public ReadOnly Property CreditReasonIDColumn() As DataColumn
            Get
                Return m_dcCreditReasonID
            End Get
        End Property

        Public ReadOnly Property CommentColumn() As DataColumn
            Get
                Return m_dcComment
            End Get
        End Property

        Public ReadOnly Property ImportedColumn() As DataColumn
            Get
                Return m_dcImported
            End Get
        End Property

        Public ReadOnly Property CompanyIDColumn() As DataColumn
            Get
                Return m_dcCompanyID
            End Get
        End Property

        Public ReadOnly Property CreditApprovedColumn() As DataColumn
            Get
                Return m_dcCreditApproved
            End Get
        End Property

        Public ReadOnly Property ApprovedByIDColumn() As DataColumn
            Get
                Return m_dcApprovedByID
            End Get
        End Property

        ''' <summary>
        ''' Counts everything in Rows. Rows deleted with Delete but not yet accepted are still
        ''' included.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Returns the row at a position in Rows, cast to the typed row. An index outside 0 to
        ''' Count - 1 throws from the row collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrCredits
            Get
                Return DirectCast(Rows(index), clsRalbetoDrCredits)
            End Get
        End Property
#End Region

#Region "Events"
        ''' <summary>
        ''' Typed counterparts of the base RowChanging, RowChanged, RowDeleting and RowDeleted
        ''' events. They are raised from the overrides below after the base handlers run.
        ''' </summary>
        Public Event CreditsRowChanging As CreditsRowChangeEventHandler
        Public Event CreditsRowChanged As CreditsRowChangeEventHandler
        Public Event CreditsRowDeleting As CreditsRowChangeEventHandler
        Public Event CreditsRowDeleted As CreditsRowChangeEventHandler
#End Region

        ''' <summary>
        ''' Attaches a row that is detached, such as one from NewCreditsRow. Required columns must
        ''' already hold values, or Rows.Add rejects the row.
        ''' </summary>
        Public Overloads Sub AddCreditsRow(ByVal row As clsRalbetoDrCredits)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and attaches a row in one call. Because the nullable columns take plain
        ''' Integer and Boolean parameters here, this overload always stores a value in them, never
        ''' DBNull. For example, passing 0 for CompanyID stores 0, so IsCompanyIDNull returns False
        ''' afterwards.
        ''' </summary>
        Public Overloads Function AddCreditsRow( _
                        ByVal CreditID As Integer, _
                        ByVal CustomerID As Integer, _
                        ByVal RequestedDate As Date, _
                        ByVal CustomerReference As String, _
                        ByVal OrderID As Integer, _
                        ByVal CreditReasonID As Integer, _
                        ByVal Comment As String, _
                        ByVal Imported As Boolean, _
                        ByVal CompanyID As Integer, _
                        ByVal CreditApproved As Boolean, _
                        ByVal ApprovedByID As Integer _
            ) As clsRalbetoDrCredits

            Dim creditsRow As clsRalbetoDrCredits = DirectCast(NewRow, clsRalbetoDrCredits)
            ' The array order must match the column order created in InitClass, because ItemArray
            ' assigns values by position. For example, the third element goes to RequestedDate and
            ' the eighth to Imported.
            Dim columnValuesArray() As Object = New Object() { _
                        CreditID, _
                        CustomerID, _
                        RequestedDate, _
                        CustomerReference, _
                        OrderID, _
                        CreditReasonID, _
                        Comment, _
                        Imported, _
                        CompanyID, _
                        CreditApproved, _
                        ApprovedByID _
                        }
            ' Values are set on the row while it is still detached. Type conversion errors are
            ' raised here, before the row joins the table.
            creditsRow.ItemArray = columnValuesArray
            ' Adding the row runs constraint checks and raises the changing and changed events, so
            ' the typed handlers see it as an Add.
            Rows.Add(creditsRow)
            Return creditsRow
        End Function

        ''' <summary>
        ''' The base Clone builds the new table through CreateInstance. InitVars then points the
        ''' clone's fields at the clone's own columns, so rows of the clone never read through this
        ''' table's column objects.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsRalbetoDtCredits = DirectCast(MyBase.Clone, clsRalbetoDtCredits)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets base operations such as Clone produce this typed table instead of a plain
        ''' DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsRalbetoDtCredits()
        End Function

        ''' <summary>
        ''' Rebinds each field by looking its column up by name in the current Columns collection. A
        ''' name that is not present gives Nothing for that field.
        ''' </summary>
        Friend Sub InitVars()
            m_dcCreditID = Columns(FieldNameCreditID)
            m_dcCustomerID = Columns(FieldNameCustomerID)
            m_dcRequestedDate = Columns(FieldNameRequestedDate)
            m_dcCustomerReference = Columns(FieldNameCustomerReference)
            m_dcOrderID = Columns(FieldNameOrderID)
            m_dcCreditReasonID = Columns(FieldNameCreditReasonID)
            m_dcComment = Columns(FieldNameComment)
            m_dcImported = Columns(FieldNameImported)
            m_dcCompanyID = Columns(FieldNameCompanyID)
            m_dcCreditApproved = Columns(FieldNameCreditApproved)
            m_dcApprovedByID = Columns(FieldNameApprovedByID)
        End Sub

        ''' <summary>
        ''' Creates the columns in the order the ItemArray in AddCreditsRow depends on. Seven
        ''' columns reject DBNull. Only CreditReasonID, CompanyID, CreditApproved and ApprovedByID
        ''' accept it, and these four are the ones the row class pairs with IsNull and SetNull
        ''' methods.
        ''' </summary>
        Private Sub InitClass()
            m_dcCreditID = New DataColumn(FieldNameCreditID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcCreditID.AllowDBNull = False
            Columns.Add(m_dcCreditID)

            m_dcCustomerID = New DataColumn(FieldNameCustomerID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcCustomerID.AllowDBNull = False
            Columns.Add(m_dcCustomerID)

            m_dcRequestedDate = New DataColumn(FieldNameRequestedDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            m_dcRequestedDate.AllowDBNull = False
            Columns.Add(m_dcRequestedDate)

            m_dcCustomerReference = New DataColumn(FieldNameCustomerReference, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcCustomerReference.AllowDBNull = False
            Columns.Add(m_dcCustomerReference)

            m_dcOrderID = New DataColumn(FieldNameOrderID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcOrderID.AllowDBNull = False
            Columns.Add(m_dcOrderID)

            m_dcCreditReasonID = New DataColumn(FieldNameCreditReasonID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            ' First nullable column. Its row getter turns a DBNull cast failure into a
            ' StrongTypingException.
            m_dcCreditReasonID.AllowDBNull = True
            Columns.Add(m_dcCreditReasonID)

            m_dcComment = New DataColumn(FieldNameComment, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcComment.AllowDBNull = False
            Columns.Add(m_dcComment)

            m_dcImported = New DataColumn(FieldNameImported, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcImported.AllowDBNull = False
            Columns.Add(m_dcImported)

            m_dcCompanyID = New DataColumn(FieldNameCompanyID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcCompanyID.AllowDBNull = True
            Columns.Add(m_dcCompanyID)

            m_dcCreditApproved = New DataColumn(FieldNameCreditApproved, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcCreditApproved.AllowDBNull = True
            Columns.Add(m_dcCreditApproved)

            m_dcApprovedByID = New DataColumn(FieldNameApprovedByID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcApprovedByID.AllowDBNull = True
            Columns.Add(m_dcApprovedByID)

        End Sub

        ''' <summary>
        ''' Returns a detached typed row that has the table's schema. Non-nullable columns start
        ''' without values, so they must be set before the row is passed to AddCreditsRow, or adding
        ''' it fails.
        ''' </summary>
        Public Function NewCreditsRow() As clsRalbetoDrCredits
            Return DirectCast(NewRow, clsRalbetoDrCredits)
        End Function

        ''' <summary>
        ''' Every row this table creates is a clsRalbetoDrCredits, which the DirectCasts on rows rely
        ''' on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder( _
                        ByVal builder As DataRowBuilder _
            ) As DataRow

            Return New clsRalbetoDrCredits(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row type it holds, for example when it creates typed row
        ''' arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrCredits)
        End Function

        ''' <summary>
        ''' The base handler runs first, so the untyped RowChanged subscribers are notified before
        ''' the typed ones. Checking the hidden event field skips building the argument object when
        ''' nobody is listening.
        ''' </summary>
        Protected Overrides Sub OnRowChanged( _
                        ByVal e As DataRowChangeEventArgs _
            )

            MyBase.OnRowChanged(e)
            If Not CreditsRowChangedEvent Is Nothing Then
                RaiseEvent CreditsRowChanged(Me, _
                        New clsRalbetoDtCreditsRowChangeEventArgs( _
                        DirectCast(e.Row, clsRalbetoDrCredits), e.Action))
            End If
        End Sub
        ''' <summary>
        ''' Raised before a change is committed to the row. The typed handler receives the same row
        ''' and action the base event reports.
        ''' </summary>
        Protected Overrides Sub OnRowChanging( _
                        ByVal e As DataRowChangeEventArgs _
            )

            MyBase.OnRowChanging(e)
            If Not CreditsRowChangingEvent Is Nothing Then
                RaiseEvent CreditsRowChanging(Me, _
                        New clsRalbetoDtCreditsRowChangeEventArgs( _
                        DirectCast(e.Row, clsRalbetoDrCredits), e.Action))
            End If

        End Sub

        ''' <summary>
        ''' Raised after a row is deleted. The row passed along is in the Deleted state, so its
        ''' current values can no longer be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted( _
                        ByVal e As DataRowChangeEventArgs _
            )

            MyBase.OnRowDeleted(e)
            If Not CreditsRowDeletedEvent Is Nothing Then
                RaiseEvent CreditsRowDeleted(Me, _
                        New clsRalbetoDtCreditsRowChangeEventArgs( _
                        DirectCast(e.Row, clsRalbetoDrCredits), e.Action))
            End If
        End Sub
        ''' <summary>
        ''' Raised before deletion, while the row's values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting( _
                        ByVal e As DataRowChangeEventArgs _
            )

            MyBase.OnRowDeleting(e)
            If Not CreditsRowDeletingEvent Is Nothing Then
                RaiseEvent CreditsRowDeleting(Me, New clsRalbetoDtCreditsRowChangeEventArgs( _
                        DirectCast(e.Row, clsRalbetoDrCredits), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once instead of only marking it
        ''' Deleted. Afterwards the row is detached and no longer counted.
        ''' </summary>
        Public Sub RemoveCreditsRow( _
                        ByVal row As clsRalbetoDrCredits _
            )
            Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by all four typed row events.
        ''' </summary>
        Public Delegate Sub CreditsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtCreditsRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' A typed row for one credit record. Its properties convert the stored objects to .NET types,
    ''' using the column objects held by its table.
    ''' </summary>
    Friend Class clsRalbetoDrCredits
        Inherits DataRow

        ''' <summary>
        ''' The owning typed table, captured once at construction so each property can reach its
        ''' column fields.
        ''' </summary>
        Private m_dtCredits As clsRalbetoDtCredits

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' This cast succeeds because rows are only built through the table's
            ' NewRowFromBuilder.
            m_dtCredits = DirectCast(Table, clsRalbetoDtCredits)
        End Sub

#Region "Column Properties"

        Public Property CreditID() As Integer
            Get
                ' The required columns have no DBNull handling. Reading one before it is set, for
                ' example on a fresh row from NewCreditsRow, makes CInt throw InvalidCastException
                ' directly.
                Return CInt(Me(m_dtCredits.CreditIDColumn))
            End Get
            Set(ByVal value As Integer)
                Me(m_dtCredits.CreditIDColumn) = value
            End Set
        End Property

        Public Property CustomerID() As Integer
            Get
                Return CInt(Me(m_dtCredits.CustomerIDColumn))
            End Get
            Set(ByVal value As Integer)
                Me(m_dtCredits.CustomerIDColumn) = value
            End Set
        End Property

        Public Property RequestedDate() As Date
            Get
                Return CDate(Me(m_dtCredits.RequestedDateColumn))
            End Get
            Set(ByVal value As Date)
                Me(m_dtCredits.RequestedDateColumn) = value
            End Set
        End Property

        Public Property CustomerReference() As String
            Get
                Return CStr(Me(m_dtCredits.CustomerReferenceColumn))
            End Get
            Set(ByVal value As String)
                Me(m_dtCredits.CustomerReferenceColumn) = value
            End Set
        End Property

        Public Property OrderID() As Integer
            Get
                Return CInt(Me(m_dtCredits.OrderIDColumn))
            End Get
            Set(ByVal value As Integer)
                Me(m_dtCredits.OrderIDColumn) = value
            End Set
        End Property

        Public Property CreditReasonID() As Integer
            Get
                Try
                    ' Reading a DBNull value makes CInt throw. The catch rethrows that as a
                    ' StrongTypingException with the original as its inner exception, so callers
                    ' should check IsCreditReasonIDNull first.
                    Return CInt(Me(m_dtCredits.CreditReasonIDColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CreditReasonID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(m_dtCredits.CreditReasonIDColumn) = value
            End Set
        End Property

        Public Function IsCreditReasonIDNull() As Boolean
            ' True when the column holds DBNull, which is the state in which the getter throws.
            Return IsNull(m_dtCredits.CreditReasonIDColumn)
        End Function

        Public Sub SetCreditReasonIDNull()
            ' Assigning DBNull is the only way to clear this column, because the setter takes a
            ' non-nullable Integer.
            Me(m_dtCredits.CreditReasonIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Comment is a required string. AllowDBNull is False for it, so an empty string is the
        ''' only way to store nothing.
        ''' </summary>
        Public Property Comment() As String
            Get
                Return CStr(Me(m_dtCredits.CommentColumn))
            End Get
            Set(ByVal value As String)
                Me(m_dtCredits.CommentColumn) = value
            End Set
        End Property

        Public Property Imported() As Boolean
            Get
                Return CBool(Me(m_dtCredits.ImportedColumn))
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtCredits.ImportedColumn) = value
            End Set
        End Property

        Public Property CompanyID() As Integer
            Get
                Try
                    ' Same DBNull-to-StrongTypingException translation as CreditReasonID.
                    Return CInt(Me(m_dtCredits.CompanyIDColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CompanyID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(m_dtCredits.CompanyIDColumn) = value
            End Set
        End Property

        Public Function IsCompanyIDNull() As Boolean
            Return IsNull(m_dtCredits.CompanyIDColumn)
        End Function

        Public Sub SetCompanyIDNull()
            Me(m_dtCredits.CompanyIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Effectively three states: True, False, or DBNull when no approval value has been
        ''' recorded. Use IsCreditApprovedNull to tell the last state apart before reading.
        ''' </summary>
        Public Property CreditApproved() As Boolean
            Get
                Try
                    Return CBool(Me(m_dtCredits.CreditApprovedColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CreditApproved' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtCredits.CreditApprovedColumn) = value
            End Set
        End Property

        Public Function IsCreditApprovedNull() As Boolean
            Return IsNull(m_dtCredits.CreditApprovedColumn)
        End Function

        Public Sub SetCreditApprovedNull()
            Me(m_dtCredits.CreditApprovedColumn) = System.Convert.DBNull
        End Sub

        Public Property ApprovedByID() As Integer
            Get
                Try
                    ' Same DBNull-to-StrongTypingException translation as CreditReasonID.
                    Return CInt(Me(m_dtCredits.ApprovedByIDColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ApprovedByID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(m_dtCredits.ApprovedByIDColumn) = value
            End Set
        End Property

        Public Function IsApprovedByIDNull() As Boolean
            Return IsNull(m_dtCredits.ApprovedByIDColumn)
        End Function

        Public Sub SetApprovedByIDNull()
            ' Clears the value by storing DBNull, making IsApprovedByIDNull return True.
            Me(m_dtCredits.ApprovedByIDColumn) = System.Convert.DBNull
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Immutable carrier for the typed row events. It pairs the affected row with the DataRowAction
    ''' the base event reported.
    ''' </summary>
    Friend Class clsRalbetoDtCreditsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrCredits
        Private eventAction As DataRowAction

        Public Sub New( _
                        ByVal row As clsRalbetoDrCredits, _
                        ByVal action As DataRowAction _
            )

            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrCredits
            Get
                Return eventRow
            End Get
        End Property

        ''' <summary>
        ''' The base action, such as Add, Change or Delete, which tells handlers why the event
        ''' fired.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property

    End Class

End Class
