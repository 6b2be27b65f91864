''' <summary>
''' ImageGallery Control for WinForms
''' </summary>
<System.ComponentModel.DefaultEventAttribute("ItemSelected")> _
Public Class ImageGallery
    Inherits System.Windows.Forms.UserControl

#Region "Private Variables"

    ''' <summary>
    ''' The cell size comes from these values, but thumbnails are drawn at their own size and
    ''' centered rather than scaled, so these constants only set how much room each cell reserves.
    ''' </summary>
    Private Const THUMB_WIDTH As Integer = 90
    Private Const THUMB_HEIGHT As Integer = 90

    ''' <summary>
    ''' Space around each thumbnail cell; every layout helper adds Left+Right and Top+Bottom to the
    ''' cell size, so changing it reflows both columns and rows.
    ''' </summary>
    Private m_pPropPadding As System.Windows.Forms.Padding = New Padding(5)
    ''' <summary>
    ''' Declared WithEvents so its CollectionChanged event reaches the handler below; the collection
    ''' is given this control as its owner.
    ''' </summary>
    Private WithEvents m_slvicItems As ImageGalleryItemCollection = New ImageGalleryItemCollection(Me)
    ''' <summary>
    ''' Off-screen bitmap that each paint draws into before copying to the screen; m_gCanvas draws
    ''' on it, and the two are rebuilt together whenever the client size changes.
    ''' </summary>
    Private m_bmpBackBuffer As System.Drawing.Bitmap
    Private m_gCanvas As System.Drawing.Graphics
    ''' <summary>
    ''' The current selection, or Nothing; the SelectedItem setter only stores Nothing or an item
    ''' found in Items.
    ''' </summary>
    Private m_slviSelected As ImageGalleryItem

#End Region ' Private Variables

#Region "Constructors/Destructor"

    Public Sub New()
        Call InitializeComponent()
    End Sub

#End Region ' Constructors/Destructor

#Region "Custom Events"

    ''' <summary>
    ''' Raised whenever the selection changes, including when it is cleared, in which case the item
    ''' carried by the event is Nothing.
    ''' </summary>
    Public Event ItemSelected(ByVal sender As Object, ByVal e As ImageGalleryItemSelectedEventArgs)
    ''' <summary>
    ''' Raised for a mouse double-click or the Enter key, and only while an item is selected.
    ''' </summary>
    Public Event ItemDoubleClicked(ByVal sender As Object, ByVal e As ImageGalleryItemDoubleClickEventArgs)

#End Region 'Custom Events

#Region "Properties"

    Public Property ItemPadding() As System.Windows.Forms.Padding
        Get
            Return Me.m_pPropPadding
        End Get
        Set(ByVal value As System.Windows.Forms.Padding)

            ' Padding changes the cell size, so the scroll range must be recomputed before the
            ' repaint.
            Me.m_pPropPadding = value
            Me.UpdateScrollRegion()
            Me.Invalidate()

        End Set
    End Property

    Public ReadOnly Property Items() As ImageGalleryItemCollection
        Get
            Return Me.m_slvicItems
        End Get
    End Property

    ''' <summary>
    ''' Setting the item that is already selected raises no event, and setting a non-null item that
    ''' is not in Items is silently ignored.
    ''' </summary>
    Public Property SelectedItem() As ImageGalleryItem
        Get
            Return Me.m_slviSelected
        End Get
        Set(ByVal value As ImageGalleryItem)

            ' Check if the item is already selected
            If value Is Me.m_slviSelected Then
                Return
            End If

            If value Is Nothing Then

                Me.m_slviSelected = value

                ' Clearing the selection still raises ItemSelected, with Nothing as the item.
                RaiseEvent ItemSelected(Me, New ImageGalleryItemSelectedEventArgs(Me.m_slviSelected))

                ' Ensures a Refresh of the UserControl Client Area
                Call Me.Refresh()

            ElseIf Me.m_slvicItems.Contains(value) Then

                Me.m_slviSelected = value

                ' Scroll into Target
                Dim rcItem As Rectangle = Me.GetItemBounds(Me.m_slvicItems.IndexOf(Me.m_slviSelected))
                ' GetItemBounds returns the cell in content coordinates that ignore scrolling, so
                ' subtracting Value gives its position on screen. Example: a cell with top 234 and
                ' bottom 351, Value 0 and a client height of 300 puts the bottom at 351, below the
                ' view, so Value becomes 51 and the cell's bottom edge meets the bottom of the
                ' view; a cell above the view is instead aligned to the top.
                If rcItem.Top - Me.sbScroll.Value < 0 Then
                    Me.sbScroll.Value = rcItem.Top
                ElseIf rcItem.Bottom - Me.sbScroll.Value > Me.ClientRectangle.Height Then
                    Me.sbScroll.Value = rcItem.Bottom - Me.ClientRectangle.Height
                End If

                ' The event fires after the scroll position has been updated, and Refresh then
                ' repaints at once instead of waiting for the message queue.
                RaiseEvent ItemSelected(Me, New ImageGalleryItemSelectedEventArgs(Me.m_slviSelected))

                ' Ensures a Refresh of the UserControl Client Area
                Call Me.Refresh()

            End If

        End Set
    End Property

