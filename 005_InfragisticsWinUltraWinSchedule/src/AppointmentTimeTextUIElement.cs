/*
 * Shows an appointment's start or end time as padded text in a month view, drawn with Office 2007
 * constituent appearance. GetWidth decides whether that time appears and how wide it is. It
 * formats the time by the control's time display style, measures the text, and returns 0 when the
 * time is hidden or too wide for its share of the row.
 */
using System;
using Infragistics.Win;
using System.Windows.Forms;
using Infragistics.Win.Layout;
using System.Drawing;

namespace Infragistics.Win.UltraWinSchedule
{
	public class AppointmentTimeTextUIElement : Infragistics.Win.TextUIElement
	{
		public AppointmentTimeTextUIElement( UIElement parent, string text ) : base( parent, text )
		{
			this.Padding = AppointmentTimeTextUIElement.padding;
		}

		public void Initialize( string text )
		{
			this.Text = text;		
		}

		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			ScheduleDrawUtility.InitAppearanceForConstituentActivityElement_Office2007(this.Parent, ref appearance, ref requestedProps);
		}

		internal static int horizontalPadding = 1;
		private static Size padding = new Size(horizontalPadding, 0);
		
		#region GetWidth
		internal static int GetWidth( UltraMonthViewSingleBase scheduleControl, Appointment appointment, int availableWidth, ref AppearanceData appData, bool endTime, out string displayText, out bool isClock )
		{
			displayText = string.Empty;
			isClock = false;

			bool isMultiDay = appointment.IsMultiDay;
			
			DateTime startTime = appointment.StartDateTime;
			// Multi-day appointments that start exactly at midnight hide their start time;
			// single-day appointments always show it.
			bool displayStartTime = !isMultiDay || ( startTime.Hour > 0 || startTime.Minute > 0 );

			DateTime endDateTime = appointment.EndDateTime;
			bool displayEndTime = scheduleControl.AppointmentEndTimeVisible && ( endDateTime.Hour > 0 || endDateTime.Minute > 0 );

			if ( endTime && !displayEndTime )
				return 0;

			if ( !endTime && !displayStartTime )
				return 0;

			displayText = AppointmentTimeTextUIElement.GetFormattedAppointmentTime(scheduleControl, appointment, endTime, out isClock );

			// With no text, the Clock style reserves the clock image width, while None takes no
			// space.
			if ( displayText.Length == 0 )
			{
				if ( !isClock )
					return 0;
				else
					return scheduleControl.GetClockImageSizeConst();
			}
			
			Size elementSize = scheduleControl.MeasureString(appData,null,displayText);
			int width= elementSize.Width;
			// Padding is added on both sides, matching the padding size set in the constructor.
			width += AppointmentTimeTextUIElement.horizontalPadding * 2;

			double divisor = 1;
			if ( isMultiDay )
			{
				// The available width is split into a fraction per style. For example, 200 pixels
				// for a single-day end time gives 50. A measured width of 48 plus 2 padding is 50,
				// which is not less than 50, so the method returns 0.
				divisor = displayStartTime && displayEndTime ? 5.0 : 4.0 ;
			}
			else
			{
				divisor = endTime ? 4.0 : 2.0;
			}

			availableWidth	= (int)(availableWidth / divisor);
			int retWidth = 0;
			if( width < availableWidth)
			{
				retWidth= width;   
			}
			return retWidth;
		}

		private static string GetFormattedAppointmentTime(UltraMonthViewSingleBase scheduleControl, Appointment appointment, bool endTime, out bool isClock )
		{
			DateTime time = endTime ? appointment.EndDateTime : appointment.StartDateTime;

			TimeDisplayStyleEnum displayStyle = scheduleControl.TimeDisplayStyle;
		
			isClock = false;

			string dispText = string.Empty;
		
			switch ( displayStyle )
			{
				case TimeDisplayStyleEnum.Clock:
				case TimeDisplayStyleEnum.None:
					// Clock produces no text but flags the clock image; None produces neither.
					isClock = displayStyle == TimeDisplayStyleEnum.Clock;
					break;
				case TimeDisplayStyleEnum.Time12Hour:
					dispText = scheduleControl.GetTimeWithAMPMDesignator(time, true);
					break;
				case TimeDisplayStyleEnum.Time24Hour:
					dispText = time.ToString("HH:mm");
					break;
				case TimeDisplayStyleEnum.UseSystemSetting:
					dispText = UltraScheduleControlBase.GetFormattedAppointmentTime(appointment, endTime);
					break;
			}

			return dispText;
		}
		#endregion //GetWidth

	}
}
