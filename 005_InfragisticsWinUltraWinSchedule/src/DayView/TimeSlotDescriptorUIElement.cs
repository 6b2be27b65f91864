using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.AppStyling;
using System.Globalization;
using System.Text.RegularExpressions;

namespace Infragistics.Win.UltraWinSchedule.DayView
{
    /// <summary>
    /// Used to display a range of time slots in the area where the time slot descriptor column is located.
    /// </summary>
    public class TimeSlotDescriptorUIElement : UIElement
    {
        #region Constructors
        /// <summary>
        /// Initializes a new instance of <see cref="TimeSlotDescriptorUIElement"/>
        /// </summary>
        /// <param name="parent">Parent element</param>
        public TimeSlotDescriptorUIElement(UIElement parent)
            : base(parent)
        {
        }

        /// <summary>
        /// Initializes a new instance of <see cref="TimeSlotDescriptorUIElement"/>
        /// </summary>
        /// <param name="parent">Parent element</param>
        public TimeSlotDescriptorUIElement(UIElement parent, int firstTimeSlotIndex, int firstVisibleTimeSlotIndex, bool isFirstDescriptor, bool isFirstCompletelyVisibleDescriptor, bool isLastDescriptor)
            : base(parent)
        {
            this.firstTimeSlotIndex = firstTimeSlotIndex;
            this.firstVisibleTimeSlotIndex = firstVisibleTimeSlotIndex;
            this.isFirstDescriptor = isFirstDescriptor;
            this.isFirstCompletelyVisibleDescriptor = isFirstCompletelyVisibleDescriptor;
            this.isLastDescriptor = isLastDescriptor;
        }
        #endregion Constructors