#End Region ' Properties

#Region "Items Collection Events"

    ''' <summary>
    ''' Any change to the item list can change the row count, so the scroll range is recomputed and
    ''' the control repainted.
    ''' </summary>
    Private Sub m_slvicItems_CollectionChanged(ByVal sender As Object) Handles m_slvicItems.CollectionChanged
        Me.UpdateScrollRegion()
        Me.Invalidate()
    End Sub

#End Region ' Items Collection Events

#Region "ImageGallery Control Events"

    ''' <summary>
    ''' Sizes the back buffer to the client area before the first paint.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Create BackBuffer
        Call BackBufferCreate(Me.ClientRectangle.Width, Me.ClientRectangle.Height)

        MyBase.OnLoad(e)

    End Sub

    ''' <summary>
    ''' The buffer must match the new client size because OnPaint copies it unscaled at the origin;
    ''' the column count also depends on the width, so the scroll range is recomputed afterwards.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)

        ' Create BackBuffer
        Call BackBufferCreate(Me.ClientRectangle.Width, Me.ClientRectangle.Height)

        MyBase.OnResize(e)

        Me.UpdateScrollRegion()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Left empty because DrawControl clears the whole back buffer with BackColor on every paint,
    ''' so erasing the screen first would only add flicker.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Prevent Default Backgound to be Drawed
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' The frame is composed off screen first and then copied in one call, so partly drawn
        ' items never show.
        Call DrawControl(Me.m_gCanvas)

        Call BackBufferFlip(e.Graphics)

        MyBase.OnPaint(e)

    End Sub

#End Region ' ImageGallery Control Events

