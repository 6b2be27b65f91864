' Defines a strongly typed in-memory table of company records and the row class that goes with it.
' The table builds a fixed schema of identity, contact, active-flag and weight-band price columns,
' and the row exposes each column as a typed property. Rows come from the table itself: NewRow
' asks NewRowFromBuilder for the row class, and the row's constructor caches the owning table so
' every property can reach its DataColumn. Reads of nullable columns turn a DBNull cast failure
' into a StrongTypingException, so callers test the matching Is...Null function first. Row edits
' and deletions pass through the table's overridden hooks, which run the base DataTable logic and
' then raise typed events carrying the row already cast to the row class.
Imports PlantControlSystemManager.clsDbConnection.DatabaseColumns

Partial Friend NotInheritable Class clsDbHideCompany

    Partial Friend Class clsDtHideCompany
        Inherits TypedTableBase(Of clsDrHideCompany)

        ''' <summary>
        ''' Builds the schema in one pass, and the Columns.Add order fixes each column's ordinal. ID
        ''' is 0, Code 1 and Name 2, the eleven optional text fields take 3 to 13, Active is 14, and
        ''' the weight columns run from 15 to Weight10Price at 42, for 43 columns in all. Anything
        ''' that reads rows by ordinal index depends on this sequence, so new columns are best added
        ''' at the end. Each column is mapped as an XML element.
        ''' </summary>
        Private Sub InitClass()
            ' The key column is Long and rejects DBNull, and it has no default value. A new row
            ' must therefore be given an ID before it can be added to Rows, or the add throws.
            m_dcfldHideCompanyID = New DataColumn(FieldNamefldHideCompanyID, GetType(Long), Nothing, MappingType.Element)
            m_dcfldHideCompanyID.AllowDBNull = False
            Columns.Add(m_dcfldHideCompanyID)

            ' Code and Name are also required. Together with ID and Active they are the only
            ' columns that reject DBNull, which is why their row properties have no Is...Null or
            ' Set...Null pair and no StrongTypingException wrapper.
            m_dcfldHideCompanyCode = New DataColumn(FieldNamefldHideCompanyCode, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyCode.AllowDBNull = False
            Columns.Add(m_dcfldHideCompanyCode)

            m_dcfldHideCompanyName = New DataColumn(FieldNamefldHideCompanyName, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyName.AllowDBNull = False
            Columns.Add(m_dcfldHideCompanyName)

            ' From here to Contact2 every text column accepts DBNull. No DefaultValue is set, so a
            ' freshly created row holds DBNull in each of them until a value is assigned.
            m_dcfldHideCompanyAddress = New DataColumn(FieldNamefldHideCompanyAddress, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyAddress.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyAddress)

            m_dcfldHideCompanyCity = New DataColumn(FieldNamefldHideCompanyCity, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyCity.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyCity)

            m_dcfldHideCompanyState = New DataColumn(FieldNamefldHideCompanyState, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyState.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyState)

            m_dcfldHideCompanyPostcode = New DataColumn(FieldNamefldHideCompanyPostcode, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyPostcode.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyPostcode)

            m_dcfldHideCompanyTel = New DataColumn(FieldNamefldHideCompanyTel, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyTel.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyTel)

            m_dcfldHideCompanyFax = New DataColumn(FieldNamefldHideCompanyFax, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyFax.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyFax)

            m_dcfldHideCompanyEmail = New DataColumn(FieldNamefldHideCompanyEmail, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyEmail.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyEmail)

            m_dcfldHideCompanyWeb = New DataColumn(FieldNamefldHideCompanyWeb, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeb.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeb)

            m_dcfldHideCompanyABN = New DataColumn(FieldNamefldHideCompanyABN, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyABN.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyABN)

            m_dcfldHideCompanyContact1 = New DataColumn(FieldNamefldHideCompanyContact1, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyContact1.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyContact1)

            m_dcfldHideCompanyContact2 = New DataColumn(FieldNamefldHideCompanyContact2, GetType(String), Nothing, MappingType.Element)
            m_dcfldHideCompanyContact2.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyContact2)

            ' Active is a required Boolean with no default. A new row must set it explicitly
            ' before being added, because the column's default is DBNull and DBNull is not allowed
            ' here.
            m_dcfldHideCompanyActive = New DataColumn(FieldNamefldHideCompanyActive, GetType(Boolean), Nothing, MappingType.Element)
            m_dcfldHideCompanyActive.AllowDBNull = False
            Columns.Add(m_dcfldHideCompanyActive)

            ' Weight bands start here, all Decimal and nullable. Band 1 has only a minimum and a
            ' price, bands 2 to 9 each add a maximum between them, and band 10 again has only a
            ' minimum and a price. That gives 2 + 8×3 + 2 = 28 weight columns, at ordinals 15 to
            ' 42.
            m_dcfldHideCompanyWeight1Min = New DataColumn(FieldNamefldHideCompanyWeight1Min, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight1Min.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight1Min)
            m_dcfldHideCompanyWeight1Price = New DataColumn(FieldNamefldHideCompanyWeight1Price, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight1Price.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight1Price)

            ' Band 2 introduces the Min, Max, Price triple that repeats unchanged through band 9,
            ' always added in that order. Band n, for n from 2 to 9, therefore starts at ordinal
            ' 17 + 3×(n−2); band 5, for example, starts at 26.
            m_dcfldHideCompanyWeight2Min = New DataColumn(FieldNamefldHideCompanyWeight2Min, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight2Min.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight2Min)
            m_dcfldHideCompanyWeight2Max = New DataColumn(FieldNamefldHideCompanyWeight2Max, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight2Max.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight2Max)
            m_dcfldHideCompanyWeight2Price = New DataColumn(FieldNamefldHideCompanyWeight2Price, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight2Price.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight2Price)

            m_dcfldHideCompanyWeight3Min = New DataColumn(FieldNamefldHideCompanyWeight3Min, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight3Min.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight3Min)
            m_dcfldHideCompanyWeight3Max = New DataColumn(FieldNamefldHideCompanyWeight3Max, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight3Max.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight3Max)
            m_dcfldHideCompanyWeight3Price = New DataColumn(FieldNamefldHideCompanyWeight3Price, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight3Price.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight3Price)

            m_dcfldHideCompanyWeight4Min = New DataColumn(FieldNamefldHideCompanyWeight4Min, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight4Min.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight4Min)
            m_dcfldHideCompanyWeight4Max = New DataColumn(FieldNamefldHideCompanyWeight4Max, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight4Max.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight4Max)
            m_dcfldHideCompanyWeight4Price = New DataColumn(FieldNamefldHideCompanyWeight4Price, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight4Price.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight4Price)

            m_dcfldHideCompanyWeight5Min = New DataColumn(FieldNamefldHideCompanyWeight5Min, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight5Min.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight5Min)
            m_dcfldHideCompanyWeight5Max = New DataColumn(FieldNamefldHideCompanyWeight5Max, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight5Max.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight5Max)
            m_dcfldHideCompanyWeight5Price = New DataColumn(FieldNamefldHideCompanyWeight5Price, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight5Price.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight5Price)

            m_dcfldHideCompanyWeight6Min = New DataColumn(FieldNamefldHideCompanyWeight6Min, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight6Min.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight6Min)
            m_dcfldHideCompanyWeight6Max = New DataColumn(FieldNamefldHideCompanyWeight6Max, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight6Max.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight6Max)
            m_dcfldHideCompanyWeight6Price = New DataColumn(FieldNamefldHideCompanyWeight6Price, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight6Price.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight6Price)

            m_dcfldHideCompanyWeight7Min = New DataColumn(FieldNamefldHideCompanyWeight7Min, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight7Min.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight7Min)
            m_dcfldHideCompanyWeight7Max = New DataColumn(FieldNamefldHideCompanyWeight7Max, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight7Max.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight7Max)
            m_dcfldHideCompanyWeight7Price = New DataColumn(FieldNamefldHideCompanyWeight7Price, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight7Price.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight7Price)


            m_dcfldHideCompanyWeight8Min = New DataColumn(FieldNamefldHideCompanyWeight8Min, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight8Min.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight8Min)
            m_dcfldHideCompanyWeight8Max = New DataColumn(FieldNamefldHideCompanyWeight8Max, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight8Max.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight8Max)
            m_dcfldHideCompanyWeight8Price = New DataColumn(FieldNamefldHideCompanyWeight8Price, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight8Price.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight8Price)

            m_dcfldHideCompanyWeight9Min = New DataColumn(FieldNamefldHideCompanyWeight9Min, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight9Min.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight9Min)
            m_dcfldHideCompanyWeight9Max = New DataColumn(FieldNamefldHideCompanyWeight9Max, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight9Max.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight9Max)
            m_dcfldHideCompanyWeight9Price = New DataColumn(FieldNamefldHideCompanyWeight9Price, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight9Price.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight9Price)

            ' The final band has no maximum column, so Weight10Price sits directly after
            ' Weight10Min, at ordinals 41 and 42.
            m_dcfldHideCompanyWeight10Min = New DataColumn(FieldNamefldHideCompanyWeight10Min, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight10Min.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight10Min)
            m_dcfldHideCompanyWeight10Price = New DataColumn(FieldNamefldHideCompanyWeight10Price, GetType(Decimal), Nothing, MappingType.Element)
            m_dcfldHideCompanyWeight10Price.AllowDBNull = True
            Columns.Add(m_dcfldHideCompanyWeight10Price)
        End Sub

        ''' <summary>
        ''' Returns a detached row of the typed class. NewRow reaches NewRowFromBuilder below, which
        ''' only builds clsDrHideCompany, so the cast cannot fail. The row is not part of Rows until
        ''' it is added, and the required ID, Code, Name and Active columns hold DBNull until they
        ''' are set.
        ''' </summary>
        Public Overloads Function NewHideCompanyRow() As clsDrHideCompany
            Return CType(NewRow, clsDrHideCompany)
        End Function

        ''' <summary>
        ''' DataTable calls this whenever it materialises a row, both for NewRow and when rows are
        ''' loaded or merged. Every row held by this table is therefore a clsDrHideCompany.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrHideCompany(builder)
        End Function

        ''' <summary>
        ''' Reports the row class to the DataTable base, which uses it when it has to create arrays
        ''' of rows, so those arrays are typed as clsDrHideCompany.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrHideCompany)
        End Function

        ''' <summary>
        ''' Runs the base handler first, so the standard RowChanged event fires before the typed
        ''' HideCompanyRowChanged event. The cast of e.Row holds because NewRowFromBuilder only
        ''' creates clsDrHideCompany rows. Setting a property on an attached row outside BeginEdit
        ''' arrives here with action Change.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent HideCompanyRowChanged(Me, New clsDtHideCompanyRowChangeEventArgs(CType(e.Row, clsDrHideCompany), e.Action))
        End Sub

        ''' <summary>
        ''' Fires before a change is committed to the row, with the base RowChanging event raised
        ''' first. An exception thrown from either handler propagates and aborts the change, and one
        ''' thrown from the plain event means the typed event is never raised.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent HideCompanyRowChanging(Me, New clsDtHideCompanyRowChangeEventArgs(CType(e.Row, clsDrHideCompany), e.Action))
        End Sub

        ''' <summary>
        ''' Raised after Delete has marked the row Deleted. Reading the row's current values at this
        ''' point throws DeletedRowInaccessibleException, so handlers use the Original version or
        ''' only the row reference.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent HideCompanyRowDeleted(Me, New clsDtHideCompanyRowChangeEventArgs(CType(e.Row, clsDrHideCompany), e.Action))
        End Sub

        ''' <summary>
        ''' Raised before a row is marked Deleted, while its current values are still readable. As
        ''' with the other hooks, the typed event follows the base event.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent HideCompanyRowDeleting(Me, New clsDtHideCompanyRowChangeEventArgs(CType(e.Row, clsDrHideCompany), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection entirely instead of marking it Deleted.
        ''' A data adapter update therefore issues no delete for it, so use the row's Delete method
        ''' when the database record must also go.
        ''' </summary>
        Public Sub RemoveHideCompanyRow(ByVal row As clsDrHideCompany)
            Rows.Remove(row)
        End Sub
        ''' <summary>
        ''' Signature for handlers of the typed row events. The arguments type is the one the four
        ''' On... overrides above construct, carrying the row already cast together with its
        ''' DataRowAction.
        ''' </summary>
        Public Delegate Sub HideCompanyRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtHideCompanyRowChangeEventArgs)
    End Class

    Partial Friend Class clsDrHideCompany
        Inherits DataRow

        ''' <summary>
        ''' Cached reference to the owning typed table, set once in the constructor. Every property
        ''' uses it to find its DataColumn, so a row always reads through the schema of the table
        ''' that created it.
        ''' </summary>
        Private m_dtHideCompany As clsDtHideCompany

        ''' <summary>
        ''' Friend so that only code in this assembly can construct rows; the normal path is the
        ''' table's NewRowFromBuilder. The base constructor has already attached the row to its
        ''' table, so the cast of Table to clsDtHideCompany is valid at this point.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtHideCompany = CType(Table, clsDtHideCompany)
        End Sub

        Public Property fldHideCompanyID() As Long
            Get
                ' ID is required, so there is no DBNull guard. On a detached new row that has not
                ' been given an ID, the cast of DBNull throws InvalidCastException directly rather
                ' than StrongTypingException.
                Return CType(Me(m_dtHideCompany.fldHideCompanyIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                ' Assigning through the indexer converts the value to the column's Long type. For
                ' an attached row it also raises the table's changing and changed events, so the
                ' typed handlers run.
                Me(m_dtHideCompany.fldHideCompanyIDColumn) = value
            End Set
        End Property

        Public Property fldHideCompanyCode() As String
            Get
                ' Same unguarded read as the ID. Once the row is in the table, Code never holds
                ' DBNull, because the column rejects it.
                Return CType(Me(m_dtHideCompany.fldHideCompanyCodeColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtHideCompany.fldHideCompanyCodeColumn) = value
            End Set
        End Property

        Public Property fldHideCompanyName() As String
            Get
                Return CType(Me(m_dtHideCompany.fldHideCompanyNameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(m_dtHideCompany.fldHideCompanyNameColumn) = value
            End Set
        End Property

        Public Property fldHideCompanyAddress() As String
            Get
                ' Nullable text columns follow one pattern down to Contact2. The getter casts the
                ' stored object, and when that object is DBNull the resulting InvalidCastException
                ' is wrapped in a StrongTypingException naming the column. Callers test
                ' IsfldHideCompanyAddressNull first rather than catching the exception.
                Try
                    Return CType(Me(m_dtHideCompany.fldHideCompanyAddressColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyAddress' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                ' Assigning a string stores it in the current version of the column. To store
                ' DBNull, use SetfldHideCompanyAddressNull.
                Me(m_dtHideCompany.fldHideCompanyAddressColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyAddressNull() As Boolean
            ' IsNull checks the row's default version of this column. It returns True for a new
            ' row that never had Address assigned, as well as after SetfldHideCompanyAddressNull.
            Return IsNull(m_dtHideCompany.fldHideCompanyAddressColumn)
        End Function

        Public Sub SetfldHideCompanyAddressNull()
            ' Convert.DBNull is DBNull.Value. After this call, the getter above throws
            ' StrongTypingException until a string is assigned again.
            Me(m_dtHideCompany.fldHideCompanyAddressColumn) = Convert.DBNull
        End Sub

        Public Property fldHideCompanyCity() As String
            Get
                Try
                    Return CType(Me(m_dtHideCompany.fldHideCompanyCityColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyCity' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtHideCompany.fldHideCompanyCityColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyCityNull() As Boolean
            Return IsNull(m_dtHideCompany.fldHideCompanyCityColumn)
        End Function

        Public Sub SetfldHideCompanyCityNull()
            Me(m_dtHideCompany.fldHideCompanyCityColumn) = Convert.DBNull
        End Sub

        Public Property fldHideCompanyState() As String
            Get
                Try
                    Return CType(Me(m_dtHideCompany.fldHideCompanyStateColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyState' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtHideCompany.fldHideCompanyStateColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyStateNull() As Boolean
            Return IsNull(m_dtHideCompany.fldHideCompanyStateColumn)
        End Function

        Public Sub SetfldHideCompanyStateNull()
            Me(m_dtHideCompany.fldHideCompanyStateColumn) = Convert.DBNull
        End Sub

        Public Property fldHideCompanyPostcode() As String
            Get
                Try
                    Return CType(Me(m_dtHideCompany.fldHideCompanyPostcodeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyPostcode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtHideCompany.fldHideCompanyPostcodeColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyPostcodeNull() As Boolean
            Return IsNull(m_dtHideCompany.fldHideCompanyPostcodeColumn)
        End Function

        Public Sub SetfldHideCompanyPostcodeNull()
            Me(m_dtHideCompany.fldHideCompanyPostcodeColumn) = Convert.DBNull
        End Sub

        Public Property fldHideCompanyTel() As String
            Get
                Try
                    Return CType(Me(m_dtHideCompany.fldHideCompanyTelColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyTel' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtHideCompany.fldHideCompanyTelColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyTelNull() As Boolean
            Return IsNull(m_dtHideCompany.fldHideCompanyTelColumn)
        End Function

        Public Sub SetfldHideCompanyTelNull()
            Me(m_dtHideCompany.fldHideCompanyTelColumn) = Convert.DBNull
        End Sub

        Public Property fldHideCompanyFax() As String
            Get
                Try
                    Return CType(Me(m_dtHideCompany.fldHideCompanyFaxColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyFax' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtHideCompany.fldHideCompanyFaxColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyFaxNull() As Boolean
            Return IsNull(m_dtHideCompany.fldHideCompanyFaxColumn)
        End Function

        Public Sub SetfldHideCompanyFaxNull()
            Me(m_dtHideCompany.fldHideCompanyFaxColumn) = Convert.DBNull
        End Sub

        Public Property fldHideCompanyEmail() As String
            Get
                Try
                    Return CType(Me(m_dtHideCompany.fldHideCompanyEmailColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyEmail' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtHideCompany.fldHideCompanyEmailColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyEmailNull() As Boolean
            Return IsNull(m_dtHideCompany.fldHideCompanyEmailColumn)
        End Function

        Public Sub SetfldHideCompanyEmailNull()
            Me(m_dtHideCompany.fldHideCompanyEmailColumn) = Convert.DBNull
        End Sub

        Public Property fldHideCompanyWeb() As String
            Get
                Try
                    Return CType(Me(m_dtHideCompany.fldHideCompanyWebColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyWeb' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtHideCompany.fldHideCompanyWebColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyWebNull() As Boolean
            Return IsNull(m_dtHideCompany.fldHideCompanyWebColumn)
        End Function

        Public Sub SetfldHideCompanyWebNull()
            Me(m_dtHideCompany.fldHideCompanyWebColumn) = Convert.DBNull
        End Sub

        Public Property fldHideCompanyABN() As String
            Get
                Try
                    Return CType(Me(m_dtHideCompany.fldHideCompanyABNColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyABN' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtHideCompany.fldHideCompanyABNColumn) = value
            End Set
        End Property

        Public Function IsfldHideCompanyABNNull() As Boolean
            Return IsNull(m_dtHideCompany.fldHideCompanyABNColumn)
        End Function

        Public Sub SetfldHideCompanyABNNull()
            Me(m_dtHideCompany.fldHideCompanyABNColumn) = Convert.DBNull
        End Sub

        ''' <summary>
        ''' Contact1 and Contact2 are two independent nullable text columns. Nothing here ties one
        ''' to the other, so either may hold DBNull while the other holds a value.
        ''' </summary>
        Public Property fldHideCompanyContact1() As String
            Get
                Try
                    Return CType(Me(m_dtHideCompany.fldHideCompanyContact1Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyContact1' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtHideCompany.fldHideCompanyContact1Column) = value
            End Set
        End Property

        Public Function IsfldHideCompanyContact1Null() As Boolean
            Return IsNull(m_dtHideCompany.fldHideCompanyContact1Column)
        End Function

        Public Sub SetfldHideCompanyContact1Null()
            Me(m_dtHideCompany.fldHideCompanyContact1Column) = Convert.DBNull
        End Sub

        Public Property fldHideCompanyContact2() As String
            Get
                Try
                    Return CType(Me(m_dtHideCompany.fldHideCompanyContact2Column), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyContact2' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(m_dtHideCompany.fldHideCompanyContact2Column) = value
            End Set
        End Property

        Public Function IsfldHideCompanyContact2Null() As Boolean
            Return IsNull(m_dtHideCompany.fldHideCompanyContact2Column)
        End Function

        Public Sub SetfldHideCompanyContact2Null()
            Me(m_dtHideCompany.fldHideCompanyContact2Column) = Convert.DBNull
        End Sub

        Public Property fldHideCompanyActive() As Boolean
            Get
                ' Active is read without a DBNull guard, like the other required columns. On a new
                ' row where it was never assigned, this throws InvalidCastException, so set it
                ' before reading it or adding the row.
                Return CType(Me(m_dtHideCompany.fldHideCompanyActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(m_dtHideCompany.fldHideCompanyActiveColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Weight properties are Decimal and follow the nullable pattern. The Try only matters when
        ''' the column holds DBNull, because the column type already ensures any stored value is a
        ''' Decimal.
        ''' </summary>
        Public Property fldHideCompanyWeight1Min() As Decimal
            Get
                Try
                    Return CType(Me(m_dtHideCompany.fldHideCompanyWeight1MinColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyWeight1Min' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' No range or ordering check is done at this level. Any Decimal, including zero or
                ' a negative number, is stored as given.
                Me(m_dtHideCompany.fldHideCompanyWeight1MinColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' With Weight1Min set to DBNull, this returns True, and reading fldHideCompanyWeight1Min
        ''' throws StrongTypingException.
        ''' </summary>
        Public Function IsfldHideCompanyWeight1MinNull() As Boolean
            Return IsNull(m_dtHideCompany.fldHideCompanyWeight1MinColumn)
        End Function

        Public Sub SetfldHideCompanyWeight1MinNull()
            Me(m_dtHideCompany.fldHideCompanyWeight1MinColumn) = Convert.DBNull
        End Sub

        Public Property fldHideCompanyWeight1Price() As Decimal
            Get
                Try
                    ' Weight1Price accepts DBNull independently of Weight1Min, so either can hold
                    ' DBNull while the other holds a value. The minimum and the price each need
                    ' their own null check before being read.
                    Return CType(Me(m_dtHideCompany.fldHideCompanyWeight1PriceColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldHideCompanyWeight1Price' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(m_dtHideCompany.fldHideCompanyWeight1PriceColumn) = value
            End Set
        End Property

    End Class

End Class
