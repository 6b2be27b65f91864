using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.UltraWinScrollBar;
using Infragistics.Win.UltraWinSchedule.TimelineView;

namespace Infragistics.Win.UltraWinSchedule.Timeline
{
	#region TimelineScrollManagerBase Class
	internal class TimelineScrollManagerBase
	{
		#region Private Variables

		/// <summary>
		/// Supplies the primary and visible intervals, metrics, scroll settings and the hosting
		/// control that every calculation here reads.
		/// </summary>
		private ITimelineControl timelineControl = null;
		/// <summary>
		/// Created lazily by HScrollBarInfo, which also wires its Scroll and ValueChanged events to
		/// this manager.
		/// </summary>
		private ScrollBarInfo hScrollBar;
		/// <summary>
		/// Set by Scroll only for the length of a programmatic call (UIAction.None); while it is
		/// true, OnScroll_Horizontal skips Notify.
		/// </summary>
		internal bool isScrollingProgrammatically = false;
		/// <summary>
		/// Starts true so that the first read of HScrollBarInfo pushes minimum, maximum, change
		/// sizes and the centered thumb value onto the new bar.
		/// </summary>
		private bool hScrollDirty = true;

		/// <summary>
		/// The true scroll position, in whole minutes after DateTime.MinValue: 0 is
		/// DateTime.MinValue and 1440 is one day later. ToScrollUnits and FromScrollUnits convert
		/// between this value and a DateTime.
		/// </summary>
		private ulong valueInMinutes = 0;
		/// <summary>
		/// Written as a side effect of every read of HorizontalSmallChange; it holds the last
		/// computed small step in minutes, never less than 1.
		/// </summary>
		private uint minutesPerTick = 0;
		
		/// <summary>
		/// One instance, modified in place by GetVisibleDateTimeRange, so every caller that holds
		/// it sees later changes.
		/// </summary>
		private DateTimeRange visibleDateTimeRange = null;
		
		// To speed up painting we'll cache the current results of where the elements are going to 
		// be painted based on the visible date range.
		//
		private Dictionary<DateTimeInterval, List<ColumnPositioningHelper>> columnPositioningHelpers;
		
		// For mouse panning we should not recalc the column positioning as we will be moving the
		// entire area.
		//
		private bool useCachedColumnPositions = false;

		#endregion // Private Variables

		/// <summary>
		/// Subscribes to the control's Resize event so the scroll metrics are recomputed when the
		/// area changes size; Dispose removes the same handler.
		/// </summary>
		internal TimelineScrollManagerBase( ITimelineControl timelineControl )
		{
			this.timelineControl = timelineControl;

			UltraScheduleControlBase control = this.timelineControl.Control;
			if (null != control)
				control.Resize += new EventHandler(OnTimelineAreaResize);
		}

		/// <summary>
		/// Creates the bar on first use with the control's appearances and scroll bar look. Each
		/// read after that, including the first, runs VerifyHorizontalMetrics, so a read is also
		/// what applies dirtied metrics.
		/// </summary>
		internal ScrollBarInfo HScrollBarInfo
		{
			get
			{
				if (this.hScrollBar == null)
				{
					this.hScrollBar = new ScrollBarInfo(
						this.timelineControl.Control, System.Windows.Forms.Orientation.Horizontal, timelineControl.Control.Appearances );
					this.hScrollBar.ScrollBarLook = this.timelineControl.CalendarLook.ScrollBarLook;

					this.hScrollBar.Scroll += new ScrollEventHandler( OnScroll_Horizontal );
					this.hScrollBar.ValueChanged += new EventHandler(OnHorizontalScrollValueChanged);
				}

				// This runs on every access, not only at creation. VerifyHorizontalMetrics clears
				// hScrollDirty before it reads this property again, so the nested read does no
				// further work and does not recurse.
				this.VerifyHorizontalMetrics();

				return this.hScrollBar;
			}
		}

		#region OnScroll_Horizontal

		/// <summary>
		/// Runs for each event from the horizontal scroll bar. The position is updated first and
		/// only then are listeners told, and EndScroll is not passed on through Notify.
		/// </summary>
		private void OnScroll_Horizontal( object sender, ScrollEventArgs e )
		{
			this.OnHorizontalScroll( e );

			// do not notify that a scrolling operation has been started
			if ( !this.isScrollingProgrammatically && e.Type != ScrollEventType.EndScroll )
                this.Notify(Orientation.Horizontal, e.Type, Infragistics.Win.UIActionNotification.UIAction.ScrollBar);
		}

		#endregion //OnScroll_Horizontal

		#region Notify

		/// <summary>
		/// Hook with an empty body; derived managers override it to report scroll actions. It is
		/// called from OnScroll_Horizontal and from Scroll.
		/// </summary>
		internal virtual void Notify( System.Windows.Forms.Orientation orientation, System.Windows.Forms.ScrollEventType scrollEventType, Infragistics.Win.UIActionNotification.UIAction action )
		{
		}

		#endregion //Notify

		#region OnHorizontalScroll

		/// <summary>
		/// Finds the new minute position for a scroll event. GetHorizontalScrollValue handles
		/// calendar steps for month and year resolutions. Any other case takes its direction from
		/// the sign of NewValue - OldValue (overridden for decrement events) and its size from the
		/// small or large change. The result is then moved onto an enabled date and checked against
		/// the logical day. The range-changed hook is raised only when valueInMinutes actually
		/// changed.
		/// </summary>
		private void OnHorizontalScroll( System.Windows.Forms.ScrollEventArgs args )
		{
			UltraScheduleControlBase control = this.timelineControl.Control;

			// positionChanged tracks whether we had to modify the value
			//
			bool positionChanged = false;
			System.Windows.Forms.ScrollEventType newScrollEventType = args.Type;

			// The bar's movement decides only the direction and, for thumb events, whether there
			// was any movement; its size in bar units is not used as minutes, except for First,
			// Last and EndScroll, which keep this absolute difference as their step.
			int relativeChange = args.NewValue - args.OldValue;
			bool atBegining = relativeChange < 0;
			ulong newValue = (ulong)Math.Abs(relativeChange);

			ulong value = 0;

			// The calendar path sets the value directly and skips the enabled-date and logical-day
			// checks below.
			if ( this.GetHorizontalScrollValue( this.valueInMinutes, newScrollEventType, out value ) )
			{
				// positionChanged records whether the position really moved, so the range-changed
				// event is raised only on a real change.
				positionChanged = this.valueInMinutes != value;
				SetValueInMinutes(value);
			}
			else
			{
				int smallChange = this.HorizontalSmallChange;
				int largeChange = this.HorizontalLargeChange;
				// Reading HScrollBarInfo here also makes sure hScrollBar is not null before the
				// field is used directly on the next line.
				int maxScrollValue = this.HScrollBarInfo.MaximumDragValue;
				int minScrollValue = hScrollBar.Minimum;
				bool extraEventFired = false;

				// A decrement always moves backward, even when the bar did not move
				// (relativeChange of 0 at the minimum) or reported a positive difference.
				switch ( newScrollEventType )
				{
					case System.Windows.Forms.ScrollEventType.SmallDecrement:
					case System.Windows.Forms.ScrollEventType.LargeDecrement:
						atBegining = true;
						break;
				}

				switch ( newScrollEventType )
				{
					// For First and Last only the event args value is moved to the bar's ends; the
					// minute step stays the absolute difference computed above.
					case System.Windows.Forms.ScrollEventType.First:
						args.NewValue = minScrollValue;
						break;
					case System.Windows.Forms.ScrollEventType.Last:
						args.NewValue = maxScrollValue;
						break;
					case System.Windows.Forms.ScrollEventType.SmallIncrement:
					case System.Windows.Forms.ScrollEventType.SmallDecrement:
                        newValue = (ulong)smallChange;

						// If we hit the min/max values and the dayhelper had to reset the value we may not fire
						// an appropriate eventtype. Since the range still changes but we really are not changing 
						// the actual scrollbar value we can fire the EndScroll from here.
						//
						if (relativeChange == 0)
						{
							if (args.NewValue >= maxScrollValue ||
								args.NewValue <= minScrollValue)
							{
								extraEventFired = true;
							}
						}
						break;
					case System.Windows.Forms.ScrollEventType.LargeDecrement:
					case System.Windows.Forms.ScrollEventType.LargeIncrement:
						newValue = (ulong)largeChange;
						break;
					// Thumb dragging moves by one small step per event, however far the thumb
					// moved. For example, a ThumbTrack from 500 to 520 with a 60-minute small
					// change adds 60 minutes, not 20. No movement (newValue 0) adds nothing.
					case System.Windows.Forms.ScrollEventType.ThumbPosition:
					case System.Windows.Forms.ScrollEventType.ThumbTrack:
						if (newValue > 0)
							newValue = (ulong)smallChange;
						break;
					// Ending a scroll only marks the view dirty; the step stays the bar's
					// difference, which is usually 0.
					case System.Windows.Forms.ScrollEventType.EndScroll:
						this.NotifyHorizontalScroll();
						break;
				}

				positionChanged =
                    SetValueInMinutes(atBegining ? valueInMinutes - newValue : valueInMinutes + newValue);

				DateTime newDate = this.FromScrollUnits(this.valueInMinutes);
				DateTime adjustedDate = newDate;

				// When the new date is reported as not enabled, the position jumps to the adjusted
				// date supplied by the helper, and that jump also counts as a change.
				if (!ElementUtilities.EnabledStateFromDateRange(control, newDate, newDate, false, out adjustedDate))
				{
					bool modifiedMinutes = SetValueInMinutes(ToScrollUnits(adjustedDate));

					// We need to track if the value was modified.
					//
					positionChanged = positionChanged || modifiedMinutes;
				}

				// This clamps only args.NewValue, keeping the thumb at least one large change from
				// either end; valueInMinutes is not affected.
				if (args.Type == System.Windows.Forms.ScrollEventType.ThumbPosition)
					this.VerifyScrollValue( System.Windows.Forms.Orientation.Horizontal, args );

				// The logical-day check runs last, so an enabled-date adjustment can still be
				// moved onto a logical-day boundary in the direction of travel.
				this.VerifyForLogicalDay(ref this.valueInMinutes, 
					atBegining ? LogicalDayScrollDirectionBias.Backward : LogicalDayScrollDirectionBias.Forward);

				// The nested EndScroll call has OldValue equal to NewValue, so it adds no step. It
				// dirties the view and can still raise the range-changed event if the enabled-date
				// or logical-day checks move the value.
				if (extraEventFired)
				{
					ScrollEventArgs finalArgs = new ScrollEventArgs(ScrollEventType.EndScroll, args.OldValue, args.NewValue);
					this.OnHorizontalScroll(finalArgs);
				}
			}

            if (positionChanged)
                this.RaiseVisibleDateTimeRangeChanged(VisibleDateTimeRangeChangedReason.ScrollPosition, 
                    Infragistics.Win.UIActionNotification.UIAction.ScrollBar);
		}

