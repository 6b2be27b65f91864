namespace Infragistics.Win.UltraWinSchedule.WeekView
{
	/// <summary>
	/// Flags enumeration used to describe the state of a <see cref="UltraWeekExecSummaryPaneDayElement"/>.
	/// </summary>
	[System.Flags]
	public enum UltraWeekViewState
	{
		/// <summary>
		/// Specifies this element represents a <c>day</c>. This flag is set in combination with <see cref="PivotItemIsDay"/>.
		/// </summary>
		Day = 0x1,

		DayFirst = 0x2,

		DayLast = 0x4,

		ActivityInEditMode = 0x8,

		/// <summary>
		/// Specifies that the <see cref="UltraWeekExecSummaryPaneDayElement.PivotItem"/> is activity.
		/// </summary>
		PivotItemIsActivity = 0x10,

		/// <summary>
		/// Specifies that the <see cref="UltraWeekExecSummaryPaneDayElement.PivotItem"/> is day.
		/// </summary>
		PivotItemIsDay = 0x20,

		/// <summary>
		/// Separate bits for top and bottom half, tested independently.
		/// </summary>
		DayIsHalfHeightOnTop = 0x40,

		DayIsHalfHeightOnBottom = 0x80,

		SelectedAppointments = 0x100,

		/// <summary>
		/// Named in the negative, so this bit is set when nothing is selected and cleared when a
		/// selection exists.
		/// </summary>
		NoSelectedActivities = 0x200,

		AutoAppointmentDialogEnabled = 0x400,

		ActivityIsLocked = 0x800,

		/// <summary>
		/// Each value is a distinct single bit, so states combine with bitwise OR and are tested
		/// individually with HasFlag or a mask.
		/// </summary>
		NextDayIsInMinMaxRange = 0x1000,

		PreviousDayIsInMinMaxRange = 0x2000,

		AppointmentInEditMode = 0x4000,

		NoteInEditMode = 0x8000
	}
}