        #region PositionChildElements
        /// <summary>
        /// Positions the child elements within this element.
        /// </summary>
        protected override void PositionChildElements()
        {
            UltraDayView dayView = this.DayView;
            Rectangle rect;

            Rectangle insideBorders = this.RectInsideBorders;

            // Get the child elements.
            //
            UIElementsCollection childElements = ChildElements;
            // Clearing the collection makes every pass re-add the children; the earlier elements
            // are reused through ExtractExistingElement and are not recreated.
            this.childElementsCollection = null;

            // Position the HourUIElement.
            //
            HourUIElement timeSlotHourElement = (HourUIElement)UIElement.ExtractExistingElement(childElements, typeof(HourUIElement), true);

            if (timeSlotHourElement is null)
                timeSlotHourElement = new HourUIElement(this);

            timeSlotHourElement.AllowLargeFont = true;
            TimeSlot slot;

            // The additional time zone area reads from its own slot list, using the same index.
            slot = (IsInAdditionalTimeZone) ? dayView.TimeSlotsAdditionalTimeZone[this.firstTimeSlotIndex] : dayView.TimeSlots[this.firstTimeSlotIndex];
            bool useLargeFontOnHourElement = dayView.UseLargeFontOnHourElement;
            bool isFirstSlotFirstHour = false;
            int index = slot.Index;
            // A first slot that starts the day and is the only slot in its hour is laid out in the
            // single-element form with a small font, because the stacked hour and minute labels
            // need more height than that lone slot gives. A single-slot view keeps the large font.
            if (index == 0 && dayView.TimeSlotsInFirstHour < 2)
            {
                if (dayView.TotalTimeSlots > 1)
                    useLargeFontOnHourElement = false;

                isFirstSlotFirstHour = true;
            }
            else
            {
                isFirstSlotFirstHour = false;
            }

            DateTimeFormatInfo dfi = DateTimeFormatInfo.CurrentInfo;
            string pattern = HourPattern;
            bool is24Hour = Is24Hour;
            int hour, minutes;
            hour = slot.StartTime.Hour;
            minutes = slot.StartTime.Minute;

            if (useLargeFontOnHourElement)
            {
                // HourPattern puts a trailing space after a single-letter hour specifier so it is
                // not taken as a standard format string; Trim removes that space from the shown
                // text.
                timeSlotHourElement.Text = slot.StartTime.ToString(pattern).Trim();

                TimeSlotDescriptorAreaMetrics areaMetrics = dayView.Metrics.TimeSlotDescriptorAreaMetrics;

                rect = insideBorders;

                // The hour cell sits to the left of the short divider tick and the minute column,
                // with 2 pixels added to its width.
                rect.X = insideBorders.Right - areaMetrics.DividerLineEdgePadding - areaMetrics.ShortDividerLineLength - (areaMetrics.HourSize.Width + 2);

                // The hour cell is then moved 8 pixels to the right, in every view style.
                //
                rect.X += 8;
                rect.Width = areaMetrics.HourSize.Width + 2;
                rect.Y += 2;
                rect.Height = areaMetrics.HourSize.Height + 2;
                timeSlotHourElement.Rect = rect;

                timeSlotHourElement.TextHAlign = Infragistics.Win.HAlign.Right;
                timeSlotHourElement.TextVAlign = Infragistics.Win.VAlign.Middle;

                this.ChildElements.Add(timeSlotHourElement);

                // Position the MinuteUIElement.
                //
                MinuteUIElement timeSlotMinuteElement = (MinuteUIElement)UIElement.ExtractExistingElement(childElements, typeof(MinuteUIElement), true);

                if (null == timeSlotMinuteElement)
                    timeSlotMinuteElement = new MinuteUIElement(this);

                // On a 12-hour clock, the first fully visible descriptor and noon or midnight on the
                // hour show the am/pm designator instead of the minutes.
                if (!is24Hour && (isFirstCompletelyVisibleDescriptor || (hour == 12 || hour == 0) && slot.StartTime.Minute == 0))
                {
                    // Determine if this is AM or PM for the 12-hour clock
                    //
                    if (hour > 11)
                        timeSlotMinuteElement.Text = dfi.PMDesignator.ToLower(CultureInfo.CurrentCulture);
                    else
                        timeSlotMinuteElement.Text = dfi.AMDesignator.ToLower(CultureInfo.CurrentCulture);
                }
                else
                {
                    timeSlotMinuteElement.Text = minutes.ToString("d2");
                }

                timeSlotMinuteElement.TextHAlign = Infragistics.Win.HAlign.Center;
                timeSlotMinuteElement.TextVAlign = Infragistics.Win.VAlign.Middle;

                rect = insideBorders;
                // The minute cell runs from its column start to the right edge, kept within the
                // edge padding.
                rect.X = insideBorders.Right - dayView.Metrics.TimeSlotDescriptorAreaMetrics.DividerLineEdgePadding - dayView.Metrics.TimeSlotDescriptorAreaMetrics.MinuteSize.Width;
                rect.X -= 1;
                rect.Y += 1;
                rect.Height = dayView.Metrics.TimeSlotHeight - 1;
                rect.Width = insideBorders.Right - rect.X;
                timeSlotMinuteElement.Rect = rect;

                this.ChildElements.Add(timeSlotMinuteElement);
            }
            else
            {
                string time = slot.StartTime.ToString(pattern).Trim();

                // When one descriptor spans several slots, the mark is added to the first fully
                // visible descriptor and to the noon descriptor. Otherwise only exact noon or
                // midnight gets it, and every other label is written as hour, separator and
                // two-digit minutes.
                if (dayView.TimeSlotsPerDescriptor > 1 && !is24Hour &&
                    (isFirstCompletelyVisibleDescriptor || slot.StartTime.Hour == 12))
                    time += " " + ((slot.StartTime.Hour > 11) ? dfi.PMDesignator : dfi.AMDesignator).ToLower(CultureInfo.CurrentCulture);
                else if (!is24Hour && (hour % 12) == 0 && 0 == minutes)
                    time = string.Format("{0} {1}", time, (0 == hour) ? dfi.AMDesignator.ToLower(CultureInfo.CurrentCulture) : dfi.PMDesignator.ToLower(CultureInfo.CurrentCulture));
                else
                    time = String.Format("{0}{1}{2:d2}", time, dfi.TimeSeparator, minutes);

                timeSlotHourElement.Text = time;

                rect = insideBorders;

                // A 5-pixel right margin keeps the text away from the divider ticks.
                rect.Width -= 5;

                rect.Y += 1;
                rect.Height = dayView.Metrics.TimeSlotHeight - 1;
                timeSlotHourElement.Rect = rect;

                timeSlotHourElement.TextHAlign = Infragistics.Win.HAlign.Right;

                timeSlotHourElement.TextVAlign = Infragistics.Win.VAlign.Middle;

                // isFirstSlotFirstHour is read here, in the single-element branch, so that lone
                // first-hour slot still gets the small font.
                timeSlotHourElement.AllowLargeFont = !isFirstSlotFirstHour;

                this.ChildElements.Add(timeSlotHourElement);

                int increment;

                switch (dayView.TimeSlotDescriptorLabelStyleResolved)
                {
                    case TimeSlotDescriptorLabelStyle.HourOnly:
                        break;
                    case TimeSlotDescriptorLabelStyle.EveryTimeSlot:
                    case TimeSlotDescriptorLabelStyle.Alternating:
                        increment = (dayView.TimeSlotDescriptorLabelStyleResolved == TimeSlotDescriptorLabelStyle.EveryTimeSlot) ? 1 : 2;

                        int max;
                        int j;
                        max = this.TimeSlotCount;

                        // Label 0 is the first slot's own element positioned above; the loop
                        // starts at one increment, so Alternating labels every second slot and
                        // EveryTimeSlot labels each slot.
                        for (j = increment; j < max; j += increment)
                        {
                            // Position the HourUIElement.
                            //
                            timeSlotHourElement = (HourUIElement)UIElement.ExtractExistingElement(childElements, typeof(HourUIElement), true);

                            if (timeSlotHourElement is null)
                                timeSlotHourElement = new HourUIElement(this);

                            // The hour text is always taken from the first slot, so every
                            // sub-label in the descriptor repeats that hour and only the minutes
                            // change.
                            time = slot.StartTime.ToString(pattern).Trim();

                            hour = slot.StartTime.Hour;

                            if (max == dayView.TimeSlotsPerDescriptor)
                            {
                                // With a full group the labels are offsets from the hour's start,
                                // so with 15-minute slots and j = 1, 2, 3 the minutes read 15, 30
                                // and 45.
                                minutes = (int)dayView.TimeSlotInterval * j;
                            }
                            else
                            {
                                // When the descriptor holds fewer slots than
                                // TimeSlotsPerDescriptor (a partial first group), offsets continue
                                // from the first slot's end: EndTime.Minute + 1 is where the next
                                // slot starts, and each later label adds one interval per step
                                // beyond the first. Example: first slot ends at 9:44, interval 15,
                                // j = 2 gives 45 + 15 = 60.
                                minutes = slot.EndTime.Minute + 1;
                                minutes += (int)dayView.TimeSlotInterval * (j - 1);
                            }

                            string strMinutes = minutes.ToString("d2");

                            time += dfi.TimeSeparator + strMinutes;

                            timeSlotHourElement.Text = time;

                            // rect still holds the first label's bounds, so each pass moves it
                            // down by whole slots; the moves add up across iterations.
                            rect.Y += dayView.Metrics.TimeSlotHeight * increment;
                            timeSlotHourElement.Rect = rect;

                            timeSlotHourElement.TextHAlign = Infragistics.Win.HAlign.Right;

                            timeSlotHourElement.TextVAlign = Infragistics.Win.VAlign.Middle;

                            this.ChildElements.Add(timeSlotHourElement);
                        }

                        break;
                }
            }
        }
        #endregion PositionChildElements