		/// <summary>
		/// Checks the current position against the logical day with a forward bias and reports
		/// whether it was moved.
		/// </summary>
		internal bool VerifyForLogicalDay()
		{
			return this.VerifyForLogicalDay(ref this.valueInMinutes, LogicalDayScrollDirectionBias.Forward);
		}

		/// <summary>
		/// Moves a minute value that falls outside the logical day containing it onto that day's
		/// bounds. It returns false with the value untouched when the primary interval has no
		/// logical-day support, when no logical extent is found, or when the logical duration
		/// equals the default one. It returns true only when the value was rewritten.
		/// </summary>
		private bool VerifyForLogicalDay(ref ulong valueInMinutes, LogicalDayScrollDirectionBias bias)
		{
			DateTimeInterval interval = this.timelineControl.PrimaryInterval;

			if (!interval.SupportsLogicalDay)
				return false;

			DateTime date = DateTime.MinValue.AddMinutes(valueInMinutes);
			DateTime startExtent = date.Date;
			DateTime endExtent = date.Date;
			TimeSpan logicalStart = TimeSpan.Zero;
			TimeSpan logicalDuration = UltraCalendarInfo.defaultLogicalDayDuration;

			bool isLogical = UltraScheduleControlBase.GetLogicalDayExtent(
                timelineControl.CalendarInfo, timelineControl.PrimaryInterval, date,
				out startExtent, out endExtent,
				out logicalStart, out logicalDuration,
				this.timelineControl.SupportsOnlyEvenlyDivisibleOffsets );

			if (!isLogical || logicalDuration == UltraCalendarInfo.defaultLogicalDayDuration)
				return false;

			DateTime boundDate = date;
			bool verified = TimeInterval.VerifyForLogicalDay(ref boundDate, startExtent, endExtent, logicalStart, logicalDuration, bias == LogicalDayScrollDirectionBias.Forward, interval.NormalSpan );

			// TimeInterval.VerifyForLogicalDay could not bound the date, so it lies before
			// startExtent or after endExtent, and the bias decides which side it snaps to.
			if (!verified)
			{
				// if we're here then we are between the end of the extent and the start of the selection
				// start so we need to bound ourselves
				switch (bias)
				{
					// Moving backward, a date past the extent goes to endExtent, and a date before
					// it goes to the previous day's endExtent.
					case LogicalDayScrollDirectionBias.Backward:
						if (date > endExtent)
							boundDate = endExtent;
						else if (date < startExtent)
							boundDate = endExtent.AddDays(-1);

						break;
					// Moving forward, a date past the extent goes to startExtent on the next day,
					// and a date before it goes to startExtent.
					case LogicalDayScrollDirectionBias.Forward:
						if (date > endExtent)
							boundDate = startExtent.AddDays(1);
						else if (date < startExtent)
							boundDate = startExtent;
						break;
				}
			}

			if (boundDate != date)
			{
				// Converts back to whole minutes after DateTime.MinValue; the fraction of a minute
				// is truncated.
				valueInMinutes = (uint)boundDate.Subtract(DateTime.MinValue).TotalMinutes;
				return true;
			}

			return false;
		}

		#endregion //OnHorizontalScroll	

		#region NotifyHorizontalScroll

		/// <summary>
		/// Only marks the control element dirty, which makes it repaint with the new range.
		/// </summary>
		private void NotifyHorizontalScroll()
		{
			this.DirtyView();
		}

		#endregion //NotifyHorizontalScroll

		#region OnVerticalScroll

		/// <summary>
		/// Hook with an empty body for derived managers that scroll vertically; the base class
		/// handles only horizontal scrolling.
		/// </summary>
		internal virtual void OnVerticalScroll( System.Windows.Forms.ScrollEventArgs args )
		{
		}

		#endregion //OnVerticalScroll

		#region HScrollValueInMinutes

		public ulong HScrollValueInMinutes
		{
			get
			{
				return this.valueInMinutes;
			}
		}

		#endregion //HScrollValueInMinutes	
    
		#region SynchronizeHScroll

		/// <summary>
		/// Same as the full overload with no UI action to report.
		/// </summary>
		internal void SynchronizeHScroll(DateTime dateTime, bool centerScrollThumb, bool fireEvent)
		{
			this.SynchronizeHScroll(dateTime, centerScrollThumb, fireEvent, Infragistics.Win.UIActionNotification.UIAction.None);
		}

		/// <summary>
		/// Moves the position to dateTime, corrects it for the logical day in the direction of
		/// travel, and then places the thumb: either in the middle, or offset from its current
		/// place by as many bar units as minutes between the old position and dateTime. The thumb
		/// is kept inside HorizontalMin..HorizontalMax. The range-changed event fires only if
		/// fireEvent is set and the value set before the logical-day correction differed from the
		/// previous one.
		/// </summary>
		internal void SynchronizeHScroll(DateTime dateTime, bool centerScrollThumb, bool fireEvent, Infragistics.Win.UIActionNotification.UIAction uiAction)
		{
			ulong previousValueInMinutes = this.valueInMinutes;

            bool positionChanged =
                this.SetValueInMinutes(this.ToScrollUnits(dateTime));

			LogicalDayScrollDirectionBias bias = this.valueInMinutes < previousValueInMinutes ? LogicalDayScrollDirectionBias.Backward : LogicalDayScrollDirectionBias.Forward;
			this.VerifyForLogicalDay(ref this.valueInMinutes, bias);

			this.DirtyView();
			// Applies any dirtied metrics first, which resets the thumb to half the maximum; the
			// SetScrollValue call below then overrides that value.
			this.VerifyHorizontalMetrics();

			ScrollBarInfo sbInfo = this.HScrollBarInfo;
			int min = this.HorizontalMin;
			int max = this.HorizontalMax;
			// HorizontalMin is always 0, so half the span is also the midpoint of the bar.
			int center = (max - min) / 2;

			// Position the thumb relative to the previous scroll position based on
			// how far the date being scrolled to is from it.
			if (!centerScrollThumb)
			{
				DateTime startValueDateTime = DateTime.MinValue.AddMinutes(previousValueInMinutes);
				int currentValue = sbInfo.Value;
				// The delta is measured to the requested dateTime, not to the logical-day-adjusted
				// value. For example, an old position of 10:00 with the thumb at 5000 and a target
				// of 12:30 gives 150 and a thumb at 5150 before clamping.
				int deltaMinutes = (int)dateTime.Subtract(startValueDateTime).TotalMinutes;
				center = currentValue + deltaMinutes;
			}

			center = Math.Max(center, min);
			center = Math.Min(center, max);

			this.SetScrollValue( sbInfo, center );

			if ( fireEvent )
				if (positionChanged)
                    this.RaiseVisibleDateTimeRangeChanged(VisibleDateTimeRangeChangedReason.ScrollPosition, uiAction);
		}

