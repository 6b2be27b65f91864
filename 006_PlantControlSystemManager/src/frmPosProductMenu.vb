''' <summary>
''' Edits a touch-screen product menu that is laid out as a 6-column by 5-row grid of 30 buttons,
''' with any number of pages and nested sub-menus. All menu rows are loaded into m_lstMenuEntries as
''' MenuEntry objects. Each redraw picks the entries for the current parent and page and paints them
''' onto the buttons with SetButton. Clicks select a cell, double-clicks create an entry or open its
''' sub-menu, drag and drop moves entries, and the property grid edits the selected one. Changes
''' stay in memory as flags on each entry until Save writes every entry back through
''' clsDbPosProductMenu.
''' </summary>
Public Class frmPosProductMenu
    Private Class MenuEntry
        ''' <summary>
        ''' In-memory copy of one menu button row, shown in the property grid. Exists hides an entry
        ''' from every lookup once it is deleted, while NeedInsert and NeedDelete tell Save which
        ''' database call to make.
        ''' </summary>
        <System.ComponentModel.Category("Appearance")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(False)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue("")> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("Text to display on the button.")> _
        <System.ComponentModel.Editor(GetType(System.ComponentModel.Design.MultilineStringEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property Text As String = ""

        ''' <summary>
        ''' Size is measured in grid cells, and SetButton draws each cell as 128 pixels.
        ''' SizeTypeConverter rejects typed values outside 1 to 6, so a Height of 2 gives a
        ''' 256-pixel-tall button.
        ''' </summary>
        <System.ComponentModel.Category("Appearance")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(False)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue(1)> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("Height of the button.")> _
        <System.ComponentModel.TypeConverter(GetType(SizeTypeConverter))> _
        Public Property Height As Integer = 1

        <System.ComponentModel.Category("Appearance")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(False)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue(1)> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("Width of the button.")> _
        <System.ComponentModel.TypeConverter(GetType(SizeTypeConverter))> _
        Public Property Width As Integer = 1

        <System.ComponentModel.Category("Appearance")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(False)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue(GetType(System.Drawing.Bitmap), Nothing)> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("Image to display on button.")> _
        Public Property Image As Bitmap = Nothing

        <System.ComponentModel.Category("Data")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(False)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue("")> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("Product barcode to select when button pressed. Ignored for buttons with sub-menus.")> _
        <System.ComponentModel.Editor(GetType(ProductCodePropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ProductBarcode As String = ""

        ''' <summary>
        ''' Column index, 0 to 5. The grid shows it read-only, so it only changes when PerformSwap
        ''' moves the entry.
        ''' </summary>
        <System.ComponentModel.Category("Location")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(True)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue(1)> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("Horizontal position of button.")> _
        Public Property X As Integer = 1

        ''' <summary>
        ''' Row index, 0 to 4, set the same way as X.
        ''' </summary>
        <System.ComponentModel.Category("Location")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(True)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue(1)> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("Horizontal position of button.")> _
        Public Property Y As Integer = 1

        ''' <summary>
        ''' Zero-based page within the parent menu. The form starts at page 0, and CreateMenuEntry
        ''' stamps the current page onto new entries.
        ''' </summary>
        <System.ComponentModel.Category("Location")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(True)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue(1)> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("Page number where this button resides.")> _
        Public Property Page As Integer = 1

        <System.ComponentModel.Category("Appearance")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(False)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue(GetType(System.Drawing.Font), "Microsoft Sans Serif, 14.25pt")> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("Font and size to display button text.")> _
        Public Property Font As System.Drawing.Font

        <System.ComponentModel.Category("Appearance")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(False)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue(GetType(System.Drawing.ContentAlignment), "MiddleCenter")> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("Describes how text is aligned on the button.")> _
        Public Property Alignment As System.Drawing.ContentAlignment = Drawing.ContentAlignment.MiddleCenter

        <System.ComponentModel.Category("Appearance")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(False)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "Black")> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("Color to use for button captions.")> _
        Public Property TextColor As System.Drawing.Color = Drawing.Color.Black

        <System.ComponentModel.Category("Appearance")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(False)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue(GetType(System.Drawing.Color), "White")> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("Color to use for text outline on button captions.")> _
        Public Property TextOutlineColor As System.Drawing.Color = Drawing.Color.White

        <System.ComponentModel.Category("Appearance")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.ReadOnly(False)> _
        <System.ComponentModel.Bindable(False)> _
        <System.ComponentModel.DefaultValue(GetType(Decimal), "1.5")> _
        <System.ComponentModel.DesignOnly(False)> _
        <System.ComponentModel.Description("The size, in pixels, to make the text outline on button captions.")> _
        Public Property TextOutlineSize As Decimal = 1.5D

        ''' <summary>
        ''' False once Delete is called. Every lookup in the form skips such entries, but the object
        ''' stays in the list until Save removes the row.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public Property Exists As Boolean = False

        ''' <summary>
        ''' True for entries that have no database row yet, so Save must insert rather than update.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public Property NeedInsert As Boolean = False

        <System.ComponentModel.Browsable(False)> _
        Public Property NeedDelete As Boolean = False

        <System.ComponentModel.Browsable(False)> _
        Public Property Identifier As Guid

        ''' <summary>
        ''' Identifier of the sub-menu entry this button sits in. Nothing means a top-level button.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public Property Parent As Guid? = Nothing

        ''' <summary>
        ''' A new, unsaved entry with a fresh Guid and the default font. NeedInsert makes the next
        ''' Save call Insert.
        ''' </summary>
        Public Sub New()
            Me.Identifier = Guid.NewGuid()
            Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14)
            Me.Exists = True
            Me.NeedInsert = True
            Me.NeedDelete = False
        End Sub

        ''' <summary>
        ''' Loads one entry straight from the database by its Guid and throws if no row matches.
        ''' Only the first row returned is used.
        ''' </summary>
        Public Sub New(ByVal gButtonGuid As Guid)
            Using dtMenuItems As clsDbPosProductMenu.clsDtPosProductMenu = clsDbPosProductMenu.GetDataTable(New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@ProductMenuGuid", gButtonGuid)})
                If dtMenuItems.Rows.Count = 0 Then
                    Throw New Exception("Button GUID not found.")
                End If
                Load(DirectCast(dtMenuItems.Rows(0), clsDbPosProductMenu.clsDrPosProductMenu))
            End Using
        End Sub

        Public Sub New(ByVal drRow As clsDbPosProductMenu.clsDrPosProductMenu)
            Load(drRow)
        End Sub

        ''' <summary>
        ''' Copies a database row into the entry, replacing each nullable column with the same
        ''' default the property attributes declare. The entry is then marked as already stored, so
        ''' a later Save issues an Update.
        ''' </summary>
        Public Sub Load(ByVal drRow As clsDbPosProductMenu.clsDrPosProductMenu)
            Me.Identifier = drRow.ProductMenuGuid
            If drRow.IsNull("ProductMenuParentGuid") Then
                Me.Parent = Nothing
            Else
                Me.Parent = drRow.ProductMenuParentGuid
            End If
            Me.Page = drRow.ProductMenuPage
            Me.X = drRow.ProductMenuXPos
            Me.Y = drRow.ProductMenuYPos
            Me.Width = drRow.ProductMenuWidth
            Me.Height = drRow.ProductMenuHeight
            Me.Text = drRow.ProductMenuText
            If drRow.IsProductMenuImageNull Then
                Me.Image = Nothing
            Else
                Me.Image = GetBitmapFromByteArray(drRow.ProductMenuImage)
            End If
            Me.ProductBarcode = drRow.ProductMenuProductCode
            ' The stored font is used only when name, size and style are all present. If any of
            ' them is missing, a generic 14pt sans-serif font is used instead.
            If Not drRow.IsProductMenuFontNull AndAlso Not drRow.IsProductMenuFontSizeNull AndAlso Not drRow.IsProductMenuFontStyleNull Then
                Me.Font = New System.Drawing.Font(drRow.ProductMenuFont, CSng(drRow.ProductMenuFontSize), CType(drRow.ProductMenuFontStyle, FontStyle))
            Else
                Me.Font = New System.Drawing.Font(FontFamily.GenericSansSerif, 14, FontStyle.Regular)
            End If
            If Not drRow.IsProductMenuFontAlignmentNull Then
                Me.Alignment = CType(drRow.ProductMenuFontAlignment, System.Drawing.ContentAlignment)
            Else
                Me.Alignment = System.Drawing.ContentAlignment.MiddleCenter
            End If
            If Not drRow.IsProductMenuFontColorNull Then
                ' Colours are stored as 24-bit RGB. OR-ing in 0xFF000000 restores full opacity, so
                ' a stored 0xFF0000 loads as opaque red.
                Me.TextColor = System.Drawing.Color.FromArgb(drRow.ProductMenuFontColor Or &HFF000000)
            Else
                Me.TextColor = System.Drawing.Color.Black
            End If
            If Not drRow.IsProductMenuFontOutlineColorNull Then
                Me.TextOutlineColor = System.Drawing.Color.FromArgb(drRow.ProductMenuFontOutlineColor Or &HFF000000)
            Else
                Me.TextOutlineColor = System.Drawing.Color.White
            End If
            If Not drRow.IsProductMenuOutlineSizeNull Then
                Me.TextOutlineSize = drRow.ProductMenuOutlineSize
            Else
                Me.TextOutlineSize = 1.5D
            End If
            Me.Exists = True
            Me.NeedInsert = False
            Me.NeedDelete = False
        End Sub

        ''' <summary>
        ''' Chooses the database call from the two flags. NeedInsert alone inserts, NeedDelete alone
        ''' deletes, both together write nothing because the row never existed, and neither updates
        ''' the row, even if nothing changed. Clearing the flags afterwards makes the next Save
        ''' update the row.
        ''' </summary>
        Public Sub Save()
            If Me.NeedInsert Then
                If Not Me.NeedDelete Then
                    clsDbPosProductMenu.Insert(Me.Identifier, Me.Parent, Me.Page, Me.X, Me.Y, Me.Width, Me.Height, _
                                               Me.Text, modHelpers.GetByteArrayFromBitmap(Me.Image), Me.ProductBarcode, Me.Font.Name, _
                                               CDec(Me.Font.Size), Me.Font.Style, CType(Me.Alignment, Integer), Me.TextColor.ToArgb And &HFFFFFF, _
                                               Me.TextOutlineColor.ToArgb And &HFFFFFF, Me.TextOutlineSize)
                End If
            Else
                If Not Me.NeedDelete Then
                    clsDbPosProductMenu.Update(Me.Identifier, Me.Parent, Me.Page, Me.X, Me.Y, Me.Width, Me.Height, _
                                               Me.Text, modHelpers.GetByteArrayFromBitmap(Me.Image), Me.ProductBarcode, Me.Font.Name, _
                                               CDec(Me.Font.Size), Me.Font.Style, CType(Me.Alignment, Integer), Me.TextColor.ToArgb And &HFFFFFF, _
                                               Me.TextOutlineColor.ToArgb And &HFFFFFF, Me.TextOutlineSize)
                Else
                    clsDbPosProductMenu.Delete(Me.Identifier)
                End If
            End If
            Me.NeedInsert = False
            Me.NeedDelete = False
        End Sub

        ''' <summary>
        ''' Only flags the entry. DeleteMenuEntry and Save decide whether it leaves the list or the
        ''' database.
        ''' </summary>
        Public Sub Delete()
            Me.Exists = False
            Me.NeedDelete = True
        End Sub
    End Class

    ''' <summary>
    ''' Parses and shows the Width and Height values in the property grid. Text must be an integer
    ''' from 1 to 6, and anything else raises FormatException, which makes the grid reject the edit.
    ''' </summary>
    Private Class SizeTypeConverter
        Inherits System.ComponentModel.TypeConverter

        Private _MinValue As Integer = 1
        Private _MaxValue As Integer = 6

        Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
            If sourceType Is GetType(String) Then
                Return True
            Else
                Return MyBase.CanConvertFrom(context, sourceType)
            End If
        End Function

        Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then
                Dim intValue As Integer
                ' For example, "0" fails the minimum check, "7" fails the maximum check and "abc"
                ' fails the parse, each with its own message.
                If Integer.TryParse(CType(value, String), intValue) Then
                    If intValue < _MinValue Then
                        Throw New System.FormatException("Value must be a positive integer value no smaller than " & _MinValue & ".")
                    Else
                        If intValue > _MaxValue Then
                            Throw New System.FormatException("Value must be a positive integer value no larger than " & _MaxValue & ".")
                        Else
                            Return intValue
                        End If
                    End If
                Else
                    Throw New System.FormatException("Value must be an integer.")
                End If
            Else
                Return MyBase.ConvertFrom(context, culture, value)
            End If
        End Function

        Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If destinationType Is Nothing Then
                Throw New System.ArgumentNullException("destinationType")
            Else
                If destinationType Is GetType(System.String) Then
                    ' Assumes the value is an integer, since this converter is attached only to
                    ' integer properties.
                    Return CType(value, Integer).ToString
                Else
                    Return MyBase.ConvertTo(context, culture, value, destinationType)
                End If
            End If
        End Function

    End Class

    ''' <summary>
    ''' The button array must be built before SetMenuControlOrder, PopulateMenu and the selection
    ''' code, because each of them indexes m_aabButtons. The product cache refreshes on a worker
    ''' thread while the menu is loading.
    ''' </summary>
    Private Sub frmPosProductMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_bwProductLoader.RunWorkerAsync()

        m_aabButtons = New Valtatia.Controls.ProductMenuButton() {Me.abButton1, Me.abButton2, Me.abButton3, Me.abButton4, Me.abButton5, Me.abButton6, _
                                                         Me.abButton7, Me.abButton8, Me.abButton9, Me.abButton10, Me.abButton11, Me.abButton12, _
                                                         Me.abButton13, Me.abButton14, Me.abButton15, Me.abButton16, Me.abButton17, Me.abButton18, _
                                                         Me.abButton19, Me.abButton20, Me.abButton21, Me.abButton22, Me.abButton23, Me.abButton24, _
                                                         Me.abButton25, Me.abButton26, Me.abButton27, Me.abButton28, Me.abButton29, Me.abButton30}

        ' The order of steps matters: control z-order first, then every entry from the database,
        ' then the top-level page 0. No cell is selected yet, so the grid shows nothing.
        SetMenuControlOrder()
        LoadMenuEntries()
        PopulateMenu()

        Me.pgProperties.SelectedObject = m_meSelectedEntry

    End Sub

    ''' <summary>
    ''' Starting a drag on an empty cell cancels it. An occupied cell hands its MenuEntry to the
    ''' drag as its data, which abButton_DataDropped later passes to PerformSwap.
    ''' </summary>
    Private Sub abButton_DragStart(ByVal sender As Object, ByVal e As Valtatia.Controls.DragStartEventArgs) Handles abButton30.DragStart, abButton29.DragStart, abButton28.DragStart, abButton27.DragStart, abButton26.DragStart, abButton25.DragStart, abButton24.DragStart, abButton23.DragStart, abButton22.DragStart, abButton21.DragStart, abButton20.DragStart, abButton19.DragStart, abButton18.DragStart, abButton17.DragStart, abButton16.DragStart, abButton15.DragStart, abButton14.DragStart, abButton13.DragStart, abButton12.DragStart, abButton11.DragStart, abButton10.DragStart, abButton9.DragStart, abButton8.DragStart, abButton7.DragStart, abButton6.DragStart, abButton5.DragStart, abButton4.DragStart, abButton3.DragStart, abButton2.DragStart, abButton1.DragStart
        Dim meSource As MenuEntry = Nothing
        Dim intItemPosition As Integer
        Dim intPosX, intPosY As Integer
        intItemPosition = Array.IndexOf(m_aabButtons, sender)
        ' A button index is turned into grid coordinates with 6 columns. Index 14 gives X = 14 Mod
        ' 6 = 2 and Y = Int(14 / 6) = 2.
        intPosX = intItemPosition Mod 6
        intPosY = Int(intItemPosition / 6)
        meSource = GetMenuEntryByPosition(intPosX, intPosY)
        If Not meSource Is Nothing Then
            e.Data = meSource
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The dropped data is always the MenuEntry placed by abButton_DragStart, and the sender is the
    ''' button it landed on.
    ''' </summary>
    Private Sub abButton_DataDropped(ByVal sender As Object, ByVal e As Valtatia.Controls.DataDroppedEventArgs) Handles abButton30.DataDropped, abButton29.DataDropped, abButton28.DataDropped, abButton27.DataDropped, abButton26.DataDropped, abButton25.DataDropped, abButton24.DataDropped, abButton23.DataDropped, abButton22.DataDropped, abButton21.DataDropped, abButton20.DataDropped, abButton19.DataDropped, abButton18.DataDropped, abButton17.DataDropped, abButton16.DataDropped, abButton15.DataDropped, abButton14.DataDropped, abButton13.DataDropped, abButton12.DataDropped, abButton11.DataDropped, abButton10.DataDropped, abButton9.DataDropped, abButton8.DataDropped, abButton7.DataDropped, abButton6.DataDropped, abButton5.DataDropped, abButton4.DataDropped, abButton3.DataDropped, abButton2.DataDropped, abButton1.DataDropped
        Me.PerformSwap(DirectCast(e.Data, MenuEntry), DirectCast(sender, Valtatia.Controls.ProductMenuButton))
    End Sub

    ''' <summary>
    ''' Selects the clicked cell even when it is empty, so Create can place a new entry there. The
    ''' selection can be Nothing while the position is still set.
    ''' </summary>
    Private Sub abButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abButton30.Click, abButton29.Click, abButton28.Click, abButton27.Click, abButton26.Click, abButton25.Click, abButton24.Click, abButton23.Click, abButton22.Click, abButton21.Click, abButton20.Click, abButton19.Click, abButton18.Click, abButton17.Click, abButton16.Click, abButton15.Click, abButton14.Click, abButton13.Click, abButton12.Click, abButton11.Click, abButton10.Click, abButton9.Click, abButton8.Click, abButton7.Click, abButton6.Click, abButton5.Click, abButton4.Click, abButton3.Click, abButton2.Click, abButton1.Click
        Dim intPosX, intPosY As Integer

        intPosX = Array.IndexOf(m_aabButtons, sender) Mod 6
        intPosY = Int(Array.IndexOf(m_aabButtons, sender) / 6)

        m_intCurrentXPos = intPosX
        m_intCurrentYPos = intPosY

        m_meSelectedEntry = GetMenuEntryByPosition(intPosX, intPosY)

        Me.pgProperties.SelectedObject = Me.m_meSelectedEntry

        UpdateSelectedItem()

        ' Create is offered only for a selected cell with no live entry, and Delete only for a
        ' cell that has one.
        Me.utmManager.Tools("Create").SharedProps.Enabled = (m_intCurrentXPos >= 0 And m_intCurrentYPos >= 0) AndAlso _
                                                            (m_meSelectedEntry Is Nothing OrElse (Not m_meSelectedEntry.Exists))
        Me.utmManager.Tools("Delete").SharedProps.Enabled = (m_intCurrentXPos >= 0 And m_intCurrentYPos >= 0) AndAlso _
                                                            (Not m_meSelectedEntry Is Nothing AndAlso m_meSelectedEntry.Exists)

    End Sub

    ''' <summary>
    ''' Double-clicking any existing entry makes it the current parent, even if it has no children
    ''' yet. This is how a first child is added: open the entry, then create buttons on the empty
    ''' page. An empty cell is filled with a new entry instead.
    ''' </summary>
    Private Sub abButton_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abButton30.DoubleClick, abButton29.DoubleClick, abButton28.DoubleClick, abButton27.DoubleClick, abButton26.DoubleClick, abButton25.DoubleClick, abButton24.DoubleClick, abButton23.DoubleClick, abButton22.DoubleClick, abButton21.DoubleClick, abButton20.DoubleClick, abButton19.DoubleClick, abButton18.DoubleClick, abButton17.DoubleClick, abButton16.DoubleClick, abButton15.DoubleClick, abButton14.DoubleClick, abButton13.DoubleClick, abButton12.DoubleClick, abButton11.DoubleClick, abButton10.DoubleClick, abButton9.DoubleClick, abButton8.DoubleClick, abButton7.DoubleClick, abButton6.DoubleClick, abButton5.DoubleClick, abButton4.DoubleClick, abButton3.DoubleClick, abButton2.DoubleClick, abButton1.DoubleClick
        Dim intPosX, intPosY As Integer

        intPosX = Array.IndexOf(m_aabButtons, sender) Mod 6
        intPosY = Int(Array.IndexOf(m_aabButtons, sender) / 6)

        m_intCurrentXPos = intPosX
        m_intCurrentYPos = intPosY

        Dim meExistingEntry As MenuEntry = GetMenuEntryByPosition(intPosX, intPosY)

        ' The three stacks always move together and keep the same depth. The top of m_stParents is
        ' the parent shown, m_stParentPages holds the page to return to, and m_stParentNames
        ' feeds the path label.
        If Not meExistingEntry Is Nothing Then
            'This button already exists...navigate into its sub-menu.
            m_stParents.Push(meExistingEntry.Identifier)
            ' The sub-menu opens at page 0 with no cell selected. Popping these stacks in "Nav.
            ' Up" returns to the saved page.
            m_stParentPages.Push(m_intCurrentPage)
            m_stParentNames.Push(meExistingEntry.Text)
            m_intCurrentPage = 0
            m_intCurrentXPos = -1
            m_intCurrentYPos = -1
            PopulateMenu()
            m_meSelectedEntry = Nothing
            Me.pgProperties.SelectedObject = m_meSelectedEntry
        Else
            '' This button does not exist yet.  So let's create it.
            m_intCurrentXPos = intPosX
            m_intCurrentYPos = intPosY
            m_meSelectedEntry = CreateMenuEntry(m_intCurrentXPos, m_intCurrentYPos, m_intCurrentPage)
            ' The button index is rebuilt from the cell as X + Y * 6, the inverse of the Mod and
            ' Int split above.
            SetButton(m_aabButtons(m_intCurrentXPos + m_intCurrentYPos * 6), m_meSelectedEntry)
            Me.pgProperties.SelectedObject = m_meSelectedEntry
        End If

        UpdateSelectedItem()

        Me.utmManager.Tools("Create").SharedProps.Enabled = (m_intCurrentXPos >= 0 And m_intCurrentYPos >= 0) AndAlso _
                                                            (m_meSelectedEntry Is Nothing OrElse (Not m_meSelectedEntry.Exists))
        Me.utmManager.Tools("Delete").SharedProps.Enabled = (m_intCurrentXPos >= 0 And m_intCurrentYPos >= 0) AndAlso _
                                                            (Not m_meSelectedEntry Is Nothing AndAlso m_meSelectedEntry.Exists)

    End Sub

    ''' <summary>
    ''' The Delete key removes the selected entry and its whole sub-tree, then redraws the page so
    ''' the emptied cells show as blank.
    ''' </summary>
    Private Sub abButton_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles abButton30.KeyDown, abButton29.KeyDown, abButton28.KeyDown, abButton27.KeyDown, abButton26.KeyDown, abButton25.KeyDown, abButton24.KeyDown, abButton23.KeyDown, abButton22.KeyDown, abButton21.KeyDown, abButton20.KeyDown, abButton19.KeyDown, abButton18.KeyDown, abButton17.KeyDown, abButton16.KeyDown, abButton15.KeyDown, abButton14.KeyDown, abButton13.KeyDown, abButton12.KeyDown, abButton11.KeyDown, abButton10.KeyDown, abButton9.KeyDown, abButton8.KeyDown, abButton7.KeyDown, abButton6.KeyDown, abButton5.KeyDown, abButton4.KeyDown, abButton3.KeyDown, abButton2.KeyDown, abButton1.KeyDown
        If e.KeyCode = Keys.Delete Then
            If Not Me.m_meSelectedEntry Is Nothing Then
                DeleteMenuEntry(m_meSelectedEntry)
                m_meSelectedEntry = Nothing
                Me.pgProperties.SelectedObject = m_meSelectedEntry
                PopulateMenu()
                Me.pgProperties.SelectedObject = Me.m_meSelectedEntry
                UpdateSelectedItem()
                Me.utmManager.Tools("Create").SharedProps.Enabled = (m_intCurrentXPos >= 0 And m_intCurrentYPos >= 0) AndAlso _
                                                                    (m_meSelectedEntry Is Nothing OrElse (Not m_meSelectedEntry.Exists))
                Me.utmManager.Tools("Delete").SharedProps.Enabled = (m_intCurrentXPos >= 0 And m_intCurrentYPos >= 0) AndAlso _
                                                                    (Not m_meSelectedEntry Is Nothing AndAlso m_meSelectedEntry.Exists)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every property edit redraws only the selected cell, so text, colours and size changes appear
    ''' at once. The move to the database waits for Save.
    ''' </summary>
    Private Sub pgProperties_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles pgProperties.PropertyValueChanged
        Dim intPos As Integer

        '' Changes have been made...time to refresh the pushbutton.
        If Not m_meSelectedEntry Is Nothing Then
            intPos = (Me.m_intCurrentXPos + Me.m_intCurrentYPos * 6)
            SetButton(m_aabButtons(intPos), m_meSelectedEntry)
        End If
    End Sub

    ''' <summary>
    ''' Handles all toolbar commands. After any command, the grid, the highlight and the
    ''' Create/Delete states are refreshed together at the end.
    ''' </summary>
    Private Sub utmManager_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmManager.ToolClick
        Dim intPos As Integer
        Dim meNew As MenuEntry

        Select Case e.Tool.Key
            Case "Create"
                ' Relies on Create being enabled only when a cell is selected. Otherwise the -1
                ' positions would give a negative index.
                intPos = m_intCurrentXPos + m_intCurrentYPos * 6
                meNew = CreateMenuEntry(m_intCurrentXPos, m_intCurrentYPos, m_intCurrentPage)
                SetButton(m_aabButtons(intPos), meNew)
                m_meSelectedEntry = meNew
            Case "Delete"
                If Not m_meSelectedEntry Is Nothing Then
                    DeleteMenuEntry(m_meSelectedEntry)
                    m_meSelectedEntry = Nothing
                    Me.pgProperties.SelectedObject = Nothing
                    PopulateMenu()
                End If
            ' Throws away all unsaved edits by reloading every entry from the database, and
            ' returns to the top-level page 0. With the position reset to -1, the lookup always
            ' returns Nothing.
            Case "Reload"
                m_stParentPages.Clear()
                m_stParentNames.Clear()
                m_stParents.Clear()
                m_intCurrentPage = 0
                m_intCurrentXPos = -1
                m_intCurrentYPos = -1
                LoadMenuEntries()
                PopulateMenu()
                m_meSelectedEntry = GetMenuEntryByPosition(m_intCurrentXPos, m_intCurrentYPos)
            Case "Save"
                SaveMenuEntries()
            ' Does nothing at the top level. Otherwise it pops all three navigation stacks
            ' together and restores the page that was showing before the sub-menu was opened.
            Case "Nav. Up"
                If m_stParents.Count > 0 Then
                    m_intCurrentPage = m_stParentPages.Pop
                    m_stParentNames.Pop()
                    m_stParents.Pop()
                    m_intCurrentXPos = -1
                    m_intCurrentYPos = -1
                    PopulateMenu()
                    m_meSelectedEntry = Nothing
                End If
            Case "Prev Page"
                ' Pages never go below 0, but Next Page has no upper limit. Moving to a page that
                ' has no entries simply shows an empty grid.
                If m_intCurrentPage > 0 Then m_intCurrentPage -= 1
                m_meSelectedEntry = GetMenuEntryByPosition(m_intCurrentXPos, m_intCurrentYPos)
                PopulateMenu()
            Case "Next Page"
                m_intCurrentPage += 1
                m_meSelectedEntry = GetMenuEntryByPosition(m_intCurrentXPos, m_intCurrentYPos)
                PopulateMenu()
            Case "Show All"
                ' Empty cells are drawn with their second UpdateProperties argument taken from
                ' this checked state, while real entries always pass True.
                m_blnShowAll = DirectCast(Me.utmManager.Tools("Show All"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked
                m_intCurrentXPos = -1
                m_intCurrentYPos = -1
                m_meSelectedEntry = Nothing
                PopulateMenu()
        End Select

        Me.pgProperties.SelectedObject = Me.m_meSelectedEntry

        UpdateSelectedItem()

        Me.utmManager.Tools("Create").SharedProps.Enabled = (m_intCurrentXPos >= 0 And m_intCurrentYPos >= 0) AndAlso _
                                                            (m_meSelectedEntry Is Nothing OrElse (Not m_meSelectedEntry.Exists))
        Me.utmManager.Tools("Delete").SharedProps.Enabled = (m_intCurrentXPos >= 0 And m_intCurrentYPos >= 0) AndAlso _
                                                            (Not m_meSelectedEntry Is Nothing AndAlso m_meSelectedEntry.Exists)

    End Sub

    ''' <summary>
    ''' Moves a dragged entry to the drop cell. The cells it will cover are checked first, and the
    ''' user is asked to confirm before anything is overwritten. Multi-cell sources count other
    ''' entries under their footprint; single-cell sources look only at the drop cell.
    ''' </summary>
    Private Sub PerformSwap(ByVal meSource As MenuEntry, ByVal pmbDest As Valtatia.Controls.ProductMenuButton)
        Dim intPosX, intPosY, intButtonPos As Integer
        Dim intOverlaps As Integer
        Dim meOverlapItem As MenuEntry

        intButtonPos = Array.IndexOf(m_aabButtons, pmbDest)

        intPosX = intButtonPos Mod 6
        intPosY = Int(intButtonPos / 6)

        Dim meDestItem As MenuEntry = GetMenuEntryByPosition(intPosX, intPosY)

        Dim blnOperationOK As Boolean
        Dim blnSourceContainsDest As Boolean

        If meSource.Width > 1 OrElse meSource.Height > 1 Then
            ' intCX walks columns and intCY walks rows. This counts other entries under the
            ' source's footprint at the drop cell, skipping the drop cell itself. A 2x2 source
            ' dropped at (3,1) checks (4,1), (3,2) and (4,2).
            For intCX As Integer = intPosX To intPosX + meSource.Width - 1
                For intCY As Integer = intPosY To intPosY + meSource.Height - 1
                    If (intCX <> intPosX OrElse intCY <> intPosY) Then
                        meOverlapItem = GetMenuEntryByPosition(intCX, intCY)
                        If Not meOverlapItem Is Nothing AndAlso meOverlapItem IsNot meSource Then
                            intOverlaps += 1
                        End If
                    End If
                Next
            Next
            ' Checks whether the source's current top-left cell lies inside its new footprint. For
            ' a 2x1 source at (2,0) dropped at (1,0), the footprint (1,0)-(2,0) contains (2,0).
            ' Swapping the destination back into (2,0) would put it under the moved source, so the
            ' destination is deleted instead.
            If (intPosX <= meSource.X AndAlso meSource.X <= intPosX + meSource.Width - 1 _
                AndAlso intPosY <= meSource.Y AndAlso meSource.Y <= intPosY + meSource.Height - 1) Then
                blnSourceContainsDest = True
            End If
        End If

        ' Empty target and no overlaps: move without asking. The shared block below then repeats
        ' the same move and refreshes the tool states.
        If intOverlaps = 0 AndAlso meDestItem Is Nothing Then
            blnOperationOK = True

            SetButton(m_aabButtons(meSource.X + (meSource.Y * 6)), Nothing)
            meSource.X = intPosX
            meSource.Y = intPosY
            SetButton(m_aabButtons(intButtonPos), meSource)
            m_meSelectedEntry = meSource
            m_intCurrentXPos = meSource.X
            m_intCurrentYPos = meSource.Y

        ElseIf intOverlaps = 0 AndAlso Not meDestItem Is Nothing Then

            ' Destination occupied, no other overlaps: swap without a prompt, unless the swap
            ' would land back under the source's footprint.
            If blnSourceContainsDest Then
                If MsgBox("This operation will overwrite the destination. No swap will be performed. Continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Overwrite Buttons") = MsgBoxResult.Yes Then
                    blnOperationOK = True
                Else
                    blnOperationOK = False
                End If
            Else
                blnOperationOK = True

            End If

        Else
            ' The count includes only cells other than the drop cell, so an occupied drop cell is
            ' handled by the swap or delete logic below and is not counted here.
            If MsgBox("Are you sure you want to overwrite " & intOverlaps & " buttons?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Overwrite Buttons") = MsgBoxResult.Yes Then
                blnOperationOK = True
            Else
                blnOperationOK = False
            End If
        End If

        If blnOperationOK Then
            If meSource.Width > 1 OrElse meSource.Height > 1 Then
                ' Removes every other entry under the new footprint, together with its sub-menus,
                ' before the source is moved onto those cells.
                For intCX As Integer = intPosX To intPosX + meSource.Width - 1
                    For intCY As Integer = intPosY To intPosY + meSource.Height - 1
                        If (intCX <> intPosX OrElse intCY <> intPosY) Then
                            meOverlapItem = GetMenuEntryByPosition(intCX, intCY)
                            If Not meOverlapItem Is Nothing AndAlso meOverlapItem IsNot meSource Then
                                SetButton(m_aabButtons(intCX + (intCY * 6)), Nothing)
                                DeleteMenuEntry(meOverlapItem)
                            End If
                        End If
                    Next
                Next
            End If
            If Not meDestItem Is Nothing AndAlso meDestItem IsNot meSource Then
                If blnSourceContainsDest Then
                    DeleteMenuEntry(meDestItem)
                    SetButton(m_aabButtons(meDestItem.X + (meDestItem.Y * 6)), Nothing)
                Else
                    ' A swap: the destination takes the source's old top-left cell, which must
                    ' happen before the source's X and Y are overwritten below.
                    meDestItem.X = meSource.X
                    meDestItem.Y = meSource.Y
                    SetButton(m_aabButtons(meSource.X + (meSource.Y * 6)), meDestItem)
                End If
            End If

            meSource.X = intPosX
            meSource.Y = intPosY
            SetButton(m_aabButtons(intButtonPos), meSource)
            m_meSelectedEntry = meSource
            m_intCurrentXPos = meSource.X
            m_intCurrentYPos = meSource.Y

            Me.pgProperties.SelectedObject = Me.m_meSelectedEntry

            UpdateSelectedItem()

            Me.utmManager.Tools("Create").SharedProps.Enabled = (m_intCurrentXPos >= 0 And m_intCurrentYPos >= 0) AndAlso _
                                                                (m_meSelectedEntry Is Nothing OrElse (Not m_meSelectedEntry.Exists))
            Me.utmManager.Tools("Delete").SharedProps.Enabled = (m_intCurrentXPos >= 0 And m_intCurrentYPos >= 0) AndAlso _
                                                                (Not m_meSelectedEntry Is Nothing AndAlso m_meSelectedEntry.Exists)

        End If

    End Sub

    ''' <summary>
    ''' New entries join the list at once, marked for insert under the current parent, if there is
    ''' one. They reach the database only on Save.
    ''' </summary>
    Private Function CreateMenuEntry(ByVal intXPos As Integer, ByVal intYPos As Integer, ByVal intPage As Integer) As MenuEntry
        Dim meEntry As MenuEntry = New MenuEntry()

        meEntry.X = intXPos
        meEntry.Y = intYPos
        meEntry.Page = intPage

        If m_stParents.Count > 0 Then
            meEntry.Parent = m_stParents.Peek
        End If

        m_lstMenuEntries.Add(meEntry)

        Return meEntry
    End Function

    ''' <summary>
    ''' Deletes the whole sub-tree first, taking a snapshot with ToList so the recursion can remove
    ''' items from m_lstMenuEntries. Entries that were never saved are dropped from the list; saved
    ''' ones stay flagged so Save can issue the database delete.
    ''' </summary>
    Private Sub DeleteMenuEntry(ByVal meEntry As MenuEntry)
        If DoesItemHaveChildren(meEntry.Identifier) Then
            For Each meItem As MenuEntry In (From item In m_lstMenuEntries Where item.Parent = meEntry.Identifier Select item).ToList()
                DeleteMenuEntry(meItem)
            Next
        End If
        meEntry.Delete()
        If meEntry.NeedDelete And meEntry.NeedInsert Then
            m_lstMenuEntries.Remove(meEntry)
        End If
    End Sub

    ''' <summary>
    ''' Writes every entry, including unchanged and deleted ones, because each entry's own flags
    ''' decide whether Save inserts, updates, deletes or skips it.
    ''' </summary>
    Private Sub SaveMenuEntries()
        For Each meEntry As MenuEntry In m_lstMenuEntries
            meEntry.Save()
        Next
    End Sub

    ''' <summary>
    ''' Loads the rows of every menu level at once. Navigation and paging then filter this single
    ''' list, so only Save and Reload touch the database again.
    ''' </summary>
    Private Sub LoadMenuEntries()
        Using dtItems As clsDbPosProductMenu.clsDtPosProductMenu = clsDbPosProductMenu.GetDataTable()
            m_lstMenuEntries.Clear()
            For Each drItem As clsDbPosProductMenu.clsDrPosProductMenu In dtItems.Rows
                m_lstMenuEntries.Add(New MenuEntry(drItem))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Walks backwards so abButton1 is brought to the front last. Lower-index buttons then sit
    ''' above higher ones, letting a button that spans several cells to the right or downward cover
    ''' the buttons behind it.
    ''' </summary>
    Private Sub SetMenuControlOrder()
        For intButtonCount As Integer = (m_aabButtons.Length - 1) To 0 Step -1
            m_aabButtons(intButtonCount).BringToFront()
        Next
    End Sub

    ''' <summary>
    ''' Redraws the current parent and page, using Nothing for the top level, and rebuilds the
    ''' breadcrumb label from the names stack.
    ''' </summary>
    Private Sub PopulateMenu()
        If m_stParents.Count > 0 Then
            PopulateMenu(m_stParents.Peek, m_intCurrentPage)
        Else
            PopulateMenu(Nothing, m_intCurrentPage)
        End If
        ' Stack enumeration lists the most recently pushed name first, so it is reversed to put
        ' the top-level sub-menu name leftmost.
        Me.lblPath.Text = "Path: \ " & String.Join(" \ ", m_stParentNames.Reverse().ToArray())
    End Sub

    ''' <summary>
    ''' Fills all 30 cells. First() throws when no live entry matches a cell, and the catch turns
    ''' that into Nothing so the cell is drawn blank. For a sub-menu, the nullable = comparison
    ''' never matches top-level entries, whose Parent is Nothing.
    ''' </summary>
    Private Sub PopulateMenu(ByVal gParent As Guid?, ByVal intPage As Integer)
        Dim intPosX, intPosY As Integer
        Dim meEntry As MenuEntry

        For intButtonNumber As Integer = 0 To m_aabButtons.Length - 1
            intPosX = intButtonNumber Mod 6
            intPosY = Int(intButtonNumber / 6)
            Try
                If gParent.HasValue Then
                    meEntry = (From meItem In m_lstMenuEntries Where ((meItem.Exists AndAlso meItem.Parent = gParent) AndAlso meItem.Page = intPage) And meItem.X = intPosX And meItem.Y = intPosY Select meItem).First()
                Else
                    meEntry = (From meItem In m_lstMenuEntries Where (meItem.Exists AndAlso meItem.Parent Is Nothing) AndAlso meItem.Page = intPage And meItem.X = intPosX And meItem.Y = intPosY Select meItem).First()
                End If
            Catch ex As Exception
                meEntry = Nothing
            End Try

            SetButton(m_aabButtons(intButtonNumber), meEntry)
        Next
        UpdateSelectedItem()
    End Sub

    ''' <summary>
    ''' Entries that have live children get a red frame colour and all others black. This is how
    ''' sub-menu buttons are told apart. Size is Width and Height times 128 pixels, so a 2x1 entry
    ''' is 256 by 128. Empty cells get a plain 128-pixel light-grey placeholder with default text
    ''' settings.
    ''' </summary>
    Private Sub SetButton(ByVal abButton As Valtatia.Controls.ProductMenuButton, ByVal meEntry As MenuEntry)
        If Not meEntry Is Nothing AndAlso meEntry.Exists Then
            If meEntry.Image Is Nothing Then
                If Me.DoesItemHaveChildren(meEntry.Identifier) Then
                    abButton.UpdateProperties(Nothing, True, meEntry.Text, New System.Drawing.Size(meEntry.Width * 128, meEntry.Height * 128), _
                                              Color.Red, meEntry.Font, meEntry.Alignment, meEntry.TextColor, meEntry.TextOutlineColor, meEntry.TextOutlineSize)
                Else
                    abButton.UpdateProperties(Nothing, True, meEntry.Text, New System.Drawing.Size(meEntry.Width * 128, meEntry.Height * 128), _
                                              Color.Black, meEntry.Font, meEntry.Alignment, meEntry.TextColor, meEntry.TextOutlineColor, meEntry.TextOutlineSize)
                End If
            Else
                If Me.DoesItemHaveChildren(meEntry.Identifier) Then
                    abButton.UpdateProperties(meEntry.Image, True, meEntry.Text, New System.Drawing.Size(meEntry.Width * 128, meEntry.Height * 128), _
                                              Color.Red, meEntry.Font, meEntry.Alignment, meEntry.TextColor, meEntry.TextOutlineColor, meEntry.TextOutlineSize)
                Else
                    abButton.UpdateProperties(meEntry.Image, True, meEntry.Text, New System.Drawing.Size(meEntry.Width * 128, meEntry.Height * 128), _
                                              Color.Black, meEntry.Font, meEntry.Alignment, meEntry.TextColor, meEntry.TextOutlineColor, meEntry.TextOutlineSize)
                End If
            End If

        Else
            If m_blnShowAll Then
                abButton.UpdateProperties(Nothing, True, "", New System.Drawing.Size(128, 128), Color.LightGray, Me.Font, Drawing.ContentAlignment.MiddleCenter, Color.Black, Color.White, 1.5D)
            Else
                abButton.UpdateProperties(Nothing, False, "", New System.Drawing.Size(128, 128), Color.LightGray, Me.Font, Drawing.ContentAlignment.MiddleCenter, Color.Black, Color.White, 1.5D)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws a 7-pixel border on the selected cell and 2 pixels on the rest. With no selection the
    ''' position is -1, -1, giving index -7, which matches no button, so none is highlighted.
    ''' </summary>
    Private Sub UpdateSelectedItem()
        Dim intPos As Integer

        intPos = m_intCurrentXPos + m_intCurrentYPos * 6

        For intCount As Integer = 0 To m_aabButtons.Length - 1
            If intCount = intPos Then
                m_aabButtons(intCount).BorderWidth = 7
            Else
                m_aabButtons(intCount).BorderWidth = 2
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts only live children, so a sub-menu whose buttons were all deleted loses its red frame.
    ''' Any exception from the query is treated as having no children.
    ''' </summary>
    Private Function DoesItemHaveChildren(ByVal guidEntry As Guid) As Boolean
        Try
            Return Not (From meItem In m_lstMenuEntries Where (meItem.Exists AndAlso meItem.Parent = guidEntry) Select meItem).Count() = 0
        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Finds the live entry whose top-left cell is exactly this position on the current parent and
    ''' page. Cells covered by a multi-cell entry that are not its top-left cell return Nothing, as
    ''' do the -1 positions.
    ''' </summary>
    Private Function GetMenuEntryByPosition(ByVal intXPos As Integer, ByVal intYPos As Integer) As MenuEntry
        Dim meTemp As MenuEntry
        If m_stParents.Count > 0 Then
            Dim gParent = m_stParents.Peek()
            meTemp = (From meItem In m_lstMenuEntries Where (meItem.Exists AndAlso meItem.Parent = gParent) _
                                    AndAlso meItem.X = intXPos AndAlso meItem.Y = intYPos _
                                    AndAlso meItem.Page = m_intCurrentPage Select meItem).FirstOrDefault()
        Else
            meTemp = (From meItem In m_lstMenuEntries Where (meItem.Exists AndAlso Not meItem.Parent.HasValue) AndAlso meItem.X = intXPos _
                                    AndAlso meItem.Y = intYPos AndAlso meItem.Page = m_intCurrentPage Select meItem).FirstOrDefault()
        End If

        Return meTemp
    End Function

    ''' <summary>
    ''' Runs on the worker thread started in frmPosProductMenu_Load, clearing and then refilling the
    ''' product cache.
    ''' </summary>
    Private Sub m_bwProductLoader_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles m_bwProductLoader.DoWork
        ProductCache.ClearCache()
        ProductCache.PopulateCache()
    End Sub

    ''' <summary>
    ''' The 30 designer buttons in reading order. A button's index i maps to column i Mod 6 and row
    ''' Int(i / 6).
    ''' </summary>
    Private m_aabButtons() As Valtatia.Controls.ProductMenuButton
    Private m_lstMenuEntries As New List(Of MenuEntry)

    Private m_intCurrentPage As Integer = 0
    ''' <summary>
    ''' -1 in both positions means no cell is selected. Create, Delete and the highlight all test
    ''' for this.
    ''' </summary>
    Private m_intCurrentXPos As Integer = -1
    Private m_intCurrentYPos As Integer = -1
    ''' <summary>
    ''' Starts True, matching the toolbar's Show All state only if the designer sets that button
    ''' checked by default.
    ''' </summary>
    Private m_blnShowAll As Boolean = True

    ''' <summary>
    ''' The three navigation stacks are pushed and popped together and must always have the same
    ''' depth.
    ''' </summary>
    Private m_stParents As New Stack(Of Guid)
    Private m_stParentPages As New Stack(Of Integer)
    Private m_stParentNames As New Stack(Of String)

    Private WithEvents m_bwProductLoader As New System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' The entry shown in the property grid. It can be Nothing while a cell position is still
    ''' selected.
    ''' </summary>
    Private m_meSelectedEntry As MenuEntry

End Class