#Region "Paint Backbuffer Tasks"

    ''' <summary>
    ''' The old graphics object and bitmap are disposed before they are replaced. Both dimensions
    ''' are forced to at least 1 because a Bitmap cannot be created with zero width or height, which
    ''' occurs while the client area is collapsed.
    ''' </summary>
    Private Sub BackBufferCreate(ByVal intWidth As Integer, ByVal intHeight As Integer)
        If Not Me.m_gCanvas Is Nothing Then Me.m_gCanvas.Dispose()
        If Not Me.m_bmpBackBuffer Is Nothing Then Me.m_bmpBackBuffer.Dispose()

        Me.m_bmpBackBuffer = New System.Drawing.Bitmap(Math.Max(intWidth, 1), Math.Max(intHeight, 1))
        Me.m_gCanvas = System.Drawing.Graphics.FromImage(Me.m_bmpBackBuffer)
    End Sub

    Private Sub BackBufferFlip(ByVal gCanvas As System.Drawing.Graphics)
        gCanvas.DrawImageUnscaled(Me.m_bmpBackBuffer, 0, 0)
        gCanvas.Flush()
    End Sub

    ''' <summary>
    ''' Releases both drawing objects and sets the fields to Nothing so later null checks see them
    ''' as gone.
    ''' </summary>
    Private Sub BackBufferDestroy()
        If Not Me.m_gCanvas Is Nothing Then
            Me.m_gCanvas.Dispose()
            Me.m_gCanvas = Nothing
        End If

        If Not Me.m_bmpBackBuffer Is Nothing Then
            Me.m_bmpBackBuffer.Dispose()
            Me.m_bmpBackBuffer = Nothing
        End If
    End Sub

#End Region ' Paint Backbuffer Tasks

#Region "Helper Functions"

    ''' <summary>
    ''' Returns a whole cell, padding included, in coordinates that ignore scrolling; the column
    ''' count uses the client width minus the scroll bar width and is never below 1. Example:
    ''' padding 5 and a font height of 13 give cells of 106 by 117; a client width of 350 and a
    ''' scroll bar 17 wide give Int(333/106) = 3 columns, so index 7 lands in column 1, row 2, at
    ''' (106, 234).
    ''' </summary>
    Private Function GetItemBounds(ByVal intIndex As Integer) As Rectangle
        Dim intItemWidth As Integer = Me.m_pPropPadding.Left + Me.m_pPropPadding.Right + ImageGallery.THUMB_WIDTH + 6
        Dim intItemHeight As Integer = Me.m_pPropPadding.Top + Me.m_pPropPadding.Bottom + ImageGallery.THUMB_HEIGHT + Me.Font.Height + 4

        Dim intCols As Integer = Math.Max(Int((Me.ClientRectangle.Width - Me.sbScroll.Width) / intItemWidth), 1)

        Dim intWidthIndex As Integer = intIndex Mod intCols
        Dim intHeightIndex As Integer = Int(intIndex / intCols)

        Return New Rectangle(intWidthIndex * intItemWidth, intHeightIndex * intItemHeight, intItemWidth, intItemHeight)
    End Function

    ''' <summary>
    ''' Uses the same grid as GetItemBounds, but inset by the padding and shifted up by the scroll
    ''' position, giving the on-screen area DrawControl fills. For index 7 with the numbers above
    ''' and Value 200, that is X 111, Y 39, width 96, height 107.
    ''' </summary>
    Private Function GetItemDrawingBounds(ByVal intIndex As Integer) As Rectangle
        Dim intItemWidth As Integer = Me.m_pPropPadding.Left + Me.m_pPropPadding.Right + ImageGallery.THUMB_WIDTH + 6
        Dim intItemHeight As Integer = Me.m_pPropPadding.Top + Me.m_pPropPadding.Bottom + ImageGallery.THUMB_HEIGHT + Me.Font.Height + 4

        Dim intCols As Integer = Math.Max(Int((Me.ClientRectangle.Width - Me.sbScroll.Width) / intItemWidth), 1)

        Dim intWidthIndex As Integer = intIndex Mod intCols
        Dim intHeightIndex As Integer = Int(intIndex / intCols)

        Return New Rectangle(intWidthIndex * intItemWidth + Me.m_pPropPadding.Left, intHeightIndex * intItemHeight + Me.m_pPropPadding.Top - Me.sbScroll.Value, intItemWidth - Me.m_pPropPadding.Left - Me.m_pPropPadding.Right, intItemHeight - Me.m_pPropPadding.Top - Me.m_pPropPadding.Bottom)
    End Function

    ''' <summary>
    ''' Total pixel height of all rows, used as the scroll bar Maximum; no items give 0, which
    ''' disables scrolling. Example: 7 items in 3 columns span Int(6/3)+1 = 3 rows, so 3 * 117 =
    ''' 351.
    ''' </summary>
    Private Function ContentHeight() As Integer
        If Me.m_slvicItems.Count = 0 Then Return 0

        Dim intItemWidth As Integer = Me.m_pPropPadding.Left + Me.m_pPropPadding.Right + ImageGallery.THUMB_WIDTH + 6
        Dim intItemHeight As Integer = Me.m_pPropPadding.Top + Me.m_pPropPadding.Bottom + ImageGallery.THUMB_HEIGHT + Me.Font.Height + 4

        Dim intCols As Integer = Math.Max(Int((Me.ClientRectangle.Width - Me.sbScroll.Width) / intItemWidth), 1)
        Return Int((Me.m_slvicItems.Count - 1) / intCols) * intItemHeight + intItemHeight
    End Function

    ''' <summary>
    ''' Reverses the grid layout: the column comes from X alone and the row from Y plus the scroll
    ''' position. Example: X 250 and Y 50 with Value 200 give column Int(250/106) = 2 and row
    ''' Int(250/117) = 2, so index 2*3+2 = 8; with only 8 items that is past the end and Nothing is
    ''' returned.
    ''' </summary>
    Private Function GetItemFromHitPoint(ByVal intXPos As Integer, ByVal intYPos As Integer) As ImageGalleryItem
        Dim intItemWidth As Integer = Me.m_pPropPadding.Left + Me.m_pPropPadding.Right + ImageGallery.THUMB_WIDTH + 6
        Dim intItemHeight As Integer = Me.m_pPropPadding.Top + Me.m_pPropPadding.Bottom + ImageGallery.THUMB_HEIGHT + Me.Font.Height + 4

        Dim intCols As Integer = Math.Max(Int((Me.ClientRectangle.Width - Me.sbScroll.Width) / intItemWidth), 1)

        Dim intWidthIndex As Integer = Int(intXPos / intItemWidth)
        Dim intIndex As Integer = Int((intYPos + Me.sbScroll.Value) / intItemHeight) * intCols + intWidthIndex

        ' Without the column check, clicks in the strip right of the last full column would map
        ' onto the next row's first items.
        If intWidthIndex >= intCols Or intIndex >= Me.m_slvicItems.Count Then
            Return Nothing
        Else
            Return Me.m_slvicItems(intIndex)
        End If
    End Function

    ''' <summary>
    ''' First index on the topmost row that is partly visible. Example: Value 200 gives row
    ''' Int(200/117) = 1, so index 3. Clamping to Count rather than Count-1 lets the drawing loop
    ''' run zero times when the view lies past the items.
    ''' </summary>
    Private Function GetFirstVisibleIndex() As Integer
        Dim intItemWidth As Integer = Me.m_pPropPadding.Left + Me.m_pPropPadding.Right + ImageGallery.THUMB_WIDTH + 6
        Dim intItemHeight As Integer = Me.m_pPropPadding.Top + Me.m_pPropPadding.Bottom + ImageGallery.THUMB_HEIGHT + Me.Font.Height + 4

        Dim intCols As Integer = Math.Max(Int((Me.ClientRectangle.Width - Me.sbScroll.Width) / intItemWidth), 1)
        Dim intIndex As Integer = Int((Me.sbScroll.Value) / intItemHeight) * intCols

        ' Enshures a correct Index
        If intIndex > Me.m_slvicItems.Count Then
            intIndex = Me.m_slvicItems.Count
        End If

        Return intIndex
    End Function

    ''' <summary>
    ''' Last index on the bottom row that is partly visible, clamped to the final item. Example:
    ''' Value 200 and a client height of 300 give row Int(500/117) = 4, so index 4*3+2 = 14, reduced
    ''' to Count-1 when fewer items exist; with no items it becomes -1 and nothing is drawn.
    ''' </summary>
    Private Function GetLastVisibleIndex() As Integer
        Dim intItemWidth As Integer = Me.m_pPropPadding.Left + Me.m_pPropPadding.Right + ImageGallery.THUMB_WIDTH + 6
        Dim intItemHeight As Integer = Me.m_pPropPadding.Top + Me.m_pPropPadding.Bottom + ImageGallery.THUMB_HEIGHT + Me.Font.Height + 4

        Dim intCols As Integer = Math.Max(Int((Me.ClientRectangle.Width - Me.sbScroll.Width) / intItemWidth), 1)
        Dim intIndex As Integer = Int((Me.sbScroll.Value + Me.ClientRectangle.Height) / intItemHeight) * intCols + (intCols - 1)

        ' Enshures a correct Index
        If intIndex >= Me.m_slvicItems.Count Then
            intIndex = Me.m_slvicItems.Count - 1
        End If

        Return intIndex
    End Function

    ''' <summary>
    ''' Keeps the scroll bar in step with the layout: one page is the client height, one small step
    ''' is one row, and the range covers the full content height.
    ''' </summary>
    Private Sub UpdateScrollRegion()
        Me.sbScroll.LargeChange = Me.ClientRectangle.Height
        Me.sbScroll.SmallChange = Me.m_pPropPadding.Top + Me.m_pPropPadding.Bottom + ImageGallery.THUMB_HEIGHT + Me.Font.Height + 4
        Me.sbScroll.Maximum = Math.Max(Me.ContentHeight(), 0)

        ' Maximum is positive only while there are items.
        Me.sbScroll.Enabled = Me.sbScroll.Maximum > 0

        ' Enshure correct Value
        If Me.sbScroll.Value > Me.sbScroll.Maximum - Me.sbScroll.LargeChange And Me.sbScroll.Maximum - Me.sbScroll.LargeChange >= 0 Then
            Me.sbScroll.Value = Me.sbScroll.Maximum - Me.sbScroll.LargeChange
        End If
    End Sub