        #region FirstTimeSlot
        /// <summary>
        /// Returns the first time slot shown in this descriptor.
        /// </summary>
        public TimeSlot FirstTimeSlot
        {
            get
            {
                // This always reads the main time zone's slot list, even in the additional time
                // zone area.
                return this.DayView.TimeSlots[this.firstTimeSlotIndex];
            }
        }
        #endregion FirstTimeSlot

        #region DrawBackColor
        /// <summary>
        /// Draws the background color.
        /// </summary>
        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            // Do nothing. Overriding just to suppress the default implementation.
		}
        #endregion DrawBackColor

        #region DrawForeground
        /// <summary>
        /// Draws the foreground element.
        /// </summary>
        protected override void DrawForeground(ref UIElementDrawParams drawParams)
        {
            UltraDayView dayView = this.DayView;
            Rectangle insideBorders = this.RectInsideBorders;
            Color dividerColor = SystemColors.ControlDark;

            if (dayView.ViewStyleResolved == ViewStyle.Office2007)
            {
                // Office2007 takes the divider color from the resolved border appearance; other
                // styles use ControlDark.
                AppearanceData appData = new AppearanceData();
                AppearancePropFlags flags = AppearancePropFlags.BorderColor;
                dayView.ResolveTimeSlotDescriptorAppearance(ref appData, ref flags);
                dividerColor = appData.BorderColor;
            }

            Pen pen = drawParams.GetPen(DrawCache.PenType.Solid, dividerColor);

            // Each line is drawn with one DrawLine call; drawing it in pieces gave a dotted
            // look when the scaling was not a whole number.
            //
            drawParams.Graphics.DrawLine(pen,
                new Point(insideBorders.X + dayView.Metrics.TimeSlotDescriptorAreaMetrics.DividerLineEdgePadding, insideBorders.Y), 
                new Point(insideBorders.Right - dayView.Metrics.TimeSlotDescriptorAreaMetrics.DividerLineEdgePadding, insideBorders.Y));

            for (int i = 0; i < dayView.TimeSlotsPerDescriptor; i++)
            {
                int lineYCoord = insideBorders.Y + i * dayView.Metrics.TimeSlotHeight;

                // The top divider across the whole width is drawn only when this descriptor's slot
                // line lines up with the top of the descriptor area. With an additional time zone
                // shown it runs to the left edge, and in the non-main area it also runs to the
                // right edge, so the line continues between the two areas.
                if (lineYCoord == this.ControlElement.GetDescendant(typeof(TimeSlotDescriptorAreaUIElement)).Rect.Top)
                {
                    // Each line is drawn with one DrawLine call; drawing it in pieces gave a dotted
                    // look when the scaling was not a whole number.
                    //
                    int leftOffset = dayView.AdditionalTimeZoneVisible ? 0 : dayView.Metrics.TimeSlotDescriptorAreaMetrics.DividerLineEdgePadding;
                    int rightOffset = (dayView.AdditionalTimeZoneVisible && !this.TimeSlotDescriptorAreaUIElement.IsMainTimeSlotDescriptorAreaElement) ? 0 : dayView.Metrics.TimeSlotDescriptorAreaMetrics.DividerLineEdgePadding;
                    drawParams.Graphics.DrawLine(
                        pen,
                        new Point(insideBorders.X + leftOffset, lineYCoord),
                        new Point(insideBorders.Right - rightOffset, lineYCoord));
                }

                // Short tick marks go between slots inside the descriptor. The last slot gets
                // none, because the boundary below it is the next descriptor's top line, or the
                // bottom line drawn for the last descriptor.
                if (i != dayView.TimeSlotsPerDescriptor - 1)
                {
                    drawParams.Graphics.DrawLine(pen,
                        new Point(insideBorders.Right - dayView.Metrics.TimeSlotDescriptorAreaMetrics.ShortDividerLineLength, insideBorders.Y + (i + 1) * dayView.Metrics.TimeSlotHeight),
                        new Point(insideBorders.Right - dayView.Metrics.TimeSlotDescriptorAreaMetrics.DividerLineEdgePadding, insideBorders.Y + (i + 1) * dayView.Metrics.TimeSlotHeight));
                }
            }

            // Each line is drawn with one DrawLine call; drawing it in pieces gave a dotted
            // look when the scaling was not a whole number.
            //
            if (this.IsLastDescriptor)
            {
                drawParams.Graphics.DrawLine(
                    pen,
                    new Point(insideBorders.X + dayView.Metrics.TimeSlotDescriptorAreaMetrics.DividerLineEdgePadding, insideBorders.Bottom),
                    new Point(insideBorders.Right - dayView.Metrics.TimeSlotDescriptorAreaMetrics.DividerLineEdgePadding, insideBorders.Bottom));
            }
        }
        #endregion DrawForeground

