using System;
using System.Drawing;
using System.Windows.Forms;
using System.Collections;
using System.Collections.Generic;
using System.Text;

using Infragistics.Shared;
using Infragistics.Win.AppStyling;

namespace Infragistics.Win.UltraWinSchedule.DayView
{
    /// <summary>
    /// UIElement representing the the all day event bar.
    /// </summary>
    public class AllDayEventAreaUIElement : UIElement
    {
        /// <summary>
        /// Horizontal inset, in pixels, that keeps an event bar clear of the day cell's border on a
        /// side where the event actually starts or ends.
        /// </summary>
        internal static readonly int ALLDAYEVENT_SIDE_PADDING = 4;


        /// <summary>
        /// Taken from the manager so the layout here and the row heights the manager computes use
        /// the same spacing.
        /// </summary>
        internal static readonly int ALLDAYEVENT_VERTICAL_PADDING = AllDayEventManager.ALL_DAY_EVENT_VERTICAL_PADDING;

        /// <summary>
        /// Creates a new instance of AllDayEventAreaUIElement.
        /// </summary>
        /// <param name="parent">The parent element of the AllDayEventAreaUIElement.</param>
        public AllDayEventAreaUIElement(UIElement parent)
            : base(parent)
        {
        }

        /// <summary>
        /// Draw borders for the AllDayEventAreaUIElement.
        /// </summary>
        /// <param name="drawParams">The draw parameters structure.</param>
        protected override void DrawBorders(ref UIElementDrawParams drawParams)
        {
            // Override to ensure that we never draw any border for the app.
            // This is done so that we can explicitly draw the borders around 
            // each day element so that it can be drawn adjacent to the appointment
            // area.
            return;
        }
        /// <summary>
        /// Initializes appearance structure with the appropriate colors.
        /// </summary>
        /// <param name="appearance">An uninitialized <see cref="AppearanceData"/> structure.</param>
        /// <param name="requestedProps">Flags used to specify individual appearance properties.</param>
        /// <remarks>
        ///	<p>Note: InitAppearance is called for all elements that derive from <see cref="UIElement"/>, so it important to ensure that the <b>requestedProps</b> 
        ///	parameter has the specific <see cref="AppearancePropFlags"/> bit flag cleared if you modify it. For more information about resolving <b>AppearanceData</b> properties see <see cref="UIElement.InitAppearance"/> and <see cref="AppearanceDataBase.ResolveAppearance"/>.</p>
        ///	<p class="body">Note: InitAppearance is not the recommended event to use when programmatically changing element colors because it gives the smallest amount of control possible over element coloring. 
        /// It may prove more useful for limited action customization, especially when using the various bit flag parameters.</p>
        /// </remarks>
        /// <seealso cref="AppearanceData"/>
        /// <seealso cref="AppearancePropFlags"/>
        /// <seealso cref="AppearanceDataBase"/>
        /// <seealso cref="DayViewApplicationStylingRole.DayViewAllDayEventArea"/>
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            this.DayView.ResolveAllDayEventAreaAppearance(ref appearance, ref requestedProps);
        }

        /// <summary>
        /// Draws the foreground of an element.
        /// </summary>
        /// <param name="drawParams">The draw parameters structure.</param>
        protected override void DrawForeground(ref UIElementDrawParams drawParams)
        {
            // Enabling custom drawing here cause the images to draw in a higher layer
            // than the child elements so we do not want this.
        }

