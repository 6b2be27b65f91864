''' <summary>
''' a Filter class, used by <see cref="ILoyaltyApi.GetTransactions"/>.  All fields are optional but are really intended to narrow down your result set becuase there may be a lot of orders.
''' </summary>
Public Class Filter
    ''' <summary>
    ''' pay with cash or pay with points
    ''' </summary>
    Public Property TransactionType As TransactionFilterTypeEnum = TransactionFilterTypeEnum.Any
    ''' <summary>
    ''' pending or complete
    ''' </summary>
    Public Property TransactionStatus As TransactionFilterTypeEnum = TransactionFilterTypeEnum.Any
    ''' <summary>
    ''' the start of the date range.  If not passed, will default to the beginning of time, so you might want to set it ;)
    ''' </summary>
    Public Property StartTimestamp As Date = Nothing
    ''' <summary>
    ''' the end of the date range.  If not passed, will default to the end of time.
    ''' </summary>
    Public Property EndTimestamp As Date = DateTime.MaxValue

    ''' <summary>
    ''' a convenience routine to create a Filter of all pending transactions.  Does not set the time.
    ''' </summary>
    Public Shared Function Pending() As Filter
        Return New Filter() With {.TransactionStatus = TransactionFilterTypeEnum.PayWithCash}
    End Function

    ''' <summary>
    ''' a convenience routine to create a Filter of all completed transactions.  Does not set the time.
    ''' </summary>
    Public Shared Function Complete() As Filter
        Return New Filter() With {.TransactionStatus = TransactionFilterTypeEnum.PayWithPoints}
    End Function

    ''' <summary>
    ''' a convenience routine to create a Filter of all transactions between midnight this morning and midnight tonight.
    ''' </summary>
    Public Shared Function Today() As Filter
        ' Now is read once so both ends of the range come from the same instant, even if midnight
        ' passes during the call.
        Dim dtNow As Date = DateTime.Now
        ' .Date drops the time of day. Both ends are local midnights one day apart.
        Return New Filter() With {.StartTimestamp = dtNow.Date, .EndTimestamp = dtNow.Date.AddDays(1)}
    End Function

    ''' <summary>
    ''' a convenience routine to create a Filter of all transactions since the start of the current week.  The start of the week is calculated as the most recent instance of your CultureInfo.DateTimeFormat.FirstDayOfWeek property (defined in your control panel
    ''' as being Sunday, Monday, Tuesday etc.)
    ''' </summary>
    Public Shared Function ThisWeek() As Filter
        Dim dtNow As Date = DateTime.Now
        Dim dowFirstDayOfWeek As DayOfWeek = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.FirstDayOfWeek
        ' Subtracting DayOfWeek values gives -6 to 6. Wednesday (3) minus Monday (1) is 2, so the
        ' start moves back two days.
        Dim intDiffDays As Integer = dtNow.Date.DayOfWeek - dowFirstDayOfWeek
        ' A negative difference means the first day of the week is later in the enum than today.
        ' Sunday (0) minus Monday (1) is -1, plus 7 is 6, which lands on the previous Monday.
        If intDiffDays < 0 Then intDiffDays += 7
        dtNow = dtNow.Date.AddDays(-intDiffDays)
        ' The range always spans the full seven days from the week's first day, including days not
        ' yet reached.
        Return New Filter() With {.StartTimestamp = dtNow, .EndTimestamp = dtNow.AddDays(7)}
    End Function

    ''' <summary>
    ''' a convenience routine to create a Filter of all transactions since the start of the current week.  The start of the week is calculated as the most recent instance of your passed dowFirstDayOfWeek parameter (Sunday, Monday, Tuesday etc.)
    ''' </summary>
    Public Shared Function ThisWeek(dowFirstDayOfWeek As DayOfWeek) As Filter
        Dim dtNow As Date = DateTime.Now
        ' This uses the same arithmetic as the culture-based overload, with the caller choosing
        ' the first day of the week.
        Dim intDiffDays As Integer = dtNow.Date.DayOfWeek - dowFirstDayOfWeek
        If intDiffDays < 0 Then intDiffDays += 7
        dtNow = dtNow.Date.AddDays(-intDiffDays)
        Return New Filter() With {.StartTimestamp = dtNow, .EndTimestamp = dtNow.AddDays(7)}
    End Function

    ''' <summary>
    ''' a convenience routine to create a Filter of all transactions since the start of the current month.
    ''' </summary>
    Public Shared Function ThisMonth() As Filter
        Dim dtNow As Date = DateTime.Now
        ' The time of day is dropped by building day 1 of the current month at midnight.
        dtNow = New Date(dtNow.Year, dtNow.Month, 1)
        ' AddMonths rolls over the year, so a start of 1 December ends on 1 January of the next
        ' year.
        Return New Filter() With {.StartTimestamp = dtNow, .EndTimestamp = dtNow.AddMonths(1)}
    End Function
End Class