        #region OnDoubleClick
        /// <summary>
        /// Overridden. Raised to indicate that the element was double clicked.
        /// <para>See <see cref="UIElement.OnDoubleClick(bool)"/> for additional information on overridding this method.</para>
        /// </summary>
        /// <param name="adjustableArea">Specifies whether the double click occurred in an area of the element that is 'adjustable' in some way - for example, a position where the user could adjust the height by dragging the mouse with the vertical resize cursor displayed.</param>
        protected override void OnDoubleClick(bool adjustableArea)
        {
            base.OnDoubleClick(adjustableArea);

            UltraDayView dayView = this.DayView;

            // Only a left-button double click opens the dialog. The button comes from the last
            // mouse down, because OnDoubleClick does not receive it.
            if (dayView.AutoAppointmentDialog &&
                this.lastMouseDownButton == MouseButtons.Left)
            {
                // A locked active owner blocks creating appointments from here.
                if (dayView.ActiveOwner != null && dayView.ActiveOwner.Locked)
                    return;

                // Any in-place edit is committed first. If it is still in progress afterwards, the
                // dialog is not opened on top of it.
                dayView.InPlaceApptEditManager.EndCurrentEdit(false, true);

                // If we are in the middle of edit operation then ignore double clicks because we 
                // don't want to be showing an edit dialog now.
                if (dayView.InPlaceApptEditManager.EditInProgress)
                    return;

                // The slot is found from the cursor position because this element covers several
                // slots.
                Point pt = dayView.PointToClient(Cursor.Position);
                TimeSlotUIElement timeSlotUIElement = dayView.TimeSlotNearestPoint(pt, false);

                if (null != timeSlotUIElement)
                {
                    // Fire BeforeAppointmentDisplay and AppointmentDisplayed events
                    dayView.DisplayAppointmentDialog(false, timeSlotUIElement.StartDateTime, dayView.ActiveOwner);
                }
            }
        }
        #endregion OnDoubleClick