        /// <summary>
        /// Positions the child elements.
        /// </summary>
        protected override void PositionChildElements()
        {
            UltraDayView dayView = this.DayView;
            DayViewMetrics metrics = dayView.Metrics;

            bool isOffice2007 = dayView.ViewStyleResolved == ViewStyle.Office2007;

            Rectangle rectChild;

            UIElementsCollection allDayEventChildElements = this.ChildElements;
            // Nulling the field makes the next ChildElements access build a fresh collection,
            // while the old elements stay in the local and are pulled back out with
            // ExtractExistingElement for reuse instead of being reallocated each layout.
            this.childElementsCollection = null;  // re-initialize the childElements collection by re-accessing it later

            Rectangle rect = this.Rect;
            Rectangle rectInsideBorder = this.RectInsideBorders;

            // Display a prompt in the all day event when there is no grouping.
            //
            if (dayView.IsDesignMode && dayView.GroupingStyle == DayViewGroupingStyle.NoGrouping)
            {
                // At design time with no grouping, only the prompt is shown and no day cells,
                // events or scroll buttons are laid out.
                string prompt = SR.GetString("DayView_DesignTime_Grouping_Prompt");
                TextUIElement promptElement = new TextUIElement(this, prompt);
                Rectangle promptRect = rectInsideBorder;

                // adjust for the border line we draw
                promptRect.Inflate(-1, 0);

                promptElement.Rect = promptRect;
                promptElement.TextVAlign = VAlign.Middle;
                promptElement.TextHAlign = HAlign.Center;

                this.ChildElements.Add(promptElement);
                return;
            }

            int offsetX = 0;

            InViewColumnsCollection columns = dayView.InViewColumns;
            int count = columns.Count;
            InViewColumn firstColumn = null;
            InViewColumn column;

            int firstColMinIndex = 0;
            DateTime firstColDate = DateTime.MinValue;
            Owner firstColOwner = null;

            // Inside a group, layout starts at the group's first column and stops at the first
            // column outside the group. Without a group it covers every in-view column from index
            // 0.
            GroupUIElement groupElement = this.GetAncestor(typeof(GroupUIElement)) as GroupUIElement;

            if (groupElement != null)
            {
                firstColDate = groupElement.FirstColumnDate;
                firstColOwner = groupElement.FirstColumnOwner;
                firstColumn = groupElement.FirstColumn;

                // A group with no first column has nothing to lay out, so no day cells are added
                // at all.
                if (firstColumn == null)
                    return;

                firstColMinIndex = firstColumn.Index;
            }

            // If this is the firstdate but the columns aren't from the same group then we can 
            // stop looking for more columns.
            //
            List<AllDayEventAreaDayUIElement> dayElements = new List<AllDayEventAreaDayUIElement>();

            // Each pass takes one old day element out of the saved collection, or creates one, so
            // the number of day cells always equals the number of columns in this group.
            for (int i = firstColMinIndex; i < count; i++)
            {
                column = columns[i];

                if (firstColumn != null && column != firstColumn && !column.IsInSameGroup(firstColDate, firstColOwner))
                    break;

                AllDayEventAreaDayUIElement dayElement = (AllDayEventAreaDayUIElement)UIElement.ExtractExistingElement(allDayEventChildElements,
                    typeof(AllDayEventAreaDayUIElement), true);

                if (dayElement == null)
                {
                    // The first and last flags are based on the full column count, not on the
                    // group's range, so only the overall first and last columns get the edge
                    // flags.
                    dayElement = new AllDayEventAreaDayUIElement(this, dayView.VisibleDays.IndexOf(column.Date), column.Owner, i == 0, i == count - 1);
                }
                else
                {
                    dayElement.Initialize(dayView.VisibleDays.IndexOf(column.Date), column.Owner, i == 0, i == count - 1);
                }

                rectChild = rectInsideBorder;
                // X comes from the running sum of column widths from the element's left edge. For
                // example, widths 100 and 120 put the third column at Left + 220.
                rectChild.X = rect.Left + offsetX;
                rectChild.Width = dayView.GetColumnWidth(i);

                offsetX += rectChild.Width;

                // Intersecting keeps the cell inside the border area. The last column is clipped
                // when the summed widths exceed the element.
                rectChild.Intersect(rectInsideBorder);
                dayElement.Rect = rectChild;

                this.ChildElements.Add(dayElement);

                dayElements.Add(dayElement);
            }

            AllDayEventAreaScrollManager scrollMgr = dayView.AllDayEventManager.ScrollManager;

            AllDayEventRow visibleRow;
            List<AllDayEvent> events = dayView.AllDayEventManager.GetEvents(out visibleRow);
            int vpadding = ALLDAYEVENT_VERTICAL_PADDING;
            int y = rectInsideBorder.Top;
            int bottom = y + metrics.AllDayEventAreaScrollAreaHeight;
            int last = 0;
            int totalEvents = events.Count;
            // A negative FirstEventIndex means no row is visible. startIndex then equals
            // totalEvents and the event loop is skipped.
            int startIndex = visibleRow.FirstEventIndex >= 0 ? visibleRow.FirstEventIndex : totalEvents;

            for (int i = startIndex; i < totalEvents; i++)
            {
                AllDayEvent evt = events[i];
                AllDayEventRow? row = scrollMgr.GetRow(evt);

                // An event with no row in the scroll manager is not positioned in this pass.
                if (row == null)
                    continue;

                // The row position is relative to the top visible row, so scrolling moves every
                // bar up by visibleRow.Top.
                int offset = row.Value.Top - visibleRow.Top;
                last = y + offset + vpadding;
                int calcbottom = last + row.Value.Height;

                // We can only show so many rows.
                // NOTE: Since the row elements now include spacing below the event, 
                // I had to add the additional padding check.
                if (calcbottom <= bottom + vpadding)
                {
                    // get the rect which will span multiple day elements
                    Rectangle multiRect = Rectangle.Empty;
                    int xPos = 0;
                    int heightEvt = evt.Height;

                    // This scans the same group columns again, adding up widths to find the first
                    // and last consecutive columns that hold the event.
                    for (int j = firstColMinIndex; j < count; j++)
                    {
                        column = columns[j];

                        // If this is the firstdate but the columns aren't from the same group then we can 
                        // stop looking for more columns.
                        //
                        if (firstColumn != null && column != firstColumn && !column.IsInSameGroup(firstColDate, firstColOwner))
                            break;

                        bool wasInDay = column.IsAllDayEventInColumn(evt);

                        // if a day was already defined and this day falls no longer falls
                        // into the all day event then draw the all day event in the previously
                        // defined days.
                        if (!multiRect.IsEmpty && !wasInDay)
                        {
                            // Only the first contiguous run of columns gets a bar. Once the run
                            // ends, the loop breaks, so a later run for the same event gets no
                            // element here.
                            AddAllDayEventElement(allDayEventChildElements, evt, multiRect, groupElement, isOffice2007);
                            multiRect = Rectangle.Empty;
                            break;
                        }

                        int width = dayView.GetColumnWidth(j);

                        if (!wasInDay)
                        {
                            xPos += width;
                            continue;
                        }

                        // The first matching column starts the bar at the offset of the columns
                        // skipped so far. Each later matching column widens it.
                        if (multiRect.IsEmpty)
                        {
                            multiRect = rectInsideBorder;
                            multiRect.X += xPos;
                            multiRect.Width = width;
                            multiRect.Y = last;
                            multiRect.Height = heightEvt;
                        }
                        else
                        {
                            multiRect.Width += width;
                        }

                        xPos += width;
                    }

                    // A run that reaches the last column never hits the break above, so it is
                    // added here.
                    if (!multiRect.IsEmpty)
                        AddAllDayEventElement(allDayEventChildElements, evt, multiRect, groupElement, isOffice2007);
                }
            }


            // We always draw the borders for the day areas so that they can 
            // be drawn adjacent to the appointment. We also need to handle the scrolling.
            //
            this.AddScrollButtonElements(allDayEventChildElements, dayElements, this.ChildElements);
        }

