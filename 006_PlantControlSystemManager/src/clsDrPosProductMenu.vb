Partial Friend NotInheritable Class clsDbPosProductMenu

    Partial Friend Class clsDtPosProductMenu

        ''' <summary>
        ''' Raised from OnRowDeleted after the base DataTable has handled the delete, carrying the
        ''' row typed as clsDrPosProductMenu together with the DataRowAction the base event
        ''' reported.
        ''' </summary>
        Public Event PosProductMenuRowDeleted As PosProductMenuRowChangeEventHandler

        ''' <summary>
        ''' Rebinds each m_dc field to the column of the same name that already exists in
        ''' MyBase.Columns, and creates no columns. Clone calls it after the base copy so that the
        ''' fields refer to the clone's own column objects. If a field name constant matches no
        ''' column, the lookup yields Nothing and later typed access through that field fails.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcProductMenuGuid = MyBase.Columns(FieldNameProductMenuGuid)
            Me.m_dcProductMenuParentGuid = MyBase.Columns(FieldNameProductMenuParentGuid)
            Me.m_dcProductMenuPage = MyBase.Columns(FieldNameProductMenuPage)
            Me.m_dcProductMenuXPos = MyBase.Columns(FieldNameProductMenuXPos)
            Me.m_dcProductMenuYPos = MyBase.Columns(FieldNameProductMenuYPos)
            Me.m_dcProductMenuWidth = MyBase.Columns(FieldNameProductMenuWidth)
            Me.m_dcProductMenuHeight = MyBase.Columns(FieldNameProductMenuHeight)
            Me.m_dcProductMenuText = MyBase.Columns(FieldNameProductMenuText)
            Me.m_dcProductMenuImage = MyBase.Columns(FieldNameProductMenuImage)
            Me.m_dcProductMenuProductCode = MyBase.Columns(FieldNameProductMenuProductCode)
            Me.m_dcProductMenuFont = MyBase.Columns(FieldNameProductMenuFont)
            Me.m_dcProductMenuFontSize = MyBase.Columns(FieldNameProductMenuFontSize)
            Me.m_dcProductMenuFontStyle = MyBase.Columns(FieldNameProductMenuFontStyle)
            Me.m_dcProductMenuFontAlignment = MyBase.Columns(FieldNameProductMenuFontAlignment)
            Me.m_dcProductMenuFontColor = MyBase.Columns(FieldNameProductMenuFontColor)
            Me.m_dcProductMenuFontOutlineColor = MyBase.Columns(FieldNameProductMenuFontOutlineColor)
            Me.m_dcProductMenuOutlineSize = MyBase.Columns(FieldNameProductMenuOutlineSize)
        End Sub

        ''' <summary>
        ''' Builds the schema from scratch. It creates seventeen columns in a fixed order, each with
        ''' MappingType.Element so it is written as a child element in XML, and adds each one to the
        ''' table as soon as it is configured.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcProductMenuGuid = New DataColumn(FieldNameProductMenuGuid, GetType(Guid), Nothing, MappingType.Element)
            ' The non-nullable columns (Guid, page, position, size, text and product code) get no
            ' default value here. A row fresh from NewPosProductMenuRow therefore holds DBNull in
            ' them, and Rows.Add raises NoNullAllowedException until each of them is set.
            Me.m_dcProductMenuGuid.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductMenuGuid)
            Me.m_dcProductMenuParentGuid = New DataColumn(FieldNameProductMenuParentGuid, GetType(Guid), Nothing, MappingType.Element)
            ' The parent Guid may stay DBNull. Its getter then throws StrongTypingException
            ' instead of returning a value.
            Me.m_dcProductMenuParentGuid.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductMenuParentGuid)
            Me.m_dcProductMenuPage = New DataColumn(FieldNameProductMenuPage, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcProductMenuPage.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductMenuPage)
            Me.m_dcProductMenuXPos = New DataColumn(FieldNameProductMenuXPos, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcProductMenuXPos.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductMenuXPos)
            Me.m_dcProductMenuYPos = New DataColumn(FieldNameProductMenuYPos, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcProductMenuYPos.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductMenuYPos)
            Me.m_dcProductMenuWidth = New DataColumn(FieldNameProductMenuWidth, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcProductMenuWidth.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductMenuWidth)
            Me.m_dcProductMenuHeight = New DataColumn(FieldNameProductMenuHeight, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcProductMenuHeight.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductMenuHeight)
            Me.m_dcProductMenuText = New DataColumn(FieldNameProductMenuText, GetType(String), Nothing, MappingType.Element)
            Me.m_dcProductMenuText.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductMenuText)
            ' The image is kept as a raw Byte() array and may be DBNull.
            Me.m_dcProductMenuImage = New DataColumn(FieldNameProductMenuImage, GetType(Byte()), Nothing, MappingType.Element)
            Me.m_dcProductMenuImage.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductMenuImage)
            Me.m_dcProductMenuProductCode = New DataColumn(FieldNameProductMenuProductCode, GetType(String), Nothing, MappingType.Element)
            Me.m_dcProductMenuProductCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcProductMenuProductCode)
            ' From here to the end of the method every styling column allows DBNull, so each
            ' matching getter guards its cast and has an IsXxxNull check.
            Me.m_dcProductMenuFont = New DataColumn(FieldNameProductMenuFont, GetType(String), Nothing, MappingType.Element)
            Me.m_dcProductMenuFont.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductMenuFont)
            ' The font size is Decimal rather than Integer, so fractional sizes such as 10.5 are
            ' kept. The outline size at the end uses the same type.
            Me.m_dcProductMenuFontSize = New DataColumn(FieldNameProductMenuFontSize, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcProductMenuFontSize.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductMenuFontSize)
            Me.m_dcProductMenuFontStyle = New DataColumn(FieldNameProductMenuFontStyle, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcProductMenuFontStyle.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductMenuFontStyle)
            Me.m_dcProductMenuFontAlignment = New DataColumn(FieldNameProductMenuFontAlignment, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcProductMenuFontAlignment.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductMenuFontAlignment)
            Me.m_dcProductMenuFontColor = New DataColumn(FieldNameProductMenuFontColor, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcProductMenuFontColor.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductMenuFontColor)
            Me.m_dcProductMenuFontOutlineColor = New DataColumn(FieldNameProductMenuFontOutlineColor, GetType(Integer), Nothing, MappingType.Element)
            Me.m_dcProductMenuFontOutlineColor.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductMenuFontOutlineColor)
            Me.m_dcProductMenuOutlineSize = New DataColumn(FieldNameProductMenuOutlineSize, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcProductMenuOutlineSize.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductMenuOutlineSize)
        End Sub

        ''' <summary>
        ''' Rows.Add throws ArgumentException if the row already belongs to this or another table.
        ''' It throws NoNullAllowedException while any non-nullable column is still DBNull. On
        ''' success the RowChanging and RowChanged overrides below run with action Add.
        ''' </summary>
        Public Overloads Sub AddPosProductMenuRow(ByVal row As clsDrPosProductMenu)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' MyBase.Clone creates the new table through CreateInstance and copies the schema but not
        ''' the rows. InitVars then points the clone's column fields at its copied columns; without
        ''' that call the fields would not refer to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtPosProductMenu = CType(MyBase.Clone, clsDtPosProductMenu)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Because this returns the derived type, MyBase.Clone produces a clsDtPosProductMenu and
        ''' the CType in Clone succeeds.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosProductMenu()
        End Function

        ''' <summary>
        ''' NewRow builds the row through NewRowFromBuilder, so this cast succeeds. The row stays
        ''' detached, and raises no table events, until it is passed to AddPosProductMenuRow.
        ''' </summary>
        Public Function NewPosProductMenuRow() As clsDrPosProductMenu
            Return CType(Me.NewRow, clsDrPosProductMenu)
        End Function

        ''' <summary>
        ''' Every row this table creates is a clsDrPosProductMenu. That is why the CType(e.Row,
        ''' clsDrPosProductMenu) casts in the four event overrides below succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPosProductMenu(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to the base DataTable, so that row arrays the base class
        ''' allocates use this type.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPosProductMenu)
        End Function

        ''' <summary>
        ''' The base call runs first, so handlers on the untyped RowChanged event see the change
        ''' before the typed event fires. Testing the event's backing field for Nothing skips
        ''' allocating event args when no typed handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PosProductMenuRowChangedEvent) Is Nothing) Then
                RaiseEvent PosProductMenuRowChanged(Me, New clsDtPosProductMenuRowChangeEventArgs(CType(e.Row, clsDrPosProductMenu), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before the change is applied, with the same base-first order and the same Nothing
        ''' check as OnRowChanged.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PosProductMenuRowChangingEvent) Is Nothing) Then
                RaiseEvent PosProductMenuRowChanging(Me, New clsDtPosProductMenuRowChangeEventArgs(CType(e.Row, clsDrPosProductMenu), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs after the row has been marked Deleted. Its current values are then gone, so a typed
        ''' getter called on e.Row raises DeletedRowInaccessibleException; only the Original version
        ''' can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PosProductMenuRowDeletedEvent) Is Nothing) Then
                RaiseEvent PosProductMenuRowDeleted(Me, New clsDtPosProductMenuRowChangeEventArgs(CType(e.Row, clsDrPosProductMenu), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Runs before the delete is applied, so the typed getters on e.Row still return the row's
        ''' values here.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.PosProductMenuRowDeletingEvent) Is Nothing) Then
                RaiseEvent PosProductMenuRowDeleting(Me, New clsDtPosProductMenuRowChangeEventArgs(CType(e.Row, clsDrPosProductMenu), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts the change in one step, detaching it. No Deleted
        ''' row therefore remains in the table to be sent on to a data source, unlike calling Delete
        ''' on the row.
        ''' </summary>
        Public Sub RemovePosProductMenuRow(ByVal row As clsDrPosProductMenu)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature shared by the table's typed row events; e carries the typed row and
        ''' its DataRowAction.
        ''' </summary>
        Public Delegate Sub PosProductMenuRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosProductMenuRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' Typed row whose properties read and write values through the owning table's column fields
    ''' rather than by column name, and convert between Object and the column's type.
    ''' </summary>
    Friend Class clsDrPosProductMenu
        Inherits DataRow

        ''' <summary>
        ''' Cached once at construction so that each property access avoids casting Me.Table again.
        ''' </summary>
        Private m_dtPosProductMenu As clsDtPosProductMenu

        ''' <summary>
        ''' Rows are created only through the table's NewRowFromBuilder. The builder ties the row to
        ''' its table, so Me.Table is already set when this cast runs.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPosProductMenu = CType(Me.Table, clsDtPosProductMenu)
        End Sub

        Public Property ProductMenuGuid() As Guid
            Get
                ' This column is non-nullable, so the getter has no guard. If the row still holds
                ' DBNull, for example when it is new and unfilled, the cast raises a plain
                ' InvalidCastException rather than StrongTypingException.
                Return CType(Me(Me.m_dtPosProductMenu.ProductMenuGuidColumn), Guid)
            End Get
            Set(ByVal Value As Guid)
                Me(Me.m_dtPosProductMenu.ProductMenuGuidColumn) = Value
            End Set
        End Property

        Public Property ProductMenuParentGuid() As Guid
            Get
                ' A DBNull value fails the cast to Guid. The InvalidCastException is wrapped in a
                ' StrongTypingException that names the column and keeps the original as its inner
                ' exception.
                Try
                    Return CType(Me(Me.m_dtPosProductMenu.ProductMenuParentGuidColumn), Guid)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductMenuParentGuid' in table 'PosProductMenu' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Guid)
                ' Assigning through the row indexer raises the table's change events for an
                ' attached row, unless the row is inside an edit begun with BeginEdit.
                Me(Me.m_dtPosProductMenu.ProductMenuParentGuidColumn) = Value
            End Set
        End Property

        Public Property ProductMenuPage() As Integer
            Get
                Return CType(Me(Me.m_dtPosProductMenu.ProductMenuPageColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosProductMenu.ProductMenuPageColumn) = Value
            End Set
        End Property

        Public Property ProductMenuXPos() As Integer
            Get
                Return CType(Me(Me.m_dtPosProductMenu.ProductMenuXPosColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosProductMenu.ProductMenuXPosColumn) = Value
            End Set
        End Property

        Public Property ProductMenuYPos() As Integer
            Get
                Return CType(Me(Me.m_dtPosProductMenu.ProductMenuYPosColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosProductMenu.ProductMenuYPosColumn) = Value
            End Set
        End Property

        Public Property ProductMenuWidth() As Integer
            Get
                Return CType(Me(Me.m_dtPosProductMenu.ProductMenuWidthColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosProductMenu.ProductMenuWidthColumn) = Value
            End Set
        End Property

        Public Property ProductMenuHeight() As Integer
            Get
                Return CType(Me(Me.m_dtPosProductMenu.ProductMenuHeightColumn), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosProductMenu.ProductMenuHeightColumn) = Value
            End Set
        End Property

        Public Property ProductMenuText() As String
            Get
                ' Text is non-nullable, so it has no guard either; reading it before it is set
                ' fails in the same way as the Guid getter.
                Return CType(Me(Me.m_dtPosProductMenu.ProductMenuTextColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosProductMenu.ProductMenuTextColumn) = Value
            End Set
        End Property

        Public Property ProductMenuImage() As Byte()
            Get
                ' Uses the same DBNull guard as the parent Guid. Check IsProductMenuImageNull
                ' before reading to avoid the exception.
                Try
                    Return CType(Me(Me.m_dtPosProductMenu.ProductMenuImageColumn), Byte())
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductMenuImage' in table 'PosProductMenu' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Byte())
                Me(Me.m_dtPosProductMenu.ProductMenuImageColumn) = Value
            End Set
        End Property

        Public Property ProductMenuProductCode() As String
            Get
                Return CType(Me(Me.m_dtPosProductMenu.ProductMenuProductCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosProductMenu.ProductMenuProductCodeColumn) = Value
            End Set
        End Property

        Public Property ProductMenuFont() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPosProductMenu.ProductMenuFontColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductMenuFont' in table 'PosProductMenu' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtPosProductMenu.ProductMenuFontColumn) = Value
            End Set
        End Property

        Public Property ProductMenuFontSize() As Decimal
            Get
                ' The nullable styling properties from here down all follow one pattern. Reading
                ' them while the column is DBNull throws StrongTypingException, so callers check
                ' the matching IsXxxNull function first.
                Try
                    Return CType(Me(Me.m_dtPosProductMenu.ProductMenuFontSizeColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductMenuFontSize' in table 'PosProductMenu' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPosProductMenu.ProductMenuFontSizeColumn) = Value
            End Set
        End Property

        Public Property ProductMenuFontStyle() As Integer
            Get
                Try
                    ' The style, alignment and color values are stored as plain Integer, and the
                    ' code here does not convert or validate them.
                    Return CType(Me(Me.m_dtPosProductMenu.ProductMenuFontStyleColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductMenuFontStyle' in table 'PosProductMenu' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosProductMenu.ProductMenuFontStyleColumn) = Value
            End Set
        End Property

        Public Property ProductMenuFontAlignment() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPosProductMenu.ProductMenuFontAlignmentColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductMenuFontAlignment' in table 'PosProductMenu' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosProductMenu.ProductMenuFontAlignmentColumn) = Value
            End Set
        End Property

        Public Property ProductMenuFontColor() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPosProductMenu.ProductMenuFontColorColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductMenuFontColor' in table 'PosProductMenu' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosProductMenu.ProductMenuFontColorColumn) = Value
            End Set
        End Property

        Public Property ProductMenuFontOutlineColor() As Integer
            Get
                Try
                    Return CType(Me(Me.m_dtPosProductMenu.ProductMenuFontOutlineColorColumn), Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductMenuFontOutlineColor' in table 'PosProductMenu' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Integer)
                Me(Me.m_dtPosProductMenu.ProductMenuFontOutlineColorColumn) = Value
            End Set
        End Property

        Public Property ProductMenuOutlineSize() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtPosProductMenu.ProductMenuOutlineSizeColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'ProductMenuOutlineSize' in table 'PosProductMenu' is DBNull.", e)
                End Try
            End Get
            Set(ByVal Value As Decimal)
                Me(Me.m_dtPosProductMenu.ProductMenuOutlineSizeColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Each IsXxxNull function checks the row's current version of one nullable column, letting
        ''' a caller avoid the StrongTypingException its getter would raise on DBNull.
        ''' </summary>
        Public Function IsProductMenuImageNull() As Boolean
            Return Me.IsNull(Me.m_dtPosProductMenu.ProductMenuImageColumn)
        End Function

        Public Function IsProductMenuFontNull() As Boolean
            Return Me.IsNull(Me.m_dtPosProductMenu.ProductMenuFontColumn)
        End Function

        Public Function IsProductMenuFontSizeNull() As Boolean
            Return Me.IsNull(Me.m_dtPosProductMenu.ProductMenuFontSizeColumn)
        End Function

        Public Function IsProductMenuFontStyleNull() As Boolean
            Return Me.IsNull(Me.m_dtPosProductMenu.ProductMenuFontStyleColumn)
        End Function

        Public Function IsProductMenuFontAlignmentNull() As Boolean
            Return Me.IsNull(Me.m_dtPosProductMenu.ProductMenuFontAlignmentColumn)
        End Function

        Public Function IsProductMenuFontColorNull() As Boolean
            Return Me.IsNull(Me.m_dtPosProductMenu.ProductMenuFontColorColumn)
        End Function

        Public Function IsProductMenuFontOutlineColorNull() As Boolean
            Return Me.IsNull(Me.m_dtPosProductMenu.ProductMenuFontOutlineColorColumn)
        End Function

        Public Function IsProductMenuOutlineSizeNull() As Boolean
            Return Me.IsNull(Me.m_dtPosProductMenu.ProductMenuOutlineSizeColumn)
        End Function

    End Class

    ''' <summary>
    ''' Event data for the table's typed row events. The row and the action are set once in the
    ''' constructor and exposed read-only.
    ''' </summary>
    Friend Class clsDtPosProductMenuRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrPosProductMenu
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPosProductMenu, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPosProductMenu
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The DataRowAction passed on from the base event, such as Add, Change or Delete.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