        #region OnMouseDown
        /// <summary>
        /// Overridden. Raised to indicate that the mouse pointer was pressed down when over this element.
        /// <para>See <see cref="UIElement.OnMouseDown(MouseEventArgs,bool,ref UIElement)"/> for additional information on overridding this method.</para>
        /// </summary>
        /// <param name="e">Provides information about the cause of the event.</param>
        /// <param name="adjustableArea">Specifies whether the mouse down occurred in an area of the element that is 'adjustable' in some way - for example, a position where the user could adjust the height by dragging the mouse with the vertical resize cursor displayed.</param>
        /// <param name="captureMouseForElement">Out parameter. If set by the method then that element will get mouse capture.</param>
        protected override bool OnMouseDown(MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement)
        {
            bool ret = base.OnMouseDown(e, adjustableArea, ref captureMouseForElement);

            // The button is saved for OnDoubleClick to check.
            this.lastMouseDownButton = e.Button;

            return ret;
        }
        #endregion OnMouseDown

        #region SelectableItem
        /// <summary>
        /// Returns the time slot of the time slot descriptor over which the mouse is hovering or <b>null</b>.
        /// </summary>
        public override Infragistics.Shared.ISelectableItem SelectableItem
        {
            get
            {
                // The cursor is mapped to the nearest time slot, so hovering over a label selects
                // that slot. Outside any slot the result is null.
                UltraDayView dayView = this.DayView;
                Point pt = dayView.PointToClient(Cursor.Position);
                TimeSlotUIElement timeSlotUIElement = dayView.TimeSlotNearestPoint(pt, false);
                
                if (timeSlotUIElement != null)
                {
                    return timeSlotUIElement.SelectableItem;
                }

                return null;
            }
        }
        #endregion SelectableItem

        #region DayView
        // NOTE: We need this property becuase we can't cast the Control property directly to
        // UltraDayView because  the class is in Infragistics.Win.UltraWinSchedule.DayView namespace and
        // the base element class doesn't know about that namespace. We need to use an UltraDayView
        // object because we need to access its internal members.
        //
        internal UltraDayView DayView
        {
            get
            {
                return (UltraDayView)this.Control;
            }
        }
        #endregion DayView

        #region FirstTimeSlotIndex
        internal int FirstTimeSlotIndex
        {
            get
            {
                return firstTimeSlotIndex;
            }
            set
            {
                firstTimeSlotIndex = value;
            }
        }
        #endregion FirstTimeSlotIndex

        #region FirstVisibleTimeSlotIndex
        internal int FirstVisibleTimeSlotIndex
        {
            get
            {
                return firstVisibleTimeSlotIndex;
            }
            set
            {
                firstVisibleTimeSlotIndex = value;
            }
        }
        #endregion FirstVisibleTimeSlotIndex

        #region IsFirstDescriptor
        internal bool IsFirstDescriptor
        {
            get
            {
                return isFirstDescriptor;
            }
            set
            {
                isFirstDescriptor = value;
            }
        }
        #endregion IsFirstDescriptor

        #region IsFirstCompletelyVisibleDescriptor
        internal bool IsFirstCompletelyVisibleDescriptor
        {
            get
            {
                return isFirstCompletelyVisibleDescriptor;
            }
            set
            {
                isFirstCompletelyVisibleDescriptor = value;
            }
        }
        #endregion IsFirstCompletelyVisibleDescriptor

        #region IsLastDescriptor
        internal bool IsLastDescriptor
        {
            get
            {
                return isLastDescriptor;
            }
            set
            {
                isLastDescriptor = value;
            }
        }
        #endregion IsLastDescriptor