        #region DayView

        /// <summary>
        /// Returns the control to which this element is attached.
        /// </summary>
        internal UltraDayView DayView
        {
            get { return (UltraDayView)this.Control; }
        }

        #endregion //DayView

        #region AddScrollButtonElements

        private void AddScrollButtonElements(UIElementsCollection oldElements, IEnumerable<AllDayEventAreaDayUIElement> dayElements, UIElementsCollection childElements)
        {
            UltraDayView dayView = this.DayView;
            AllDayEventManager mgr = dayView.AllDayEventManager;

            // Without scroll buttons, no button elements are added, so any old buttons are left
            // out of the new collection.
            if (!mgr.HasScrollButtons)
                return;

            AllDayEventAreaScrollManager scrollMgr = mgr.ScrollManager;
            Size buttonSize = dayView.AdjustForTouchMode(AllDayEventAreaScrollButtonUIElement.ElementSize);
            Size buttonPadding = AllDayEventAreaScrollButtonUIElement.Padding;
            int scrollOffset = scrollMgr.ScrollPos;

            foreach (AllDayEventAreaDayUIElement dayElement in dayElements)
            {
                Owner owner = dayElement.Owner;
                DateTime date = dayElement.Date;

                // if the user cannot scroll up/down for any events in this day then don't show the button
                bool up = scrollMgr.CanScrollUp(owner, date);
                bool down = scrollMgr.CanScrollDown(owner, date);


                if (up)
                    this.AddScrollButtonElement(oldElements, childElements, owner, date, true, buttonSize, buttonPadding, dayElement);

                if (down)
                    this.AddScrollButtonElement(oldElements, childElements, owner, date, false, buttonSize, buttonPadding, dayElement);
            }
        }