		#endregion // SynchronizeHScroll

		#region HorizontalSmallChange

		/// <summary>
		/// The small step in minutes is the scroll settings' SmallChange when it is positive, and
		/// otherwise the primary interval's NormalSpan. Whole minutes are taken and raised to at
		/// least 1: a 15-minute span gives 15, and a 30-second span gives 0, raised to 1. The
		/// result is also stored in minutesPerTick.
		/// </summary>
		public int HorizontalSmallChange
		{
			get
			{
				DateTimeInterval interval = this.timelineControl.PrimaryInterval;
				HorizontalScrollSettings settings = null;
				bool hasSettings = this.timelineControl.GetHorizontalScrollSettings(out settings);
				TimeSpan smallChange = hasSettings ? settings.SmallChange : TimeSpan.Zero;
				TimeSpan step = smallChange > TimeSpan.Zero ? smallChange : interval.NormalSpan;

				minutesPerTick = Math.Max((uint)step.TotalMinutes, (uint)1);

				return (int)this.minutesPerTick;
			}
		}

		#endregion //HorizontalSmallChange

		#region GetHorizontalScrollValue

		/// <summary>
		/// Computes a calendar step for small or large increments and decrements when the primary
		/// interval's resolution is Month or Year. It returns false in every other case, and also
		/// when the settings give a positive TimeSpan change but no month or year count, so that
		/// the caller steps by minutes instead.
		/// </summary>
		private bool GetHorizontalScrollValue( ulong currentValue, System.Windows.Forms.ScrollEventType scrollEventType, out ulong newValue )
		{
			newValue = currentValue;

            switch (scrollEventType)
            {
                case ScrollEventType.SmallDecrement:
                case ScrollEventType.SmallIncrement:
                case ScrollEventType.LargeDecrement:
                case ScrollEventType.LargeIncrement:
                {
					int incr = scrollEventType == System.Windows.Forms.ScrollEventType.SmallIncrement || scrollEventType == System.Windows.Forms.ScrollEventType.LargeIncrement ? 1 : -1;
                    bool smallChange = scrollEventType == System.Windows.Forms.ScrollEventType.SmallIncrement || scrollEventType == System.Windows.Forms.ScrollEventType.SmallDecrement;

					HorizontalScrollSettings settings = null;
					bool hasSettings = this.timelineControl.GetHorizontalScrollSettings(out settings);
					// The TimeSpan from the settings for the requested size (small or large), or
					// zero when no settings exist; it is used only to decide whether to give up on
					// the calendar path.
					TimeSpan amountToChange = hasSettings ? smallChange ? settings.SmallChange : settings.LargeChange : TimeSpan.Zero;

					// standard interval settings
					DateTimeInterval interval = this.timelineControl.PrimaryInterval;
					TimeScaleResolution resn = interval.TimeScaleResolution;
					int intervalValue = interval.Interval;

					// based on the resolution the behavior differs
					switch (resn)
					{
						case TimeScaleResolution.Month:
						{
							int amountToScroll = hasSettings? (smallChange ? settings.SmallChangeMonth : settings.LargeChangeMonth) : 0;

							if (amountToScroll == 0 && amountToChange > TimeSpan.Zero)
								return false;

							// Default month steps are the interval's own count for a small change
							// and six months for a large one.
							if (amountToScroll == 0)
								amountToScroll = smallChange ? intervalValue : 6;

							DateTime scrollDate = this.FromScrollUnits(currentValue);
							// Snaps to the first of the current month before stepping, so a
							// position on the 17th moves to the 1st of the next month when the
							// small step is one month.
							scrollDate = new DateTime(scrollDate.Year, scrollDate.Month, 1);
							scrollDate = scrollDate.AddMonths(amountToScroll * incr);

							newValue = this.ToScrollUnits(scrollDate);
							return true;
						}
						case TimeScaleResolution.Year:
						{
							DateTime? synchDate = interval.GetSynchronizingDate();
							int amountToScroll = hasSettings? (smallChange ? settings.SmallChangeYear : settings.LargeChangeYear) : 0;

							if (amountToScroll == 0 && amountToChange > TimeSpan.Zero)
								return false;

							// Default year steps are the interval's own count for a small change
							// and five years for a large one.
							if (amountToScroll == 0)
								amountToScroll = smallChange ? intervalValue : 5;

							DateTime scrollDate = this.FromScrollUnits(currentValue);
							int synchMonth = 1;
							int synchDay = 1;

							if (synchDate != null)
							{
								synchMonth = synchDate.Value.Month;
								
								// The synchronizing day is limited to the length of its month in
								// the current year; a day of 29 in February becomes 28 in a year
								// that is not a leap year.
								int daysInMonth = DateTime.DaysInMonth(scrollDate.Year, synchMonth);
								
								synchDay = Math.Min(synchDate.Value.Day, daysInMonth);
							}

							// Snaps to the synchronizing month and day of the current year, or to
							// the first of January when there is none, and then adds whole years.
							scrollDate = new DateTime(scrollDate.Year,  synchMonth, synchDay);
							scrollDate = scrollDate.AddYears(amountToScroll * incr);

							newValue = this.ToScrollUnits(scrollDate);
							return true;
						}
					}

					break;
                }
            }

			return false;
		}

		#endregion //GetHorizontalScrollValue	
    
		#region HorizontalLargeChange

		/// <summary>
		/// The large step in minutes is the settings' LargeChange when it is not zero. Otherwise it
		/// is the number of visible columns, less one when the last column is partly shown and
		/// never below 1, times the primary interval's minutes. For example, 8 columns with a
		/// partial last one at 60 minutes each gives 7 * 60 = 420.
		/// </summary>
		public int HorizontalLargeChange
		{
			get
			{
				HorizontalScrollSettings settings = null;
				bool hasSettings = this.timelineControl.GetHorizontalScrollSettings(out settings);
				TimeSpan largeChange = hasSettings ? settings.LargeChange : TimeSpan.Zero;

				if (largeChange != TimeSpan.Zero)
					return (int)largeChange.TotalMinutes;

				int firstColumnOffset = 0;
				int lastColAmt = 0;
				int visibleCols = this.timelineControl.Metrics.GetVisibleColumnCount(TimeSpan.Zero, out firstColumnOffset, out lastColAmt);

				if (lastColAmt > 0)
					visibleCols--;

				visibleCols = Math.Max(visibleCols, 1);

				
				int intervalMinutes = (int)this.timelineControl.PrimaryInterval.NormalSpan.TotalMinutes;
				return visibleCols * intervalMinutes;
			}
		}

		#endregion //HorizontalLargeChange

		#region HorizontalMin

		public int HorizontalMin
		{
			get
			{
				return 0;
			}
		}

		#endregion //HorizontalMin

		#region HorizontalMax
		
		/// <summary>
		/// With a fixed HorizontalScrollRange the maximum is the current minute value plus that
		/// range. Otherwise it is ten times the visible range's minutes: a visible day ending one
		/// second early is 1439.98 minutes, cast to 1439, giving 14390. The second branch also
		/// refreshes the cached visible range.
		/// </summary>
		public int HorizontalMax
		{
			get
			{
				DateTimeInterval interval = this.timelineControl.PrimaryInterval;
				TimeSpan scrollRange = interval.HorizontalScrollRange;

				if (scrollRange != TimeSpan.Zero)
					return (int)this.valueInMinutes + (int)scrollRange.TotalMinutes;

				DateTime scrollDate = DateTime.MinValue;
				DateTimeRange range = this.GetVisibleDateTimeRange(out scrollDate);

				int rangeMinutes = (int)range.Range.TotalMinutes;

				return rangeMinutes * 10;
			}
		}

		#endregion //HorizontalMax

		#region GetVisibleDateTimeRange

		public DateTimeRange GetVisibleDateTimeRange()
		{
			// The array only supplies targets for the out arguments that this overload throws
			// away.
			int[] metrics = new int[3];
			DateTime scrollPos;
			return this.GetVisibleDateTimeRange(out scrollPos, out metrics[0], out metrics[1], out metrics[2]);
		}
        
		#region GetVisibleDateTimeRange_DateTime
		
		public DateTimeRange GetVisibleDateTimeRange(out DateTime scrollPos)
		{
			int[] metrics = new int[3];
			return this.GetVisibleDateTimeRange(out scrollPos, out metrics[0], out metrics[1], out metrics[2]);
		}

		#endregion // GetVisibleDateTimeRange_DateTime

		#region GetVisibleDateTimeRange_DateTimeDateTime