        #region TimeSlotDescriptorAreaUIElement
        internal TimeSlotDescriptorAreaUIElement TimeSlotDescriptorAreaUIElement
        {
            get
            {
                return this.GetAncestor(typeof(TimeSlotDescriptorAreaUIElement)) as TimeSlotDescriptorAreaUIElement;
            }
        }
        #endregion // TimeSlotDescriptorAreaUIElement

        #region IsInAdditionalTimeZone
        internal bool IsInAdditionalTimeZone
        {
            get
            {
                // This needs a TimeSlotDescriptorAreaUIElement ancestor. If there is none, the
                // property throws.
                return !this.TimeSlotDescriptorAreaUIElement.IsMainTimeSlotDescriptorAreaElement;
            }
        }
        #endregion IsInAdditionalTimeZone

        #region ShouldDrawCurrentTimeIndicator
        internal bool ShouldDrawCurrentTimeIndicator
        {
            get
            {
                // Draw the current time indicator only in the main panel's time slot descriptor.
                //
                if (IsInAdditionalTimeZone)
                    return false;

                UltraDayView dayView = this.DayView;

                if (!dayView.CurrentTimeIndicatorVisibleResolved)
                    return false;

                // The time is compared as minutes since midnight, so the date part of Now is
                // ignored.
                int currentTimeInMinutes = DateTime.Now.Hour * 60 + DateTime.Now.Minute;
                int i;
                TimeSlot timeSlot;
                int slotStart, slotEnd;

                // The check stops at the end of the slot list, so a descriptor that runs past the
                // last slot never reports the indicator.
                for (i = this.FirstTimeSlotIndex; i < this.FirstTimeSlotIndex + dayView.TimeSlotsPerDescriptor; i++)
                {
                    if (i >= dayView.TimeSlots.Count)
                        return false;

                    timeSlot = dayView.TimeSlots[i];

                    // Calculate the timeslot start and end times in minutes since midnight.
                    //
                    slotStart = timeSlot.StartTime.Hour * 60 + timeSlot.StartTime.Minute;
                    // EndTime is taken as the slot's last minute, so one is added to make the end
                    // exclusive. Example: a 9:00–9:29 slot covers 540 up to 570.
                    slotEnd = timeSlot.EndTime.Hour * 60 + timeSlot.EndTime.Minute + 1;

                    if (slotStart <= currentTimeInMinutes && slotEnd > currentTimeInMinutes)
                        return true;
                }

                return false;
            }
        }
        #endregion ShouldDrawCurrentTimeIndicator

        #region CurrentTimeIndicatorRect
        internal Rectangle CurrentTimeIndicatorRect
        {
            get
            {
                if (!this.ShouldDrawCurrentTimeIndicator)
                    return Rectangle.Empty;

                UltraDayView dayView = this.DayView;
                ViewStyle viewStyle = dayView.ViewStyleResolved;

                Rectangle rectInsideBorders = this.RectInsideBorders;

                int width, height;

                if (dayView.ThemesActive && (viewStyle == ViewStyle.Office2003 || viewStyle == ViewStyle.VisualStudio2005))
                {
                    // Themed and Office2007 styles draw a thicker marker, 5 pixels for 60-minute
                    // slots and 11 otherwise. Other styles draw a 1-pixel line.
                    height = (TimeSlotInterval.SixtyMinutes == dayView.TimeSlotInterval) ? 5 : 11;
                }
                else if (viewStyle == ViewStyle.Office2007)
                {
                    height = (TimeSlotInterval.SixtyMinutes == dayView.TimeSlotInterval) ? 5 : 11;
                }
                else
                {
                    height = 1;
                }

                width = rectInsideBorders.Width - dayView.Metrics.TimeSlotDescriptorAreaMetrics.DividerLineEdgePadding;

                // The divider line EdgePadding needs to be accounted for.
                //
                int x = rectInsideBorders.X + dayView.Metrics.TimeSlotDescriptorAreaMetrics.DividerLineEdgePadding;

                // Use the percent of minutes in an hour to calculate the vertical position.
                //
                int y;
                {
                    // The vertical position uses only the minute within the hour scaled to the
                    // descriptor's height, so it assumes one descriptor per hour. Example: minute
                    // 30 with a 40-pixel height gives y + 20, and the bar is then moved up by its
                    // own height so it ends at that point.
                    double minutesPercent = DateTime.Now.Minute / 60.0;
                    int relativeHeight = (int)Math.Ceiling(minutesPercent * rectInsideBorders.Height);
                    y = rectInsideBorders.Y + relativeHeight;
                }

                y -= height;

                return new Rectangle(x, y, width, height);
            }
        }
        #endregion CurrentTimeIndicatorRect