        private void AddScrollButtonElement(UIElementsCollection oldElements, UIElementsCollection childElements, Owner owner, DateTime date, bool up, Size size, Size padding, AllDayEventAreaDayUIElement dayElement)
        {
            Rectangle dayRect = dayElement.RectInsideBorders;

            // The button sits in the cell's right corner, inset by the padding: the top corner for
            // up, the bottom corner for down.
            dayRect.X = dayRect.Right - size.Width - padding.Width;
            dayRect.Y = up ? dayRect.Top + padding.Height : dayRect.Bottom - size.Height - padding.Height;
            dayRect.Size = size;


            // Reuses an old button element if one is left, and Initialize rebinds it to this
            // direction, owner and date.
            AllDayEventAreaScrollButtonUIElement element = UIElement.ExtractExistingElement(oldElements, typeof(AllDayEventAreaScrollButtonUIElement), true) as AllDayEventAreaScrollButtonUIElement;

            if (element == null)
            {
                element = new AllDayEventAreaScrollButtonUIElement(this, up, owner, date);
            }
            else
            {
                element.Initialize(up, owner, date);
            }

            element.Rect = dayRect;
            childElements.Add(element);
        }

        #endregion //AddScrollButtonElements

        #region AddAllDayEventElement

        private void AddAllDayEventElement(UIElementsCollection oldElements, AllDayEvent allDayEvent, Rectangle rect, GroupUIElement groupElement, bool isOffice2007)
        {
            UltraDayView dayView = this.DayView;

            // Event elements are reused the same way as day cells. The one taken out is re-bound
            // to this event's data and day range.
            AllDayEventUIElement allDayElement = (AllDayEventUIElement)UIElement.ExtractExistingElement(oldElements,
                typeof(AllDayEventUIElement), true);

            if (allDayElement == null)
                allDayElement = new AllDayEventUIElement(this, allDayEvent.EventReference, allDayEvent.StartDay, allDayEvent.EndDay);
            else
                allDayElement.Initialize(allDayEvent.EventReference, allDayEvent.StartDay, allDayEvent.EndDay);


            // calculate the appropriate start and end dates - making sure
            // to take into account the UseEndTime and the AllDayEvent.
            Appointment appt = allDayEvent.EventReference as Appointment;
            // The event is treated as an Appointment or else a Holiday. Any other reference leaves
            // holiday null, and the date lines below would throw.
            Holiday holiday = appt == null ? allDayEvent.EventReference as Holiday : null;
            DateTime startDate = appt != null ? appt.StartDateTime.Date : holiday.StartDate;
            DateTime endDate = appt != null ? appt.EndDateTime.Date : holiday.EndDate;

            if (appt != null)
            {
                // call this so that we don't have to worry about useendtime
                appt.GetAllDayEventTimes(out startDate, out endDate);

                // make sure the end time is midnight of the next day
                endDate = endDate.Date;
            }

            // was the start time in the first day
            bool startTimeInFirstDay = startDate == dayView.VisibleDays[allDayEvent.StartDay].Date;
            // is the end time in the last day
            bool endTimeInLastDay = endDate == dayView.VisibleDays[allDayEvent.EndDay].Date;


            // In the office 2007 style we need to position this rect a little further to the left
            // and to the right.
            //
            if (null != groupElement && dayView.GroupingStyle == DayViewGroupingStyle.OwnerWithinDate && null != appt)
            {
                DateTime firstColDate = groupElement.FirstColumnDate;

                if (startDate == firstColDate)
                {
                    rect.X += ALLDAYEVENT_SIDE_PADDING;
                    rect.Width -= ALLDAYEVENT_SIDE_PADDING;
                }

                if (endDate == firstColDate)
                    rect.Width -= ALLDAYEVENT_SIDE_PADDING;
            }
            else if (isOffice2007)
            {
                // Office2007 uses the full padding on a side where the event really starts or ends
                // and 1 pixel on a side that is cut off. For example, padding 4 on both real edges
                // takes 8 off the width.
                rect.X += startTimeInFirstDay ? ALLDAYEVENT_SIDE_PADDING : 1;
                rect.Width -= startTimeInFirstDay ? ALLDAYEVENT_SIDE_PADDING : 1;
                rect.Width -= endTimeInLastDay ? ALLDAYEVENT_SIDE_PADDING : 1;
            }
            else
            {
                // The other styles always inset both sides by the padding, then take one more
                // pixel off a real start or end.
                rect.X += ALLDAYEVENT_SIDE_PADDING;
                rect.Width -= ALLDAYEVENT_SIDE_PADDING * 2;

                if (startTimeInFirstDay)
                {
                    rect.X += 1;
                    rect.Width -= 1;
                }

                if (endTimeInLastDay)
                    rect.Width -= 1;
            }

            // The click-to-add appointment is pinned near the bottom of the area, above the
            // indicator height, whatever row it would otherwise use.
            if (appt != null && appt == dayView.clickToAddAppointment)
            {
                Rectangle insideBorder = this.RectInsideBorders;
                rect.Y = insideBorder.Bottom - dayView.Metrics.ClickToAddIndicatorHeight - 1;
            }

            allDayElement.Rect = rect;
            this.ChildElements.Add(allDayElement);

            // Grips are shown only in Office2007, for a selected appointment that is not locked,
            // and only on the edges that really start or end in view.
            if (isOffice2007 && appt != null && appt.Selected && !appt.LockedResolved)
            {
                Rectangle allDayElementRect;
                int gripSize = ScheduleDrawUtility.OFFICE2007_APPOINTMENT_GRAB_HANDLE_SIZE;
                AppointmentSelectedUIElement grip;

                if (startTimeInFirstDay)
                {
                    grip = UIElement.ExtractExistingElement(oldElements, typeof(AppointmentSelectedUIElement), true) as AppointmentSelectedUIElement;

                    if (grip == null)
                        grip = new AppointmentSelectedUIElement(this, appt);
                    else
                        grip.Appointment = appt;

                    allDayElementRect = allDayElement.Rect;
                    // The grip is centered on the bar's left edge and centered vertically. For
                    // example, a size 6 grip on a bar at X 10 spans 7 to 13.
                    allDayElementRect.X -= gripSize / 2;
                    allDayElementRect.Y += (allDayElementRect.Height / 2);
                    allDayElementRect.Y -= gripSize / 2;
                    allDayElementRect.Size = new Size(gripSize, gripSize);

                    grip.Rect = allDayElementRect;
                    this.ChildElements.Add(grip);
                }

                if (endTimeInLastDay)
                {
                    grip = UIElement.ExtractExistingElement(oldElements, typeof(AppointmentSelectedUIElement), true) as AppointmentSelectedUIElement;

                    if (grip == null)
                        grip = new AppointmentSelectedUIElement(this, appt);
                    else
                        grip.Appointment = appt;

                    allDayElementRect = allDayElement.Rect;
                    // The right grip is centered on Right - 1, the last pixel column of the bar,
                    // because Rectangle.Right is exclusive.
                    allDayElementRect.X = allDayElement.Rect.Right - 1 - gripSize / 2;
                    allDayElementRect.Y += (allDayElementRect.Height / 2);
                    allDayElementRect.Y -= gripSize / 2;
                    allDayElementRect.Size = new Size(gripSize, gripSize);

                    grip.Rect = allDayElementRect;
                    this.ChildElements.Add(grip);
                }

            }
        }

        #endregion //AddAllDayEventElement

        #region UIRole

        /// <summary>
        /// Returns the role assigned to this element.
        /// </summary>
        /// <seealso cref="DayViewApplicationStylingRole.DayViewAllDayEventArea"/>
        public override UIRole UIRole
        {
            get
            {
                UltraDayView ctrl = this.DayView;

                if (ctrl != null)
                {
                    UltraDayViewRole role = ctrl.ComponentRole as UltraDayViewRole;
                    // The cast result is not checked for null, so this assumes ComponentRole is an
                    // UltraDayViewRole whenever the control is present.
                    return role.GetRole(DayViewApplicationStylingRole.DayViewAllDayEventArea);
                }

                return null;
            }
        }
        #endregion //UIRole
    }
}
