' Defines a strongly typed DataTable of price-break rows, the row class that wraps each record,
' and the event-argument class its row events carry. The table builds its twelve columns in
' InitClass and caches each column in a field. InitVars looks those fields up again by name, so a
' Clone can rebind them to its own columns. Every row the table creates comes from
' NewRowFromBuilder, so each row can cast its Table to the typed table once and read its columns
' through it. The four row-event overrides wrap the base DataRowChangeEventArgs in the typed
' argument class before raising the typed events.
Partial Friend NotInheritable Class clsDbPosPriceBreak

    Partial Friend Class clsDtPosPriceBreak
        Inherits TypedTableBase(Of clsDrPosPriceBreak)

        ''' <summary>
        ''' Signature shared by the typed row events: the sender is the table, and the arguments
        ''' carry the typed row and the DataRowAction that triggered the event.
        ''' </summary>
        Public Delegate Sub PosPriceBreakRowChangeEventHandler(ByVal sender As Object, _
            ByVal e As clsDtPosPriceBreakRowChangeEventArgs)

        ''' <summary>
        ''' Adds a row built earlier, normally from NewPosPriceBreakRow; DataRowCollection.Add
        ''' throws if the row already belongs to a table, and Rows.Add enforces the AllowDBNull
        ''' rules set in InitClass.
        ''' </summary>
        Public Overloads Sub AddPosPriceBreakRow(ByVal row As clsDrPosPriceBreak)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds, fills and attaches a row in one call and returns it; every nullable integer and
        ''' date column receives a concrete value here, so to leave one null, use
        ''' NewPosPriceBreakRow and the SetXxxNull methods instead.
        ''' </summary>
        Public Overloads Function AddPosPriceBreakRow(ByVal PriceBreakID As System.Guid, ByVal Name As String, ByVal CategoryID As Integer, _
                ByVal TypeID As Integer, ByVal LocationID As Integer, ByVal Grade As String, ByVal Package As String, ByVal ShelfSize As Integer, ByVal StartDate As Date, _
                ByVal EndDate As Date, ByVal AvailableDays As String, ByVal Active As Boolean) As clsDrPosPriceBreak
            Dim rowdtPosPriceBreak As clsDrPosPriceBreak = CType(Me.NewRow, clsDrPosPriceBreak)
            ' The array position must match the column ordinal created in InitClass (PriceBreakID
            ' at 0 through Active at 11), because ItemArray assigns values by position rather than
            ' by name; reordering either side would put values in the wrong columns or fail the
            ' type conversion.
            Dim columnValuesArray() As Object = New Object() {PriceBreakID, Name, CategoryID, TypeID, LocationID, Grade, Package, ShelfSize, _
                StartDate, EndDate, AvailableDays, Active}
            ' Assigning ItemArray before Rows.Add sets the values while the row is still detached,
            ' so the row enters the table already complete.
            rowdtPosPriceBreak.ItemArray = columnValuesArray
            Me.Rows.Add(rowdtPosPriceBreak)
            Return rowdtPosPriceBreak
        End Function

        ''' <summary>
        ''' MyBase.Clone copies the schema but not the data, through CreateInstance, so the result
        ''' can be cast to the typed table. InitVars then points the cached column fields at the
        ''' clone's own columns; without it the clone's fields would be unset.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtPosPriceBreak = CType(MyBase.Clone, clsDtPosPriceBreak)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base class calls this wherever it needs a fresh instance, Clone included, so the
        ''' cast in Clone succeeds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosPriceBreak
        End Function

        ''' <summary>
        ''' Resolves each cached column by name from the existing Columns collection rather than
        ''' creating it, so it only works after the columns exist. A name not present in the
        ''' collection leaves its field as Nothing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcPriceBreakID = Me.Columns(clsDbPosPriceBreak.FieldNamePriceBreakID)
            m_dcName = Me.Columns(clsDbPosPriceBreak.FieldNameName)
            m_dcCategoryID = Me.Columns(clsDbPosPriceBreak.FieldNameCategoryID)
            m_dcTypeID = Me.Columns(clsDbPosPriceBreak.FieldNameTypeID)
            m_dcLocationID = Me.Columns(clsDbPosPriceBreak.FieldNameLocationID)
            m_dcGrade = Me.Columns(clsDbPosPriceBreak.FieldNameGrade)
            m_dcPackage = Me.Columns(clsDbPosPriceBreak.FieldNamePackage)
            m_dcShelfSize = Me.Columns(clsDbPosPriceBreak.FieldNameShelfSize)
            m_dcStartDate = Me.Columns(clsDbPosPriceBreak.FieldNameStartDate)
            m_dcEndDate = Me.Columns(clsDbPosPriceBreak.FieldNameEndDate)
            m_dcAvailableDays = Me.Columns(clsDbPosPriceBreak.FieldNameAvailableDays)
            m_dcActive = Me.Columns(clsDbPosPriceBreak.FieldNameActive)
        End Sub

        ''' <summary>
        ''' Creates the schema; the order of the Columns.Add calls fixes each column's ordinal, and
        ''' so the order the values array in AddPosPriceBreakRow depends on. MappingType.Element
        ''' makes each column serialize as an XML element. PriceBreakID, Name, AvailableDays and
        ''' Active reject DBNull; the other eight allow it and each has an IsXxxNull/SetXxxNull pair
        ''' on the row.
        ''' </summary>
        Private Sub InitClass()
            m_dcPriceBreakID = New DataColumn(clsDbPosPriceBreak.FieldNamePriceBreakID, GetType(System.Guid), _
                Nothing, System.Data.MappingType.Element)
            ' A row whose PriceBreakID is DBNull is refused when it is added or its value is set,
            ' so the Guid getter normally reads a real Guid.
            m_dcPriceBreakID.AllowDBNull = False
            Me.Columns.Add(m_dcPriceBreakID)

            m_dcName = New DataColumn(clsDbPosPriceBreak.FieldNameName, GetType(String), Nothing, _
                System.Data.MappingType.Element)
            m_dcName.AllowDBNull = False
            Me.Columns.Add(m_dcName)

            m_dcCategoryID = New DataColumn(clsDbPosPriceBreak.FieldNameCategoryID, GetType(Integer), _
                Nothing, System.Data.MappingType.Element)
            m_dcCategoryID.AllowDBNull = True
            Me.Columns.Add(m_dcCategoryID)

            m_dcTypeID = New DataColumn(clsDbPosPriceBreak.FieldNameTypeID, GetType(Integer), _
                Nothing, System.Data.MappingType.Element)
            m_dcTypeID.AllowDBNull = True
            Me.Columns.Add(m_dcTypeID)

            m_dcLocationID = New DataColumn(clsDbPosPriceBreak.FieldNameLocationID, GetType(Integer), _
                Nothing, System.Data.MappingType.Element)
            m_dcLocationID.AllowDBNull = True
            Me.Columns.Add(m_dcLocationID)

            m_dcGrade = New DataColumn(clsDbPosPriceBreak.FieldNameGrade, GetType(String), _
                Nothing, System.Data.MappingType.Element)
            m_dcGrade.AllowDBNull = True
            Me.Columns.Add(m_dcGrade)

            m_dcPackage = New DataColumn(clsDbPosPriceBreak.FieldNamePackage, GetType(String), _
                Nothing, System.Data.MappingType.Element)
            m_dcPackage.AllowDBNull = True
            Me.Columns.Add(m_dcPackage)

            m_dcShelfSize = New DataColumn(clsDbPosPriceBreak.FieldNameShelfSize, GetType(Integer), _
                Nothing, System.Data.MappingType.Element)
            m_dcShelfSize.AllowDBNull = True
            Me.Columns.Add(m_dcShelfSize)

            m_dcStartDate = New DataColumn(clsDbPosPriceBreak.FieldNameStartDate, GetType(Date), _
                Nothing, System.Data.MappingType.Element)
            m_dcStartDate.AllowDBNull = True
            Me.Columns.Add(m_dcStartDate)

            m_dcEndDate = New DataColumn(clsDbPosPriceBreak.FieldNameEndDate, GetType(Date), _
                Nothing, System.Data.MappingType.Element)
            m_dcEndDate.AllowDBNull = True
            Me.Columns.Add(m_dcEndDate)

            m_dcAvailableDays = New DataColumn(clsDbPosPriceBreak.FieldNameAvailableDays, GetType(String), _
                Nothing, System.Data.MappingType.Element)
            ' AvailableDays and Active are required, so their getters below cast directly without
            ' a StrongTypingException wrapper.
            m_dcAvailableDays.AllowDBNull = False
            Me.Columns.Add(m_dcAvailableDays)

            m_dcActive = New DataColumn(clsDbPosPriceBreak.FieldNameActive, GetType(Boolean), _
                Nothing, System.Data.MappingType.Element)
            m_dcActive.AllowDBNull = False
            Me.Columns.Add(m_dcActive)
        End Sub

        ''' <summary>
        ''' Returns a detached row whose columns hold their defaults; it joins the table only after
        ''' AddPosPriceBreakRow(row).
        ''' </summary>
        Public Function NewPosPriceBreakRow() As clsDrPosPriceBreak
            Return CType(MyBase.NewRow, clsDrPosPriceBreak)
        End Function

        ''' <summary>
        ''' Row factory used by the base NewRow, so every row this table makes is a
        ''' clsDrPosPriceBreak, which the casts in NewPosPriceBreakRow and the event overrides rely
        ''' on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPosPriceBreak(builder)
        End Function

        ''' <summary>
        ''' Tells the base DataTable which row type it produces, so code that builds typed row
        ''' collections gets clsDrPosPriceBreak.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPosPriceBreak)
        End Function

        ''' <summary>
        ''' The base call runs first, so untyped RowChanged handlers see the change before typed
        ''' ones. The typed argument object is created only when a typed handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (PosPriceBreakRowChangedEvent) Is Nothing) Then
                RaiseEvent PosPriceBreakRowChanged(Me, New clsDtPosPriceBreakRowChangeEventArgs(CType(e.Row, clsDrPosPriceBreak), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before a change is committed; an exception thrown by a handler here propagates out
        ''' of the add or edit that caused it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (PosPriceBreakRowChangingEvent) Is Nothing) Then
                RaiseEvent PosPriceBreakRowChanging(Me, New clsDtPosPriceBreakRowChangeEventArgs(CType(e.Row, clsDrPosPriceBreak), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By the time this fires the row is marked deleted, so handlers reading its current column
        ''' values get an exception; e.Action tells them the change was a delete.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (PosPriceBreakRowDeletedEvent) Is Nothing) Then
                RaiseEvent PosPriceBreakRowDeleted(Me, New clsDtPosPriceBreakRowChangeEventArgs(CType(e.Row, clsDrPosPriceBreak), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before the delete, while the row's current values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (PosPriceBreakRowDeletingEvent) Is Nothing) Then
                RaiseEvent PosPriceBreakRowDeleting(Me, New clsDtPosPriceBreakRowChangeEventArgs(CType(e.Row, clsDrPosPriceBreak), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection completely instead of marking it
        ''' deleted, so no pending delete remains to be sent back to a database.
        ''' </summary>
        Public Sub RemovePosPriceBreakRow(ByVal row As clsDrPosPriceBreak)
            Me.Rows.Remove(row)
        End Sub

    End Class

    Friend Class clsDrPosPriceBreak
        Inherits DataRow

        ''' <summary>
        ''' Cached typed reference to the owning table, so each property reaches its column object
        ''' without casting Table on every access.
        ''' </summary>
        Private m_dtPosPriceBreak As clsDtPosPriceBreak

        ''' <summary>
        ''' Only the table's NewRowFromBuilder calls this; the cast succeeds because the builder
        ''' belongs to a clsDtPosPriceBreak.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPosPriceBreak = CType(Me.Table, clsDtPosPriceBreak)
        End Sub

        Public Property PriceBreakID() As System.Guid
            Get
                ' Reads through the column object rather than by name or ordinal, so renaming the
                ' field constant does not break lookups.
                Dim o As Object = Me(Me.m_dtPosPriceBreak.PriceBreakIDColumn)
                ' The empty Guid is returned only when the indexer yields Nothing; any other value
                ' goes through the cast.
                If ((o Is Nothing)) Then
                    Return New System.Guid
                Else
                    Return CType(o, System.Guid)
                End If
            End Get
            Set(ByVal value As System.Guid)
                Me(Me.m_dtPosPriceBreak.PriceBreakIDColumn) = value
            End Set
        End Property

        Public Property Name() As String
            Get
                ' No DBNull wrapper, since the column rejects DBNull.
                Return CType(Me(Me.m_dtPosPriceBreak.NameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosPriceBreak.NameColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Integer cannot hold a database null, so a DBNull value makes CType throw
        ''' InvalidCastException, which is rethrown as StrongTypingException with the original kept
        ''' as the inner exception; call IsCategoryIDNull first.
        ''' </summary>
        Public Property CategoryID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPosPriceBreak.CategoryIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'CategoryID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosPriceBreak.CategoryIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Use before reading CategoryID; for example, after NewPosPriceBreakRow followed only by
        ''' SetCategoryIDNull, this returns True and the getter would throw.
        ''' </summary>
        Public Function IsCategoryIDNull() As Boolean
            Return Me.IsNull(Me.m_dtPosPriceBreak.CategoryIDColumn)
        End Function

        ''' <summary>
        ''' Convert.DBNull is the same value as DBNull.Value, which the column accepts because
        ''' AllowDBNull is True.
        ''' </summary>
        Public Sub SetCategoryIDNull()
            Me(Me.m_dtPosPriceBreak.CategoryIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same DBNull handling as CategoryID: check IsTypeIDNull before reading.
        ''' </summary>
        Public Property TypeID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPosPriceBreak.TypeIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'TypeID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosPriceBreak.TypeIDColumn) = Value
            End Set
        End Property

        Public Function IsTypeIDNull() As Boolean
            Return Me.IsNull(Me.m_dtPosPriceBreak.TypeIDColumn)
        End Function

        Public Sub SetTypeIDNull()
            Me(Me.m_dtPosPriceBreak.TypeIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same DBNull handling as CategoryID: check IsLocationIDNull before reading.
        ''' </summary>
        Public Property LocationID() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPosPriceBreak.LocationIDColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'LocationID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosPriceBreak.LocationIDColumn) = Value
            End Set
        End Property

        Public Function IsLocationIDNull() As Boolean
            Return Me.IsNull(Me.m_dtPosPriceBreak.LocationIDColumn)
        End Function

        Public Sub SetLocationIDNull()
            Me(Me.m_dtPosPriceBreak.LocationIDColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Grade is a String but still throws on DBNull rather than returning Nothing, because
        ''' converting DBNull to String fails the cast.
        ''' </summary>
        Public Property Grade() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPosPriceBreak.GradeColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Grade' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosPriceBreak.GradeColumn) = Value
            End Set
        End Property

        Public Function IsGradeNull() As Boolean
            Return Me.IsNull(Me.m_dtPosPriceBreak.GradeColumn)
        End Function

        Public Sub SetGradeNull()
            Me(Me.m_dtPosPriceBreak.GradeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same DBNull handling as Grade: check IsPackageNull before reading.
        ''' </summary>
        Public Property Package() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPosPriceBreak.PackageColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'Package' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosPriceBreak.PackageColumn) = Value
            End Set
        End Property

        Public Function IsPackageNull() As Boolean
            Return Me.IsNull(Me.m_dtPosPriceBreak.PackageColumn)
        End Function

        Public Sub SetPackageNull()
            Me(Me.m_dtPosPriceBreak.PackageColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same DBNull handling as CategoryID: check IsShelfSizeNull before reading.
        ''' </summary>
        Public Property ShelfSize() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPosPriceBreak.ShelfSizeColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ShelfSize' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosPriceBreak.ShelfSizeColumn) = Value
            End Set
        End Property

        Public Function IsShelfSizeNull() As Boolean
            Return Me.IsNull(Me.m_dtPosPriceBreak.ShelfSizeColumn)
        End Function

        Public Sub SetShelfSizeNull()
            Me(Me.m_dtPosPriceBreak.ShelfSizeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' StartDate and EndDate are both nullable, so a price break can have either date unset;
        ''' check IsStartDateNull before reading.
        ''' </summary>
        Public Property StartDate() As Date
            Get
                Try
                    Return CType(Me(Me.m_dtPosPriceBreak.StartDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'StartDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dtPosPriceBreak.StartDateColumn) = Value
            End Set
        End Property

        Public Function IsStartDateNull() As Boolean
            Return Me.IsNull(Me.m_dtPosPriceBreak.StartDateColumn)
        End Function

        Public Sub SetStartDateNull()
            Me(Me.m_dtPosPriceBreak.StartDateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Same DBNull handling as StartDate: check IsEndDateNull before reading.
        ''' </summary>
        Public Property EndDate() As Date
            Get
                Try
                    Return CType(Me(Me.m_dtPosPriceBreak.EndDateColumn), Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'EndDate' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Date)
                Me(Me.m_dtPosPriceBreak.EndDateColumn) = Value
            End Set
        End Property

        Public Function IsEndDateNull() As Boolean
            Return Me.IsNull(Me.m_dtPosPriceBreak.EndDateColumn)
        End Function

        Public Sub SetEndDateNull()
            Me(Me.m_dtPosPriceBreak.EndDateColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Required column, so there is no null check or Set...Null pair; the value is returned as
        ''' stored, with no parsing of its contents.
        ''' </summary>
        Public Property AvailableDays() As String
            Get
                Return CType(Me(Me.m_dtPosPriceBreak.AvailableDaysColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosPriceBreak.AvailableDaysColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Required column; a stored DBNull cannot occur once the row is in the table, so the cast
        ''' reads the stored flag directly.
        ''' </summary>
        Public Property Active() As Boolean
            Get
                Return CType(Me(Me.m_dtPosPriceBreak.ActiveColumn), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me(Me.m_dtPosPriceBreak.ActiveColumn) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the action to the typed row-event handlers; both values are fixed
    ''' at construction and exposed read-only.
    ''' </summary>
    Friend Class clsDtPosPriceBreakRowChangeEventArgs
        Inherits System.EventArgs

        Private eventRow As clsDrPosPriceBreak
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPosPriceBreak, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' The same row instance the table raised the event for, so changes made through it affect
        ''' the table.
        ''' </summary>
        Public ReadOnly Property Row() As clsDrPosPriceBreak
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