#End Region ' Helper Functions

#Region "VScrollBar Control Events"

    ''' <summary>
    ''' Both scroll handlers only repaint, because the drawing helpers read Value directly.
    ''' </summary>
    Private Sub sbScroll_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles sbScroll.Scroll
        Call Me.Invalidate()
    End Sub

    Private Sub sbScroll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbScroll.ValueChanged
        Call Me.Invalidate()
    End Sub

#End Region ' VScrollBar Control Events

#Region "Mouse/Keyboard Events"

    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)

        ' The wheel delta moves the view by that many pixels, upward for a positive delta; the
        ' result is clamped to the last page and then to 0, so content shorter than the view stays
        ' at the top.
        Dim intPosition As Integer = sbScroll.Value - e.Delta

        If intPosition > sbScroll.Maximum - sbScroll.LargeChange Then intPosition = sbScroll.Maximum - sbScroll.LargeChange
        If intPosition < 0 Then intPosition = 0

        sbScroll.Value = intPosition

        Call Invalidate()

        MyBase.OnMouseWheel(e)

    End Sub
    ''' <summary>
    ''' Claims the navigation keys so they reach OnKeyDown instead of moving focus between controls.
    ''' </summary>
    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Windows.Forms.Keys.PageUp, Windows.Forms.Keys.PageDown, Windows.Forms.Keys.[End], Windows.Forms.Keys.Home, Windows.Forms.Keys.Down, Windows.Forms.Keys.Up, Windows.Forms.Keys.Right, Windows.Forms.Keys.Left
                Return True
            Case Else
                Return MyBase.IsInputKey(keyData)
        End Select
    End Function
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim intIndex As Integer = -1

        ' The base call runs first so KeyDown handlers can set Handled and suppress the built-in
        ' navigation.
        MyBase.OnKeyDown(e)

        If Not e.Handled And Me.m_slvicItems.Count > 0 Then
            Dim intItemWidth As Integer = Me.m_pPropPadding.Left + Me.m_pPropPadding.Right + ImageGallery.THUMB_WIDTH + 6
            Dim intItemHeight As Integer = Me.m_pPropPadding.Top + Me.m_pPropPadding.Bottom + ImageGallery.THUMB_HEIGHT + Me.Font.Height + 4

            Dim intCols As Integer = Math.Max(Int((Me.ClientRectangle.Width - Me.sbScroll.Width) / intItemWidth), 1)
            ' Rows that fit fully in the view, at least 1; PageUp and PageDown move by rows times
            ' columns.
            Dim intRows As Integer = Math.Max(Int((Me.ClientRectangle.Height) / intItemHeight), 1)

            ' With no selection, keys pick a starting item: Up takes the first item of the last
            ' row, for example Int(6/3)*3 = 6 for 7 items in 3 columns; End takes the last item;
            ' PageDown takes the first item of the second page; the rest take the first item.
            If Me.m_slviSelected Is Nothing Then
                If e.KeyCode = System.Windows.Forms.Keys.Up Then
                    intIndex = Int((Me.m_slvicItems.Count - 1) / intCols) * intCols
                ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
                    intIndex = 0
                ElseIf e.KeyCode = System.Windows.Forms.Keys.Left Then
                    intIndex = 0
                ElseIf e.KeyCode = System.Windows.Forms.Keys.Right Then
                    intIndex = 0
                ElseIf e.KeyCode = System.Windows.Forms.Keys.Home Then
                    intIndex = 0
                ElseIf e.KeyCode = System.Windows.Forms.Keys.[End] Then
                    intIndex = Me.m_slvicItems.Count - 1
                ElseIf e.KeyCode = System.Windows.Forms.Keys.PageUp Then
                    intIndex = 0
                ElseIf e.KeyCode = System.Windows.Forms.Keys.PageDown Then
                    intIndex = intRows * intCols
                End If
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Up Then
                ' Up and Down move a whole row by stepping a full column count.
                intIndex = Me.m_slvicItems.IndexOf(Me.m_slviSelected) - intCols
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
                intIndex = Me.m_slvicItems.IndexOf(Me.m_slviSelected) + intCols
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Left Then
                intIndex = Me.m_slvicItems.IndexOf(Me.m_slviSelected) - 1
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Right Then
                intIndex = Me.m_slvicItems.IndexOf(Me.m_slviSelected) + 1
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Home Then
                intIndex = 0
            ElseIf e.KeyCode = System.Windows.Forms.Keys.[End] Then
                intIndex = Me.m_slvicItems.Count - 1
            ElseIf e.KeyCode = System.Windows.Forms.Keys.PageUp Then
                intIndex = Me.m_slvicItems.IndexOf(Me.m_slviSelected) - intCols * intRows
            ElseIf e.KeyCode = System.Windows.Forms.Keys.PageDown Then
                intIndex = Me.m_slvicItems.IndexOf(Me.m_slviSelected) + intCols * intRows
            End If

            ' An index below zero leaves the selection unchanged, so Up, Left or PageUp near the
            ' start does nothing. An index past the end is clamped to the last item. Keys not
            ' handled above leave the index at -1.
            If intIndex > -1 Then
                Me.SelectedItem = Me.m_slvicItems(Math.Max(Math.Min(intIndex, Me.m_slvicItems.Count - 1), 0))
            End If

            ' Enter acts like a double-click on the current selection.
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                If Not Me.SelectedItem Is Nothing Then
                    RaiseEvent ItemDoubleClicked(Me, New ImageGalleryItemDoubleClickEventArgs(Me.SelectedItem))
                End If
            End If
        End If

    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseDown(e)

        ' Only the left button selects; clicking empty space gets Nothing from GetItemFromHitPoint
        ' and so clears the selection.
        If CBool(e.Button And System.Windows.Forms.MouseButtons.Left) Then
            Me.SelectedItem = Me.GetItemFromHitPoint(e.X, e.Y)
        End If

    End Sub

    Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)

        MyBase.OnDoubleClick(e)

        ' Relies on the preceding mouse down having already selected the item under the pointer.
        If Not Me.SelectedItem Is Nothing Then
            RaiseEvent ItemDoubleClicked(Me, New ImageGalleryItemDoubleClickEventArgs(Me.SelectedItem))
        End If

    End Sub