        #region TimeSlotCount
        internal int TimeSlotCount
        {
            get
            {
                return timeSlotCount;
            }
            set
            {
                timeSlotCount = value;
            }
        }
        #endregion TimeSlotCount

        #region HourPattern

        /// <summary>
        /// Returns the hour part of the culture's long time pattern, such as "h" or "HH". A
        /// one-letter match is padded with a space because DateTime.ToString treats a lone "h" as a
        /// standard format specifier and throws. If no hour specifier is found the result is "h ".
        /// </summary>
        private static string HourPattern
        {
            get
            {
                // The compiled regex is created once on first use and shared by all instances.
                if ( regex == null )
                    regex = new Regex( "(h+|H+)", RegexOptions.Compiled );

                Match match = regex.Match( DateTimeFormatInfo.CurrentInfo.LongTimePattern );

                if ( false == match.Success )
                    return "h ";

                if ( match.Captures[ 0 ].Length == 1 )
                    return match.Captures[ 0 ].Value + ' ';

                return match.Captures[ 0 ].Value;
            }
        }

        /// <summary>
        /// A capital H in the pattern means a 24-hour clock, which turns off every am/pm mark
        /// above.
        /// </summary>
        private static bool Is24Hour
        {
            get
            {
                string pattern = HourPattern;

                return pattern != null && pattern.IndexOf( 'H' ) >= 0;
            }
        }

        #endregion Is24Hour		

        #region SMALL_ and LARGE_ FONT Related Declarations

        internal static readonly string SMALL_FONT_NAME = "Tahoma";
        internal static readonly int SMALL_FONT_SIZE = 8;
        internal static readonly Infragistics.Win.DefaultableBoolean SMALL_FONT_BOLD = Infragistics.Win.DefaultableBoolean.False;
        internal static readonly Infragistics.Win.DefaultableBoolean SMALL_FONT_ITALIC = Infragistics.Win.DefaultableBoolean.False;
        internal static readonly Infragistics.Win.DefaultableBoolean SMALL_FONT_UNDERLINE = Infragistics.Win.DefaultableBoolean.False;
        internal static readonly Infragistics.Win.DefaultableBoolean SMALL_FONT_STRIKEOUT = Infragistics.Win.DefaultableBoolean.False;

        internal static readonly string LARGE_FONT_NAME = "Tahoma";
        internal static readonly int LARGE_FONT_SIZE = 16;
        internal static readonly Infragistics.Win.DefaultableBoolean LARGE_FONT_BOLD = Infragistics.Win.DefaultableBoolean.False;
        internal static readonly Infragistics.Win.DefaultableBoolean LARGE_FONT_ITALIC = Infragistics.Win.DefaultableBoolean.False;
        internal static readonly Infragistics.Win.DefaultableBoolean LARGE_FONT_UNDERLINE = Infragistics.Win.DefaultableBoolean.False;
        internal static readonly Infragistics.Win.DefaultableBoolean LARGE_FONT_STRIKEOUT = Infragistics.Win.DefaultableBoolean.False;
        #endregion SMALL_ and LARGE_ FONT Related Declarations		

        #region UIRole
        /// <summary>
        /// Returns the TimeSlotDescriptor UIRole.
        /// </summary>
        public override Infragistics.Win.AppStyling.UIRole UIRole
        {
            get
            {
                UltraDayView dayView = this.DayView;

                if (dayView != null)
                {
                    // An ComponentRole that is not an UltraDayViewRole makes this call throw.
                    UltraDayViewRole role = dayView.ComponentRole as UltraDayViewRole;
                    return role.GetRole(DayViewApplicationStylingRole.DayViewTimeSlotDescriptor);
                }                

                return null;
            }
        }
        #endregion UIRole

        #region Member Variables

        private int firstTimeSlotIndex;

        private int firstVisibleTimeSlotIndex;

        private bool isFirstDescriptor;

        private bool isFirstCompletelyVisibleDescriptor;

        private bool isLastDescriptor;

        private MouseButtons lastMouseDownButton;

        private int timeSlotCount;

        private static Regex regex = null;
        #endregion // Member Variables
    }
}