		public DateTimeRange GetVisibleDateTimeRange(out DateTime scrollPos, out DateTime lastVisibleDateTime)
		{
			int[] metrics = new int[3];
			double pixelsPerMinute = 0;
			return this.GetVisibleDateTimeRange(out scrollPos, out metrics[0], out metrics[1], out metrics[2], out pixelsPerMinute, out lastVisibleDateTime);
		}

		#endregion // GetVisibleDateTimeRange_DateTimeDateTime

		#region GetVisibleDateTimeRange_DateTimeIntIntInt

		public DateTimeRange GetVisibleDateTimeRange(out DateTime scrollPos, out int columnsInView, out int firstColumnOffset, out int lastColumnRemainder)
		{
			double pixelsPerMinute = 0;
			return this.GetVisibleDateTimeRange(out scrollPos, out columnsInView, out firstColumnOffset, out lastColumnRemainder, out pixelsPerMinute);
		}

		#endregion // GetVisibleDateTimeRange_DateTimeIntIntInt

		#region GetVisibleDateTimeRange_DateTimeIntIntInt

		public DateTimeRange GetVisibleDateTimeRange(out DateTime scrollPos, out int columnsInView, out int firstColumnOffset, out int lastColumnRemainder, out double pixelsPerMinute)
		{
			DateTime lastVisibleDateTime;
			return this.GetVisibleDateTimeRange(out scrollPos, out columnsInView, out firstColumnOffset, out lastColumnRemainder, out pixelsPerMinute, out lastVisibleDateTime);
		}

		#endregion // GetVisibleDateTimeRange_DateTimeIntIntInt

		#region GetVisibleDateTimeRange_DateTimeIntIntInt

		/// <summary>
		/// The visible range starts at the primary interval's floor of the current position and
		/// spans as many interval steps as the metrics report as visible columns, less one second,
		/// so that its end is inclusive. lastVisibleDateTime is the range end moved earlier by
		/// lastColumnRemainder pixels turned into minutes and rounded up: 30 pixels at 0.5 pixels
		/// per minute moves it 60 minutes.
		/// </summary>
		public DateTimeRange GetVisibleDateTimeRange(out DateTime scrollPos, out int columnsInView, out int firstColumnOffset, out int lastColumnRemainder,
			out double pixelsPerMinute, out DateTime lastVisibleDateTime )
		{
			// "scrollPos" is just the start of the range
			
			DateTimeInterval interval = this.timelineControl.PrimaryInterval;			

			scrollPos = DateTime.MinValue.AddMinutes(this.valueInMinutes);
			TimeSpan logicalOffset = TimeSpan.Zero;
			TimeSpan logicalDuration = TimeSpan.Zero;

			DateTime rangeStart = interval.Floor(scrollPos, out logicalDuration, out logicalOffset);

			// The logical offset from the floor lets the metrics count columns from the logical
			// start of the day.
			columnsInView = this.timelineControl.Metrics.GetVisibleColumnCount(logicalOffset, out firstColumnOffset, out lastColumnRemainder, out pixelsPerMinute);

			DateTime rangeEnd = this.timelineControl.PrimaryInterval.GetNextDate(rangeStart, columnsInView);

			rangeEnd = rangeEnd.AddSeconds(-1);

			// Modified in place after the first call, so the same object is returned on every
			// call.
			if (this.visibleDateTimeRange == null)
				this.visibleDateTimeRange = new DateTimeRange(rangeStart, rangeEnd);
			else
				this.visibleDateTimeRange.Modify(rangeStart, rangeEnd, false);

			lastVisibleDateTime = rangeEnd;

			if (lastColumnRemainder > 0)
			{
				TimeSpan ts = TimeSpan.FromMinutes(Math.Ceiling((double)lastColumnRemainder / pixelsPerMinute));

				lastVisibleDateTime = lastVisibleDateTime.Subtract(ts);
			}

			return this.visibleDateTimeRange;
		}

		#endregion // GetVisibleDateTimeRange_DateTimeIntIntInt

		#endregion // GetVisibleDateTimeRange

		#region OnHorizontalScrollValueChanged

		/// <summary>
		/// Any change of the bar's value only marks the view dirty; the position itself is updated
		/// in OnHorizontalScroll.
		/// </summary>
		private void OnHorizontalScrollValueChanged( object sender, System.EventArgs args )
		{
			this.DirtyView();
		}

		#endregion OnScrollValueChanged

		#region VerifyScrollValue

		/// <summary>
		/// Without event args there is nothing to clamp, so this overload has no effect in the base
		/// class.
		/// </summary>
		internal void VerifyScrollValue( System.Windows.Forms.Orientation orientation )
		{
			this.VerifyScrollValue( orientation, null );
		}

		/// <summary>
		/// For horizontal events, keeps args.NewValue between Minimum + LargeChange and
		/// MaximumDragValue - LargeChange. For example, a large change of 420 and a
		/// MaximumDragValue of 14000 give 420..13580. Min is applied before Max, so if that band is
		/// inverted the lower bound wins.
		/// </summary>
		internal virtual void VerifyScrollValue( System.Windows.Forms.Orientation orientation, ScrollEventArgs eventArgs )
		{
			switch ( orientation )
			{
				case Orientation.Horizontal:

					if ( eventArgs != null )
					{
						ScrollBarInfo hScrollBarInfo = this.HScrollBarInfo;
						int largeChange			= this.HorizontalLargeChange;
						int hMax = hScrollBarInfo.MaximumDragValue - largeChange;
						int hMin = hScrollBarInfo.Minimum + largeChange;

						int value = eventArgs.NewValue;

						if ( value > hMax || value < hMin )
						{
							value = Math.Min( value, hMax );
							value = Math.Max( value, hMin );

							eventArgs.NewValue = value;
						}
					}

					break;
				case Orientation.Vertical:

					break;
			}
		}

		#endregion //VerifyScrollValue

		#region SetValueInMinutes

        // Returns true if the value specified is different than the current value.
        internal bool SetValueInMinutes( ulong value )
		{
            bool wasModified = value != this.valueInMinutes;

            this.valueInMinutes = value;

            return wasModified;
		}

		#endregion //SetValueInMinutes

		#region DirtyView

		/// <summary>
		/// Marks the control's element dirty with a true argument so that the control repaints.
		/// </summary>
		public void DirtyView()
		{
            this.timelineControl.DirtyControlElement(true);
		}

		#endregion // DirtyView

		#region DefaultLogicalDayScrollDirectionBias

		/// <summary>
		/// Forward is the bias used when no direction is known.
		/// </summary>
		public LogicalDayScrollDirectionBias DefaultLogicalDayScrollDirectionBias
		{
			get
			{
				return LogicalDayScrollDirectionBias.Forward;
			}
		}

		#endregion // DefaultLogicalDayScrollDirectionBias

		#region Utility Methods

		#region GetDragScrollTimerInterval

		/// <summary>
		/// Returns a timer interval in milliseconds that falls exponentially as the pointer moves
		/// away from the origin: 500 / 100^(|distance| / zone), where the zone is 40% of the
		/// container. With a 500-pixel container the zone is 200, so distances 0, 100 and 200 give
		/// 500, 50 and 5 ms, and the result is never below 1.
		/// </summary>
		internal static int GetDragScrollTimerInterval(System.Windows.Forms.Orientation orientation, int container, int distanceFromOrigin )
		{
			int baseInterval = 500;
			int minInterval = 5;
			
			int zoneSize = (int)(container * .4f);

			// Integer division gives 100, so logK is ln(100), and the exponent reaches that value
			// exactly at the edge of the zone.
			double logK = Math.Log( baseInterval / minInterval );

			double exponent = (double)distanceFromOrigin / (double)zoneSize;

			exponent = Math.Abs( exponent * logK );

			int result = (int)( baseInterval / Math.Pow(Math.E, exponent) );

			return Math.Max( result, 1 );
		}

		#endregion //GetDragScrollTimerInterval	
 
		#region ToScrollUnits

		/// <summary>
		/// Whole minutes after DateTime.MinValue, truncated, so 10:30:45 and 10:30:00 give the same
		/// value.
		/// </summary>
		public ulong ToScrollUnits( DateTime dateTime )
		{
			TimeSpan ts = dateTime.Subtract( DateTime.MinValue );

			return (ulong)ts.TotalMinutes;
		}

		#endregion //ToScrollUnits	
    
		#region FromScrollUnits

		/// <summary>
		/// Inverse of ToScrollUnits; the result always falls on a whole minute.
		/// </summary>
		public DateTime FromScrollUnits( ulong value )
		{
			return DateTime.MinValue.AddMinutes( value );
		}

		#endregion //FromScrollUnits	

		#region EnsureDateTimeVisible

		/// <summary>
		/// Aligns the date to its interval slot and reports no UI action.
		/// </summary>
		public bool EnsureDateTimeVisible( DateTime dateTime, bool firstColumn )
		{
			return EnsureDateTimeVisibleHelper(dateTime, firstColumn, true, Infragistics.Win.UIActionNotification.UIAction.None);
		}