#End Region ' Mouse/Keyboard Events

#Region "Drawing Code"

    ''' <summary>
    ''' Clears the buffer, then draws only the visible index range, each item as an optional
    ''' highlight fill, a thumbnail and a one-line label.
    ''' </summary>
    Private Sub DrawControl(ByVal gCanvas As System.Drawing.Graphics)

        gCanvas.Clear(Me.BackColor)

        With Me.m_gCanvas

            ' Variables
            Dim slviItem As ImageGalleryItem
            Dim rcBounds As Rectangle

            ' Create the DrawingPart
            Dim intFirstIndex As Integer = Me.GetFirstVisibleIndex
            Dim intLastIndex As Integer = Me.GetLastVisibleIndex

            ' Each thumbnail is drawn at its own size, centered horizontally in the cell and
            ' aligned to its top; a 90-pixel thumbnail in a 96-pixel area starts 3 pixels in.
            Dim i As Integer

            ' Create Brush
            Using sbrStringForeColor As New SolidBrush(Me.ForeColor)
                ' Iterate through Items

                For i = intFirstIndex To intLastIndex
                    ' Get the Current Item
                    slviItem = Me.m_slvicItems(i)

                    ' Get Bounding Rectangle
                    rcBounds = Me.GetItemDrawingBounds(i)

                    ' Draw Selected Rectangle
                    If slviItem Is Me.m_slviSelected Then gCanvas.FillRectangle(SystemBrushes.Highlight, rcBounds)

                    ' Draw Thumbnail Bitmap
                    If Not slviItem.Thumbnail Is Nothing Then gCanvas.DrawImageUnscaled(slviItem.Thumbnail, CInt(rcBounds.X + (rcBounds.Width - slviItem.Thumbnail.Width) / 2), rcBounds.Y)

                    ' Draw Text Label
                    Using sfrTextFormat As New StringFormat(StringFormatFlags.LineLimit)

                        ' The label is centered in a strip one font height tall at the bottom of
                        ' the cell and trimmed with an ellipsis when too wide; LineLimit keeps a
                        ' partly clipped line from showing.
                        sfrTextFormat.Alignment = StringAlignment.Center
                        sfrTextFormat.LineAlignment = StringAlignment.Center
                        sfrTextFormat.Trimming = StringTrimming.EllipsisCharacter

                        ' Selected items use the system highlight text color so the label stays
                        ' readable on the highlight fill.
                        If slviItem Is Me.m_slviSelected Then
                            gCanvas.DrawString(slviItem.Text, Me.Font, SystemBrushes.HighlightText, New RectangleF(rcBounds.X, rcBounds.Y + rcBounds.Height - Me.Font.Height, rcBounds.Width, Me.Font.Height), sfrTextFormat)
                        Else
                            gCanvas.DrawString(slviItem.Text, Me.Font, sbrStringForeColor, New RectangleF(rcBounds.X, rcBounds.Y + rcBounds.Height - Me.Font.Height, rcBounds.Width, Me.Font.Height), sfrTextFormat)
                        End If

                    End Using
                Next i
            End Using
        End With

    End Sub

