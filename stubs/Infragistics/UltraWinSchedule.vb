' Stand-in for the vendor's schedule controls (namespace Infragistics.Win.UltraWinSchedule) as frmCalendar
' uses them: UltraCalendarInfo keeps the holidays and the selection, UltraMonthViewSingle draws one month
' with its holidays, lets the user page months, select a day or a holiday, and passes keys and double
' clicks to the form.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win

Namespace Global.Infragistics.Win.UltraWinSchedule

    Public Enum TipStyleActivity
        [Default] = 0
        Hide
        Show
    End Enum

    Public Enum WeekendDisplayStyleEnum
        Full = 0
        Compressed
        None
    End Enum

    Public Enum ViewStyle
        [Default] = 0
        Standard
        Office2007
    End Enum

    Public Class Holiday
        Public Property StartDate As Date
        Public Property Name As String
        Public Property Tag As Object
    End Class

    Public Class HolidaysCollection
        Inherits System.Collections.ObjectModel.Collection(Of Holiday)
        Private ReadOnly m_Info As UltraCalendarInfo

        Friend Sub New(info As UltraCalendarInfo)
            m_Info = info
        End Sub

        Public Overloads Function Add(holidayDate As Date, name As String) As Holiday
            Dim h As New Holiday With {.StartDate = holidayDate.Date, .Name = name}
            Add(h)
            Return h
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As Holiday)
            MyBase.InsertItem(index, item)
            m_Info.OnChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim h = Me(index)
            MyBase.RemoveItem(index)
            m_Info.Deselect(h)
            m_Info.OnChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            m_Info.Deselect(Nothing)
            m_Info.OnChanged()
        End Sub
    End Class

    Public Class DateRange
        Public Sub New(startDate As Date, endDate As Date)
            Me.StartDate = startDate
            Me.EndDate = endDate
        End Sub

        Public ReadOnly Property StartDate As Date
        Public ReadOnly Property EndDate As Date
    End Class

    Public Class DataBindings
        Public Property AllDayEventMember As String
        Public Property StartDateTimeMember As String
        Public Property EndDateTimeMember As String
        Public Property SubjectMember As String
        Public Property BindingContextControl As Control
    End Class

    ''' <summary>The calendar's data: holidays, selected holidays and selected date ranges.</summary>
    Public Class UltraCalendarInfo
        Inherits Component
        Private ReadOnly m_Holidays As HolidaysCollection
        Friend ReadOnly SelectedHolidayList As New List(Of Holiday)
        Friend ReadOnly SelectedRangeList As New List(Of DateRange)
        ''' <summary>
        ''' This stub only stores the appointment and owner bindings and never reads data through
        ''' them, whereas the vendor component uses them to load appointments and owners from a
        ''' bound data source.
        ''' </summary>
        Private ReadOnly m_Appointments As New DataBindings
        Private ReadOnly m_Owners As New DataBindings

        Public Event AfterSelectedHolidaysChange As EventHandler
        Friend Event Changed As EventHandler

        Public Sub New()
            m_Holidays = New HolidaysCollection(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property Holidays As HolidaysCollection
            Get
                Return m_Holidays
            End Get
        End Property

        Public ReadOnly Property SelectedHolidays As IReadOnlyList(Of Holiday)
            Get
                Return SelectedHolidayList
            End Get
        End Property

        Public ReadOnly Property SelectedDateRanges As IReadOnlyList(Of DateRange)
            Get
                Return SelectedRangeList
            End Get
        End Property

        Public ReadOnly Property DataBindingsForAppointments As DataBindings
            Get
                Return m_Appointments
            End Get
        End Property

        Public ReadOnly Property DataBindingsForOwners As DataBindings
            Get
                Return m_Owners
            End Get
        End Property

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Selects a day, and the holiday clicked on that day (or none).</summary>
        Friend Sub SelectDay(day As Date, holiday As Holiday)
            SelectedRangeList.Clear()
            SelectedRangeList.Add(New DateRange(day, day))
            Dim changed = If(holiday Is Nothing, SelectedHolidayList.Count > 0, Not SelectedHolidayList.SequenceEqual({holiday}))
            SelectedHolidayList.Clear()
            If holiday IsNot Nothing Then SelectedHolidayList.Add(holiday)
            OnChanged()
            If changed Then RaiseEvent AfterSelectedHolidaysChange(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Drops a removed holiday (or all, for Nothing) from the selection.</summary>
        Friend Sub Deselect(holiday As Holiday)
            Dim n = SelectedHolidayList.Count
            If holiday Is Nothing Then SelectedHolidayList.Clear() Else SelectedHolidayList.Remove(holiday)
            If SelectedHolidayList.Count <> n Then RaiseEvent AfterSelectedHolidaysChange(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class UltraCalendarLook
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property ViewStyle As ViewStyle
    End Class

    ''' <summary>One month as six weeks of days, with a header to page between months.</summary>
    Public Class UltraMonthViewSingle
        Inherits Control
        Implements ISupportInitialize
        Private m_Info As UltraCalendarInfo
        Private m_Month As New Date(Date.Today.Year, Date.Today.Month, 1)
        Private Const HeaderHeight As Integer = 44

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            BackColor = Color.White
        End Sub

        Public Property CalendarInfo As UltraCalendarInfo
            Get
                Return m_Info
            End Get
            Set(value As UltraCalendarInfo)
                If m_Info IsNot Nothing Then RemoveHandler m_Info.Changed, AddressOf Info_Changed
                m_Info = value
                If m_Info IsNot Nothing Then AddHandler m_Info.Changed, AddressOf Info_Changed
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' CalendarLook (with its ViewStyle), AutoAppointmentDialog, GesturesEnabled,
        ''' ShowClickToAddIndicator, TipStyleActivity and WeekendDisplayStyle are only stored here.
        ''' Neither painting nor mouse handling reads them, so setting them changes nothing on
        ''' screen. In the vendor control they do change the view, for example Compressed puts
        ''' Saturday and Sunday in one column. They also decide whether the appointment dialog opens
        ''' on its own.
        ''' </summary>
        Public Property CalendarLook As UltraCalendarLook
        Public Property AutoAppointmentDialog As Boolean
        Public Property GesturesEnabled As DefaultableBoolean
        Public Property ShowClickToAddIndicator As DefaultableBoolean
        Public Property TipStyleActivity As TipStyleActivity
        Public Property WeekendDisplayStyle As WeekendDisplayStyleEnum

        ''' <summary>The first day of the month shown.</summary>
        Public Property ShownMonth As Date
            Get
                Return m_Month
            End Get
            Set(value As Date)
                m_Month = New Date(value.Year, value.Month, 1)
                Invalidate()
            End Set
        End Property

        Private Sub Info_Changed(sender As Object, e As EventArgs)
            Invalidate()
        End Sub

        Private Function FirstShownDay() As Date
            Return m_Month.AddDays(-CInt(m_Month.DayOfWeek))
        End Function

        Private Function CellBounds(index As Integer) As Rectangle
            Dim w = Math.Max(1, ClientSize.Width \ 7)
            Dim h = Math.Max(1, (ClientSize.Height - HeaderHeight) \ 6)
            Return New Rectangle((index Mod 7) * w, HeaderHeight + (index \ 7) * h, w, h)
        End Function

        Private Function HolidaysOn(day As Date) As List(Of Holiday)
            If m_Info Is Nothing Then Return New List(Of Holiday)
            Return m_Info.Holidays.Where(Function(h) h.StartDate.Date = day).ToList()
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim bold As New Font(Font, FontStyle.Bold)
            TextRenderer.DrawText(g, "<", bold, New Rectangle(0, 0, 30, 24), ForeColor)
            TextRenderer.DrawText(g, ">", bold, New Rectangle(ClientSize.Width - 30, 0, 30, 24), ForeColor)
            TextRenderer.DrawText(g, m_Month.ToString("MMMM yyyy"), bold, New Rectangle(30, 0, ClientSize.Width - 60, 24), ForeColor)
            For d = 0 To 6
                Dim r = CellBounds(d)
                TextRenderer.DrawText(g, CType(d, DayOfWeek).ToString().Substring(0, 3), Font, New Rectangle(r.X, 24, r.Width, 20), ForeColor)
            Next
            Dim first = FirstShownDay()
            For i = 0 To 41
                Dim day = first.AddDays(i)
                Dim r = CellBounds(i)
                Dim selected = m_Info IsNot Nothing AndAlso m_Info.SelectedRangeList.Any(Function(x) x.StartDate.Date = day)
                Using br As New SolidBrush(If(selected, Color.LightSteelBlue, If(day.Month = m_Month.Month, Color.White, Color.WhiteSmoke)))
                    g.FillRectangle(br, r)
                End Using
                g.DrawRectangle(Pens.LightGray, r)
                TextRenderer.DrawText(g, day.Day.ToString(), Font, New Point(r.X + 2, r.Y + 2), If(day.Date = Date.Today, Color.Red, ForeColor))
                Dim y = r.Y + Font.Height + 4
                For Each h In HolidaysOn(day)
                    Dim hr As New Rectangle(r.X + 2, y, r.Width - 4, Font.Height + 2)
                    Dim isSel = m_Info.SelectedHolidayList.Contains(h)
                    g.FillRectangle(If(isSel, Brushes.SteelBlue, Brushes.LightYellow), hr)
                    TextRenderer.DrawText(g, h.Name, Font, hr, If(isSel, Color.White, Color.Black), TextFormatFlags.EndEllipsis Or TextFormatFlags.Left)
                    y += Font.Height + 3
                Next
            Next
            bold.Dispose()
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            If e.Y < 24 Then
                If e.X < 30 Then ShownMonth = m_Month.AddMonths(-1)
                If e.X > ClientSize.Width - 30 Then ShownMonth = m_Month.AddMonths(1)
            ElseIf e.Y >= HeaderHeight AndAlso m_Info IsNot Nothing Then
                Dim first = FirstShownDay()
                For i = 0 To 41
                    Dim r = CellBounds(i)
                    If r.Contains(e.Location) Then
                        Dim day = first.AddDays(i)
                        Dim idx = (e.Y - (r.Y + Font.Height + 4)) \ (Font.Height + 3)
                        Dim hols = HolidaysOn(day)
                        m_Info.SelectDay(day, If(e.Y >= r.Y + Font.Height + 4 AndAlso idx < hols.Count, hols(idx), Nothing))
                        Exit For
                    End If
                Next
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Return (keyData And Keys.KeyCode) <> Keys.Tab
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