		/// <summary>
		/// Scrolls so that value is visible, unless firstColumn is false and it already lies in the
		/// fully visible part of the range; in that case nothing moves. With firstColumn the value
		/// becomes the start of the view. Otherwise a later value is placed in the last fully
		/// visible column. The value is clamped to the control's MinDate and MaxDate before
		/// scrolling. Every path returns true.
		/// </summary>
		internal bool EnsureDateTimeVisibleHelper(DateTime value, bool firstColumn, bool alignSlot, Infragistics.Win.UIActionNotification.UIAction uiAction)
		{
			UltraScheduleControlBase control = this.timelineControl.Control;

			DateTime adjustedDate = value;
			
			// A date reported as not enabled is replaced by the adjusted date the helper supplies.
			bool visibleValue = ElementUtilities.EnabledStateFromDateRange(control, value, value, false, out adjustedDate);
			
			if ( !visibleValue )
				value = adjustedDate;

			int colsInView;
			int lastOffset;
			int firstOffset;

			DateTime scrollPos;

			double pixelsPerMinute = 0;
			DateTimeRange range = this.GetVisibleDateTimeRange(out scrollPos, out colsInView, out firstOffset, out lastOffset, out pixelsPerMinute);

			DateTimeInterval interval = this.timelineControl.PrimaryInterval;

			TimeSpan ts = TimeSpan.Zero;

			DateTime start = range.StartDateTime, end = range.EndDateTime;

			int columnWidth = this.timelineControl.ColumnWidthResolved;

			// The column width less firstOffset, in pixels; at 100 pixels wide with an offset of
			// 30 it is 70, which at 1 pixel per minute moves start 70 minutes later.
			int preOffset = firstOffset > 0 ? columnWidth - firstOffset : 0;

			// Pulls end back by the partial last column so that only fully shown time counts as
			// visible.
			if ( lastOffset > 0 )
			{
				ts = TimeSpan.FromMinutes( Math.Floor((double)lastOffset / pixelsPerMinute) );
				end = end.Subtract( ts );
			}

			if ( preOffset > 0 )
			{
				ts = TimeSpan.FromMinutes( Math.Floor((double)preOffset / pixelsPerMinute) );

				start = start.Add( ts );
			}

			if ( alignSlot )
			{
				TimeSpan tsLog, tsOffset;

				tsLog = tsOffset = TimeSpan.Zero;
				// Floor gives the slot start, and its logical length gives the slot end in
				// newValue. When that end lies past the visible end, the end is used, so that the
				// whole slot is brought into view.
				value = interval.Floor( value, out tsLog, out tsOffset );
				DateTime newValue = value.Add( tsLog );

				if ( !firstColumn )
				{
					if ( newValue > end )
						value = newValue;
				}
			}
			
			if ( !firstColumn && start <= value && value <= end )
				return true;

			DateTime minBound = control.MinDate;
			DateTime maxBound = control.MaxDate;

			if (value > maxBound)
				value = maxBound;

			// Scrolling forward to a date after the current position: step back colsInView - 1
			// columns from the target so it lands in the last visible column. One more column is
			// removed when the first column is partial, with minute corrections for both partial
			// edges.
			if (!firstColumn && value > scrollPos)
			{
				int colBy = colsInView - 1;

				if (lastOffset > 0)
				{
					ts = TimeSpan.FromMinutes(Math.Ceiling((double)lastOffset / pixelsPerMinute));
					value = value.Add(ts);
				}

				if (preOffset > 0 || firstOffset > 0)
				{
					colBy--;
					ts = TimeSpan.FromMinutes(Math.Ceiling((double)preOffset / pixelsPerMinute));
					value = value.Subtract(ts);
				}

				value = interval.GetNextDate(value, colBy * -1);
			}

			if (value < minBound)
				value = minBound;

			// Thumb placement is relative to the old position rather than centered, and the
			// range-changed event is requested.
			this.SynchronizeHScroll( value, false, true, uiAction );

			return true;
		}

		#endregion //EnsureDateTimeVisible

		#region ColumnPositions

		#region ClearColumnPositionCache

		/// <summary>
		/// Only clears the flag; the dictionary is kept and refilled in place on the next request.
		/// </summary>
		public void ClearColumnPositionCache()
		{
			this.useCachedColumnPositions = false;
		}

		#endregion // ClearColumnPositionCache

		#region GetColumnPositioningHelpers

		/// <summary>
		/// Returns the cached dictionary when the flag is set, whatever containerBounds is passed;
		/// the bounds are used only when the layout is recomputed.
		/// </summary>
		public Dictionary<DateTimeInterval, List<TimelineScrollManagerBase.ColumnPositioningHelper>> GetColumnPositioningHelpers(Rectangle containerBounds)
		{
			this.CalculateColumnPositions(containerBounds);

			return this.columnPositioningHelpers;
		}

		#endregion // GetColumnPositioningHelpers

		#region CalculateColumnPositions

		/// <summary>
		/// Rebuilds the header rectangles. Primary columns are laid side by side at a fixed width
		/// along the bottom of the container, starting partly off the left edge. Every other
		/// visible interval gets a row stacked from the top, in collection order, whose cells are
		/// positioned by interpolating inside the primary columns. The primary list is added last.
		/// </summary>
		private void CalculateColumnPositions(Rectangle containerBounds)
		{
			if (this.columnPositioningHelpers != null && this.useCachedColumnPositions)
				return;
			
			// The flag is set before the zero-width check below, so a call with no width leaves an
			// empty dictionary cached until ClearColumnPositionCache.
			this.useCachedColumnPositions = true;

			TimelineMetricsBase metrics = this.timelineControl.Metrics;

			Rectangle dateTimesBounds = containerBounds;
			DateTimeIntervalsCollectionBase intervals = this.timelineControl.VisibleIntervals;

			if (this.columnPositioningHelpers == null)
				this.columnPositioningHelpers = new Dictionary<DateTimeInterval,List<ColumnPositioningHelper>>(intervals.Count);
			else
				this.columnPositioningHelpers.Clear();

			// if the area is too small don't bother figuring out where we should position things
			if (containerBounds.Width <= 0)
				return;

			// get the range of dates to consider
            DateTime scrollPos = DateTime.MinValue;
			DateTimeRange rangeToDisplay = this.GetVisibleDateTimeRange(out scrollPos);

			DateTimeInterval primaryInterval = this.timelineControl.PrimaryInterval;

			int columnWidth = metrics.GetColumnHeaderWidth(primaryInterval);			

			bool supportsLogicalDay = primaryInterval.SupportsLogicalDay;
			TimeSpan normalMinutesInPrimaryIntervals = primaryInterval.NormalSpan;

			TimeSpan logicalDayOffset = TimeSpan.Zero;
			TimeSpan logicalDayDuration = UltraCalendarInfo.defaultLogicalDayDuration;

			// Logical-day values are only fetched for intervals that support them; otherwise
			// logicalDaySet stays false and the defaults are unused.
			bool logicalDaySet = supportsLogicalDay ? this.timelineControl.GetLogicalDayProperties(out logicalDayOffset, out logicalDayDuration) : false;

			TimeSpan tsLogical = TimeSpan.Zero;
			TimeSpan tsNormal = TimeSpan.Zero;

			// Only the second out value, the logical offset, is used here, to count columns the
			// same way GetVisibleDateTimeRange does.
			primaryInterval.Floor(scrollPos, out tsLogical, out tsNormal);
			
			int offset, lastColWidth;
			double pixelsPerMinute;
			int numColumns = metrics.GetVisibleColumnCount(tsNormal , out offset, out lastColWidth, out pixelsPerMinute);
			
			Rectangle remainingBounds = dateTimesBounds;
			List<ColumnPositioningHelper> primaryColumns = new List<ColumnPositioningHelper>(numColumns);

			// adjust to account for the partially visible first column
			remainingBounds.X -= offset;
			remainingBounds.Width += offset;

			DateTime nextDate = rangeToDisplay.StartDateTime;

			for (int i = 0; i < numColumns; i++)
			{
				Rectangle colRect = remainingBounds;
				colRect.Width = columnWidth;
				
				int headerHeight = metrics.ColumnMetrics[primaryInterval].HeaderHeight;
				colRect.Height = headerHeight ;

				// The primary header row sits at the bottom of the container. Other intervals
				// stack downward from the top, see remainingBounds.Y below.
				colRect.Y = remainingBounds.Bottom - colRect.Height;

				DateTime next = primaryInterval.GetNextDate(nextDate, true);
				
				// For logical-day intervals a column ends a NormalSpan after its start instead of
				// at the next date. One second is taken off so the end is inclusive: an hourly
				// column at 10:00 ends at 10:59:59.
				DateTime end = supportsLogicalDay ? nextDate.Add(normalMinutesInPrimaryIntervals) : next;
				end = end.AddSeconds(-1);

				primaryColumns.Add(new ColumnPositioningHelper(colRect, nextDate, end));

				nextDate = next;
				remainingBounds.X += columnWidth;
				
				remainingBounds.Width -= columnWidth;
			}

			// Other interval rows start again from the top of the container and move down by each
			// row's header height.
			remainingBounds = dateTimesBounds;

			// now get the rest of them
			foreach (DateTimeInterval interval in intervals)
			{
				// The primary interval would have been added already above
				if (interval == primaryInterval)
					continue;

				int headerHeight = metrics.ColumnMetrics[interval].HeaderHeight;

				DateTime endDate = rangeToDisplay.EndDateTime;

				bool hasUtcOffset = interval.HasUtcOffset;
				DateTime rangeStart = scrollPos;
				DateTime rangeEnd = endDate;

				// Intervals with a UTC offset compare times in their own zone, so both ends of the
				// visible range are translated first.
				if (hasUtcOffset)
				{
					rangeStart = rangeStart.ToUniversalTime();
					rangeEnd = rangeEnd.ToUniversalTime();
					interval.TranslateRangeForTimeZone(ref rangeStart, ref rangeEnd);
				}

				TimeSpan logOffset = TimeSpan.Zero;
				DateTime start = interval.Floor(rangeStart, out logOffset, out tsNormal);
				
				List<ColumnPositioningHelper> intervalColumns= new List<ColumnPositioningHelper>();

				// We need accurate ranges for positioning purposes so the start and end are
				// adjusted to account for the logical day.
				//
				if (logicalDaySet)
				{
					// A positive logical offset moves the first unit back by the default
					// logical-day duration so its start is not missed; a negative one stretches
					// the end so that the last unit is fully covered.
					if (logicalDayOffset > TimeSpan.Zero)
					{
						// because the floor does not participate in day, we need to do this trick
						// to ensure we get an accurate floor=>ceiling adjustment for the logical day
						start = start.Subtract(UltraCalendarInfo.defaultLogicalDayDuration);
					}
					else if (logicalDayOffset < TimeSpan.Zero)
					{
						// extend the end so that the whole range of the last unit is covered
						//
						rangeEnd = rangeEnd.Add(logicalDayOffset.Duration());
					}
				}

				// Walks whole units of the interval from its floor until the end of the range;
				// each unit's end is one second before the next unit starts.
				while (start < rangeEnd)
				{
					DateTime next = interval.GetNextDate(start, true);
					DateTime end = next.AddSeconds(-1);
					
					Rectangle rect = GetAdditionalIntervalRect(containerBounds, remainingBounds.Top, headerHeight, interval, primaryColumns, start, end, pixelsPerMinute, logicalDaySet, logicalDayOffset, logicalDayDuration, hasUtcOffset);
					
					// The start may actually have moved to a position after the end for this case so we need to check for 
					// that.
					//
					if(rect.Width < 0)
						break;
					else if(rect.Width > 0)
						intervalColumns.Add(new ColumnPositioningHelper(rect, start, end));
					
					start = next;
				}

				this.columnPositioningHelpers.Add(interval, intervalColumns);

				remainingBounds.Y += headerHeight ;
				remainingBounds.Height -= headerHeight ;
			}

			this.columnPositioningHelpers.Add(primaryInterval, primaryColumns);
		}