#End Region ' Drawing Code

#Region "ImageGallery Control Event Classes"

    ''' <summary>
    ''' Provides <see cref="ImageGalleryItem"/> Information
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ImageGalleryItemSelectedEventArgs : Inherits System.EventArgs

        ''' <summary>
        ''' The item whose selection raised the event; Nothing when the selection was cleared.
        ''' </summary>
        Private m_slviItem As ImageGalleryItem
        Public ReadOnly Property Item() As ImageGalleryItem
            Get
                Return Me.m_slviItem
            End Get
        End Property

        ''' <summary>
        ''' Protected Friend limits creation of these arguments to this assembly and derived types.
        ''' </summary>
        Protected Friend Sub New(ByVal slviItem As ImageGalleryItem)
            Me.m_slviItem = slviItem
        End Sub

    End Class

    ''' <summary>
    ''' Provides <see cref="ImageGalleryItem"/> Information
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ImageGalleryItemDoubleClickEventArgs : Inherits System.EventArgs

        ''' <summary>
        ''' The item that was selected when the double-click or Enter key occurred.
        ''' </summary>
        Private m_slviItem As ImageGalleryItem
        Public ReadOnly Property Item() As ImageGalleryItem
            Get
                Return Me.m_slviItem
            End Get
        End Property

        Protected Friend Sub New(ByVal slviItem As ImageGalleryItem)
            Me.m_slviItem = slviItem
        End Sub
    End Class

#End Region ' ImageGallery Control Event Classes

End Class