		#endregion // CalculateColumnPositions

		#region GetAdditionalIntervalRect

		/// <summary>
		/// Positions one unit of a secondary interval from the primary columns. The column
		/// containing startTime gives X as its left edge plus the elapsed minutes times
		/// pixelsPerMinute, and the column containing endTime gives the right edge the same way. At
		/// 2 pixels per minute, 10:15 in a column starting at 10:00 with left 40 gives X 70. The
		/// result is clipped to the container.
		/// </summary>
		private static Rectangle GetAdditionalIntervalRect(Rectangle containerBounds, int top, int height, DateTimeInterval interval, List<ColumnPositioningHelper> primaryIntervalHelpers, DateTime startTime, DateTime endTime,
			double pixelsPerMinute, bool isLogicalDaySet, TimeSpan logicalDayOffset, TimeSpan logicalDayDuration, bool hasUtcOffset)
		{
			Rectangle rect = containerBounds;
			rect.Y = top;
			rect.Height = height;

			int count = primaryIntervalHelpers.Count;

			if (count == 0)
				return Rectangle.Empty;

			DateTime firstHeaderStart = primaryIntervalHelpers[0].Start;
			DateTime lastHeaderEnd = primaryIntervalHelpers[count - 1].End;

			// After translation to the logical day, a unit wholly outside the primary columns'
			// span produces an empty rectangle.
			if (isLogicalDaySet)
			{
				interval.TranslateRangeForLogicalDay(ref startTime, ref endTime, logicalDayOffset, logicalDayDuration);

				// if start date is after the last header end or before the first header start
				// there is no need for additional work
				if (startTime > lastHeaderEnd || endTime < firstHeaderStart)
					return Rectangle.Empty;
			}

			ColumnPositioningHelper firstHeader = null;
			ColumnPositioningHelper lastHeader = null;

			// Start values that keep their defaults are never read, because the X and width steps
			// below run only when a matching column was found.
			DateTime firstPrimaryHelperStart = DateTime.MinValue;
			DateTime lastPrimaryHelperEnd = DateTime.MaxValue;

			// process the primary intervals (if necessary)
			for (int i = 0; i < count; i++)
			{
				ColumnPositioningHelper primaryHelper = primaryIntervalHelpers[i];
				DateTime primaryStartTime = primaryHelper.Start;
				DateTime primaryEndTime = primaryHelper.End;

				// correct time zone offset if necessary
				if ( hasUtcOffset )
				{
					primaryStartTime = primaryStartTime.ToUniversalTime();
					primaryEndTime = primaryEndTime.ToUniversalTime();

					interval.TranslateRangeForTimeZone(ref primaryStartTime, ref primaryEndTime);

					// no need to do further processing on this collection
					if (i == 0 && endTime < primaryStartTime)
						return Rectangle.Empty;
				}

				// this is the column start time we need the rectangle of
				if (null == firstHeader && startTime >= primaryStartTime && startTime < primaryEndTime)
				{
					firstHeader = primaryHelper;
					firstPrimaryHelperStart = primaryStartTime;
				}

				// and this is the end
				if ( null == lastHeader && endTime <= primaryEndTime && endTime > primaryStartTime)
				{
					lastHeader = primaryHelper;
					lastPrimaryHelperEnd = primaryEndTime;
				}

				// stop if we found the rectangles we we are looking for
				if (null != firstHeader && null != lastHeader)
					break;
			}

			TimeSpan ts = TimeSpan.Zero;
			int minutes = 0;
			int width = 0;

			// Without a start column X keeps the container's left edge, so a unit that began
			// before the view starts at the edge.
			if (null != firstHeader)
			{
				ts = startTime.Subtract(firstPrimaryHelperStart);
				minutes = (int)ts.TotalMinutes;				
				width = (int)(pixelsPerMinute * minutes);
				
				int x = firstHeader.Rect.Left + width;
				rect.X = x;
			}

			// Without an end column the width keeps the container width and is clipped to the
			// right edge below.
			if (null != lastHeader)
			{
				ts = lastPrimaryHelperEnd.Subtract(endTime);
				minutes = (int)ts.TotalMinutes;				
				width = (int)(pixelsPerMinute * minutes);

				int x = lastHeader.Rect.Right - width;
				rect.Width = x - rect.Left;
			}

			// make sure the horizontal position is adjusted properly
			rect.X = Math.Max(rect.X, containerBounds.Left);
			
			// and that the width doesn't exceed the container bounds
			rect.Width = Math.Min(rect.Width, containerBounds.Right - rect.X);

			return rect;
		}

		#endregion // GetAdditionalIntervalRect

		#region IsLastHeader

		/// <summary>
		/// Indicates if the column header element is the last visible header for its data interval.
		/// </summary>
		/// <param name="headerAreaElement"></param>
		/// <param name="headerElement"></param>
		/// <returns></returns>
		internal bool IsLastHeader(ColumnHeaderAreaUIElement headerAreaElement, ColumnHeaderUIElement headerElement)
		{
			// The cached positions are recomputed from the header area's inner bounds if the cache
			// was cleared.
			if (null == headerElement)
				return false;

			// get the interval for the column header element
			DateTimeInterval interval = headerElement.DateTimeInterval;

			// get the calculated positions
			Dictionary<DateTimeInterval, List<TimelineScrollManagerBase.ColumnPositioningHelper>> dictColumns = this.GetColumnPositioningHelpers(headerAreaElement.RectInsideBorders);

			List<ColumnPositioningHelper> columns = null;

			dictColumns.TryGetValue(interval, out columns);

			// Last means the header's VisibleIndex equals the final index of its interval's list;
			// an interval missing from the dictionary gives false.
			return null != columns && headerElement.VisibleIndex == columns.Count - 1;
		}

		#endregion // IsLastHeader

		#region IsFirstButtonHeader

		/// <summary>
		/// Indicates if the column header element is the first visible header that has a button for its interval.
		/// </summary>
		/// <param name="headerAreaElement"></param>
		/// <param name="headerElement"></param>
		/// <returns></returns>		
		internal bool IsFirstButtonHeader(ColumnHeaderAreaUIElement headerAreaElement, ColumnHeaderUIElement headerElement)
		{
			// A non-null first asks IsFirstOrLastButtonHeader to compute the first match, and a
			// null last tells it to skip the backward scan.
			bool? first = false;

			System.Nullable<bool> last = null;

			this.IsFirstOrLastButtonHeader(headerAreaElement, headerElement, ref first, ref last);

			if (!first.HasValue)
				return false;

			return first.Value;
		}

		#endregion // IsFirstButtonHeader

		#region IsLastButtonHeader

		/// <summary>
		/// Indicates if the column header element is the last visible header that has a button for its interval.
		/// </summary>
		/// <param name="headerAreaElement"></param>
		/// <param name="headerElement"></param>
		/// <returns></returns>
		internal bool IsLastButtonHeader(ColumnHeaderAreaUIElement headerAreaElement, ColumnHeaderUIElement headerElement)
		{
			// The reverse of IsFirstButtonHeader: only the backward scan is requested.
			bool? first = null;

			bool? last = false;

			this.IsFirstOrLastButtonHeader(headerAreaElement, headerElement, ref first, ref last);

			if (!last.HasValue)
				return false;

			return last.Value;
		}

		#endregion // IsLastButtonHeader

		#region IsFirstOrLastButtonHeader

		/// <summary>
		/// Indicates if the column header element is the first and/or last visible header that has a button for its interval.
		/// </summary>
		/// <param name="headerAreaElement"></param>
		/// <param name="headerElement"></param>
		/// <param name="first"></param>
		/// <param name="last"></param>
		/// <returns></returns>
		internal void IsFirstOrLastButtonHeader(ColumnHeaderAreaUIElement headerAreaElement, ColumnHeaderUIElement headerElement, ref bool? first, ref bool? last)
		{
			if (null == headerElement)
				return;

			// get the interval for the column header element
			DateTimeInterval interval = headerElement.DateTimeInterval;

			// get the calculated positions
			Dictionary<DateTimeInterval, List<TimelineScrollManagerBase.ColumnPositioningHelper>> dictColumns = this.GetColumnPositioningHelpers(headerAreaElement.RectInsideBorders);

			List<ColumnPositioningHelper> columns = null;

			dictColumns.TryGetValue(interval, out columns);

			if (null == columns)
				return;

			// The button size is adjusted for touch mode before the horizontal padding is added
			// twice.
			int buttonWidth = Infragistics.Win.Touch.TouchUtilities.AdjustForTouchMode(timelineControl.AreTouchMetricsEnabled, DateNavigationButtonUIElement.ElementSize).Width + (DateNavigationButtonUIElement.ElementPadding.Width * 2);

			// go through the headers from the beginning looking for the first
			// header with the requisite button width
			if (first != null)
			{
				first = false;

				for (int i = 0, count = columns.Count; i < count; i++)
				{
					ColumnPositioningHelper columnInfo = columns[i];

					// if this header has enough space for the button
					if (columnInfo.Rect.Width >= buttonWidth)
					{
						// Compares against the Element stored on the first wide enough helper by
						// reference; narrower columns before it are skipped.
						first = headerElement == columnInfo.Element;
						break;
					}
				}
			}

			// go from the end backwards looking for the last header
			// with the requisite button width
			if (last != null)
			{
				last = false;

				for (int i = columns.Count - 1; i >= 0; i--)
				{
					ColumnPositioningHelper columnInfo = columns[i];

					// if this header has enough space for the button
					// then it is the match we're looking for
					if (columnInfo.Rect.Width >= buttonWidth)
					{
						last = headerElement == columnInfo.Element;
						break;
					}
				}
			}
		}

		#endregion // IsFirstOrLastButtonHeader

		#region ColumnPositioningHelpers

		/// <summary>
		/// Returns the cache as it stands without recalculating, so it is null until the first
		/// calculation.
		/// </summary>
		internal Dictionary<DateTimeInterval, List<TimelineScrollManagerBase.ColumnPositioningHelper>> ColumnPositioningHelpers
		{
			get { return this.columnPositioningHelpers; }
		}

		#endregion // ColumnPositioningHelpers

		#region ColumnPositioningHelper Class

		/// <summary>
		/// One header cell: its pixel rectangle, its inclusive Start and End times, and the header
		/// element associated with it, which stays null unless assigned.
		/// </summary>
		internal class ColumnPositioningHelper
		{
			public ColumnHeaderUIElement Element = null;

			public Rectangle Rect = Rectangle.Empty;
			public DateTime Start = DateTime.MinValue;
			public DateTime End = DateTime.MinValue;

			public ColumnPositioningHelper(Rectangle rect, DateTime start, DateTime end)
			{
				this.Rect = rect;
				this.Start = start;
				this.End = end;
			}

			/// <summary>
			/// Rectangle followed by the time span in a two-digit, 12-hour format.
			/// </summary>
			public override string ToString()
			{
				return string.Format("{0} {1}", Rect, string.Format("{0}-{1}", Start.ToString("MM/dd/yy hh:mm"), End.ToString("MM/dd/yy hh:mm")));
			}
		}

		#endregion // ColumnPositioningHelper Class

		#endregion // ColumnPositions

		#region DirtyMetrics

		/// <summary>
		/// Dirties both directions; the vertical half does nothing unless a derived manager
		/// overrides it.
		/// </summary>
		public void DirtyMetrics()
		{
			this.DirtyHorizontalMetrics();
			this.DirtyVerticalMetrics();
		}

		#endregion // DirtyMetrics

		#region DirtyHorizontalMetrics

		/// <summary>
		/// Also marks the view dirty so the control repaints with the new metrics.
		/// </summary>
		public void DirtyHorizontalMetrics()
		{
			this.DirtyHorizontalMetrics( true );
		}

		/// <summary>
		/// Only sets the flag; the bar is updated on the next HScrollBarInfo read or
		/// VerifyHorizontalMetrics call.
		/// </summary>
		public void DirtyHorizontalMetrics( bool dirtyView )
		{
			this.hScrollDirty = true;

			if (dirtyView)
				this.DirtyView();
		}

		#endregion //DirtyHorizontalMetrics

		#region DirtyVerticalMetrics

		public virtual void DirtyVerticalMetrics()
		{
		}

		#endregion //DirtyVerticalMetrics

		#region VerifyHorizontalMetrics

		/// <summary>
		/// When dirty, pushes the current minimum, change sizes and maximum onto the bar, in that
		/// order, and moves the thumb to half the maximum (14390 gives 7195). Moving it leaves room
		/// to scroll either way, as the bar is only a relative control.
		/// </summary>
		internal void VerifyHorizontalMetrics()
		{
			if ( this.hScrollDirty )
			{
				// Cleared before HScrollBarInfo is read so that the getter's own call to this
				// method returns at once.
				this.hScrollDirty = false;

				ScrollBarInfo hScrollBarInfo = this.HScrollBarInfo;

				hScrollBarInfo.Minimum = this.HorizontalMin;
				hScrollBarInfo.SmallChange = this.HorizontalSmallChange;
				hScrollBarInfo.LargeChange = this.HorizontalLargeChange;
				int max = this.HorizontalMax;
				hScrollBarInfo.Maximum = max;
                
				this.SetScrollValue(hScrollBarInfo, max / 2 );
			}
		}

		#endregion //VerifyHorizontalMetrics

		#region ProcessMousePan

		/// <summary>
		/// Panning with the mouse takes one small step per call in the direction of delta.
		/// </summary>
		internal void ProcessMousePan( System.Windows.Forms.Orientation orientation, int delta )
		{
			this.ProcessTaperedScroll(orientation, delta, Infragistics.Win.UIActionNotification.UIAction.MousePanScroll);
		}

		#endregion //ProcessMousePan

		#region ProcessDragScroll

		/// <summary>
		/// Scrolling during a drag uses the same single-step rule, reported as a drag action.
		/// </summary>
		internal void ProcessDragScroll( System.Windows.Forms.Orientation orientation, int delta )
		{
			this.ProcessTaperedScroll(orientation, delta, Infragistics.Win.UIActionNotification.UIAction.ScrollDuringDrag);
		}

		#endregion //ProcessDragScroll

		#region ProcessTaperedScroll

		/// <summary>
		/// Only the sign of delta matters, and 0 counts as forward. The step happens only when the
		/// metrics report a scroll bar for that direction.
		/// </summary>
		internal virtual void ProcessTaperedScroll( System.Windows.Forms.Orientation orientation, int delta, Infragistics.Win.UIActionNotification.UIAction uiAction )
		{
			int sign = delta >= 0 ? 1 : -1;
			System.Windows.Forms.ScrollEventType eventType = sign > 0 ? System.Windows.Forms.ScrollEventType.SmallIncrement : System.Windows.Forms.ScrollEventType.SmallDecrement;

			bool hasScrollBar = false;

			switch (orientation)
			{
				case Orientation.Vertical:
					hasScrollBar = this.timelineControl.Metrics.HasVerticalScrollBar();
					break;
				case Orientation.Horizontal:
					hasScrollBar = this.timelineControl.Metrics.HasHorizontalScrollBar;
					break;
			}

			if (hasScrollBar)
				this.Scroll(orientation, eventType, uiAction);
		}

		#endregion // ProcessTaperedScroll

		#region ProcessOnMouseWheel

		/// <summary>
		/// Hook with an empty body for derived managers that handle the mouse wheel.
		/// </summary>
		internal virtual void ProcessOnMouseWheel(MouseEventArgs e)
		{
		}

		#endregion // ProcessOnMouseWheel	

		#region RaiseVisibleDateTimeRangeChanged

        /// <summary>
        /// Hook with an empty body that derived managers override to raise their range-changed
        /// event; it is called only when the position actually moved.
        /// </summary>
        internal virtual void RaiseVisibleDateTimeRangeChanged(VisibleDateTimeRangeChangedReason reason, Infragistics.Win.UIActionNotification.UIAction uiAction)
        {
		}

		#endregion // RaiseVisibleDateTimeRangeChanged

		#region Scroll

		#region Scroll( Orientation, ScrollEventType )

		internal void Scroll( System.Windows.Forms.Orientation orientation, System.Windows.Forms.ScrollEventType scrollEventType )
		{
			this.Scroll(orientation, scrollEventType, Infragistics.Win.UIActionNotification.UIAction.None);
		}

		#endregion // Scroll( Orientation, ScrollEventType )

		#region Scroll( Orientation, ScrollEventType, UIAction )

		internal void Scroll(System.Windows.Forms.Orientation orientation, System.Windows.Forms.ScrollEventType scrollEventType, Infragistics.Win.UIActionNotification.UIAction action)
		{
			// A mouse-wheel action repeats the step by the system's wheel scroll lines; every
			// other action takes one step.
			int nRollCount = action == Infragistics.Win.UIActionNotification.UIAction.MouseWheel ? System.Windows.Forms.SystemInformation.MouseWheelScrollLines : 1;
			this.Scroll( orientation, scrollEventType, action, nRollCount );
		}

		#endregion //Scroll( Orientation, ScrollEventType, UIAction )
	    
		#region Scroll( Orientation, ScrollEventType, UIAction, int )

		/// <summary>
		/// Scroll method overload that can be passed the number of scroll bar events (i.e. arrow, page less/more, etc.)
		/// </summary>
		/// <param name="orientation">
		/// How the scroll bar was orientated (vertical or horizontal)
		/// </param>
		/// <param name="scrollEventType">
		/// The type of event that occurred on the scroll bar
		/// </param>
		/// <param name="action">
		/// The ui action 
		/// </param>
		/// <param name="lines">
		/// The number of times the scroll bar event occurred
		/// </param>
		internal void Scroll( System.Windows.Forms.Orientation orientation, System.Windows.Forms.ScrollEventType scrollEventType, Infragistics.Win.UIActionNotification.UIAction action, int lines )
		{
			int amt = 0;

			ScrollBarInfo scrollBarInfo = this.GetScrollBarInfo( orientation );

			// In the base class a vertical request finds no bar and does nothing.
			if ( scrollBarInfo == null )
				return;

			switch ( scrollEventType )
			{
				case System.Windows.Forms.ScrollEventType.SmallIncrement:
					amt = scrollBarInfo.SmallChange * lines;
					break;
				case System.Windows.Forms.ScrollEventType.SmallDecrement:
					amt = scrollBarInfo.SmallChange * -(1 * lines);
					break;
				case System.Windows.Forms.ScrollEventType.LargeIncrement:
					amt = scrollBarInfo.LargeChange;
					break;
				case System.Windows.Forms.ScrollEventType.LargeDecrement:
					amt = scrollBarInfo.LargeChange * -1;
					break;
				default:
					break;
			}
			int valueWouldBe = scrollBarInfo.Value + amt;
			valueWouldBe = Math.Min(valueWouldBe, scrollBarInfo.MaximumDragValue );
			valueWouldBe = Math.Max( valueWouldBe, scrollBarInfo.Minimum );

			try
			{
				// Only calls without a UI action count as programmatic, which keeps
				// OnScroll_Horizontal from notifying for them.
				this.isScrollingProgrammatically = action == Infragistics.Win.UIActionNotification.UIAction.None;

				switch ( orientation )
				{
					case Orientation.Vertical:
						scrollBarInfo.Value = valueWouldBe;
						break;
					case Orientation.Horizontal:
					{
						ScrollEventArgs args = new ScrollEventArgs( scrollEventType, scrollBarInfo.Value, valueWouldBe );
						this.OnHorizontalScroll( args );

						if ( valueWouldBe > scrollBarInfo.Minimum && valueWouldBe < scrollBarInfo.Maximum )
							this.SetScrollValue(scrollBarInfo, valueWouldBe);
					}
						break;
				}

				this.Notify( orientation, scrollEventType, action );
			}
			finally
			{
				// Reset in finally so that an exception during scrolling does not leave the flag
				// set.
				this.isScrollingProgrammatically = false;
			}

			if ( orientation == Orientation.Horizontal )
				this.NotifyHorizontalScroll();
		}

		#endregion //Scroll( Orientation, ScrollEventType, UIAction, int )

		#endregion // Scroll

		#region GetScrollBarInfo

		/// <summary>
		/// The base manager has only a horizontal bar; derived managers override this to supply a
		/// vertical one.
		/// </summary>
		internal virtual ScrollBarInfo GetScrollBarInfo( System.Windows.Forms.Orientation orientation )
		{
			switch (orientation)
			{
				case Orientation.Horizontal:
					return this.HScrollBarInfo;
				default:
					return null;
			}
		}	

		#endregion //GetScrollBarInfo

		#region Dispose

		/// <summary>
		/// Removing a newly built delegate detaches the constructor's handler, because delegates
		/// with the same target and method compare equal.
		/// </summary>
		public virtual void Dispose()
		{
			UltraScheduleControlBase control = this.timelineControl.Control;
			if (null != control)
				control.Resize -= new EventHandler(OnTimelineAreaResize);
		}

		#endregion //Dispose	

		#region OnTimelineAreaResize

		/// <summary>
		/// Dirties without marking the view, then verifies at once, so the large change is
		/// recomputed for the new column count and the thumb goes back to the middle before the
		/// next paint.
		/// </summary>
		internal virtual void OnTimelineAreaResize()
		{
			// The hscroll metrics must be dirtied and the hscrollbarinfo verified.
			this.DirtyHorizontalMetrics(false);
			this.VerifyHorizontalMetrics();

			this.DirtyVerticalMetrics();
			this.VerifyVerticalMetrics();
		}

		private void OnTimelineAreaResize(object sender, EventArgs e)
		{
			this.OnTimelineAreaResize();
		}
		#endregion //OnTimelineAreaResize

		#region VerifyVerticalMetrics

		internal virtual void VerifyVerticalMetrics()
		{
		}

		#endregion //VerifyVerticalMetrics

		#region SetScrollValue

		/// <summary>
		/// Sets the thumb value. If the bar throws for any reason, the maximum is raised to the
		/// requested value and the thumb is put at MaximumDragValue instead.
		/// </summary>
		private void SetScrollValue(ScrollBarInfo scrollBarInfo, int value)
		{
			try
			{
				scrollBarInfo.Value = value;
			}
			catch
			{
				scrollBarInfo.Maximum = value;
				scrollBarInfo.Value = scrollBarInfo.MaximumDragValue;
			}
		}

		#endregion //SetScrollValue

		#endregion //Utility Methods

		#region LogicalDayScrollDirectionBias

		/// <summary>
		/// Direction used to snap a position onto logical-day bounds; Forward is 0 and is the
		/// default.
		/// </summary>
		internal enum LogicalDayScrollDirectionBias
		{
			Forward = 0,
			Backward,
		}

		#endregion // LogicalDayScrollDirectionBias
	}
	#endregion //TimelineScrollManagerBase Class
}
