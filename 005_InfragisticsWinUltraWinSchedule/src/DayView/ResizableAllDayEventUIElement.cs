using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSchedule.DayView
{
    /// <summary>
    /// Represents an all day event that can be resized by dragging the edges.
    /// </summary>
    public class ResizableAllDayEventUIElement : AdjustableUIElement
    {
        private object allDayEvent;
        /// <summary>
        /// Static, so it is shared by all instances. It is true only while Initialize recaptures
        /// the mouse, so OnCaptureAborted does not roll back a resize that is still going on.
        /// </summary>
        private static bool isTransitioningCapture;

        /// <summary>
        /// Creates a new instance of ResizableAllDayEventUIElement.
        /// </summary>
        /// <param name="parent">The parent element.</param>
        /// <param name="allDayEvent">The associated event.</param>
        public ResizableAllDayEventUIElement(UIElement parent, object allDayEvent)
            : base(parent, true, false)
        {
            this.Initialize(allDayEvent);
        }

        /// <summary>
        /// Determines if the indicated point falls within the adjustable area.
        /// </summary>
        /// <param name="point">The point to test.</param>
        /// <seealso cref="Infragistics.Win.AdjustableArea"/>
        public override bool PointInAdjustableArea(Point point)
        {
            // disable this for holidays
            //
            if (this.allDayEvent is Holiday)
                return false;

            return this.PointInLeftAdjustableArea(point) ||
                this.PointInRightAdjustableArea(point);
        }

        /// <summary>
        /// Determines if the indicated point falls into the left adjustable area.
        /// </summary>
        /// <param name="point">The point to test.</param>
        protected bool PointInLeftAdjustableArea(Point point)
        {
            // disable this for holidays
            //
            if (this.allDayEvent is Holiday)
                return false;

            // An edge can be dragged only when that border side is drawn. A bar cut off at the
            // view's edge has no border there and so cannot be resized from that side.
            bool hasLeftBorder = ((this.BorderSides & System.Windows.Forms.Border3DSide.Left) == System.Windows.Forms.Border3DSide.Left);

            if (!hasLeftBorder)
                return false;

            // The grab zone reaches 3 pixels each side of the left edge, inclusive, so it is 7
            // pixels wide and runs the full height.
            if (point.X >= this.Rect.Left - 3)
                if (point.X <= this.Rect.Left + 3)
                    if (point.Y >= this.Rect.Top)
                        if (point.Y <= this.Rect.Bottom)
                            return true;

            return false;
        }

        /// <summary>
        /// Determines if the indicated point falls into the right adjustable area.
        /// </summary>
        /// <param name="point">The point to test.</param>
        protected bool PointInRightAdjustableArea(Point point)
        {
            // disable this for holidays
            //
            if (this.allDayEvent is Holiday)
                return false;

            bool hasRightBorder = ((this.BorderSides & System.Windows.Forms.Border3DSide.Right) == System.Windows.Forms.Border3DSide.Right);

            if (!hasRightBorder)
                return false;

            if (point.X >= this.Rect.Right - 3)
                if (point.X <= this.Rect.Right + 3)
                    if (point.Y >= this.Rect.Top)
                        if (point.Y <= this.Rect.Bottom)
                            return true;

            return false;
        }

        /// <summary>
        /// Determines whether an element can be modified by the user through dragging.
        /// </summary>
        /// <value>True if the element is adjustable.</value>
        public override bool Adjustable { get { return true; } }



        /// <summary>
        /// Returns the appropriate cursor for the hit point.
        /// </summary>
        /// <param name="point">The current point.</param>
        /// <returns>The cursor to show when the user hovers over the item without dragging.</returns>
        public override Cursor GetAdjustableCursor(Point point)
        {
            UltraDayView dayView = this.DayView;

            // With one visible day or fewer, resizing across days is not possible, so the normal
            // cursor is shown.
            if (null == dayView || dayView.VisibleDays.Count <= 1)
                return Cursors.Default;

            return Cursors.SizeWE;
        }

        /// <summary>
        /// Invoked when the mouse capture is off.
        /// </summary>
        protected override void OnCaptureAborted()
        {
            // A capture lost because this element is being reinitialized is not a cancel, so the
            // original times are kept as they are.
            if (isTransitioningCapture)
                return;

            UltraDayView uctl = this.Control as UltraDayView;

            // Any other loss of capture puts the appointment back to the times it had before the
            // drag.
            if (uctl != null && uctl.allDayEventResizeInfo != null)
                uctl.allDayEventResizeInfo.RestoreOriginalAppointmentInfo();
        }

        /// <summary>
        /// Determines if the mouse capture is cancelled when the user presses the Escape key.
        /// </summary>
        /// <seealso cref="ControlUI.CancelCaptureOnEscape"/>
        public override bool CancelCaptureOnEscape
        {
            get { return true; }
        }


        /// <summary>
        /// Returns true if the all day event is being right resized.
        /// </summary>
        public bool IsRightResize
        {
            get
            {
                return this.DayView != null &&
                    this.DayView.allDayEventResizeInfo != null &&
                    this.DayView.allDayEventResizeInfo.IsRightResize;
            }
        }

        /// <summary>
        /// Returns true if the all day event is being left resized.
        /// </summary>
        public bool IsLeftResize
        {
            get
            {
                return this.DayView != null &&
                    this.DayView.allDayEventResizeInfo != null &&
                    this.DayView.allDayEventResizeInfo.IsLeftResize;
            }
        }

        /// <summary>
        /// Returns true if the appointment is being resized.
        /// </summary>
        public bool IsResizing
        {
            get
            {
                return this.DayView != null &&
                    this.DayView.allDayEventResizeInfo != null &&
                    this.DayView.allDayEventResizeInfo.AppointmentBeingResized == this.Appointment;
            }
        }

        /// <summary>
        /// Returns the associated appointment.
        /// </summary>
        internal Appointment Appointment
        {
            get { return this.allDayEvent as Appointment; }
        }

        /// <summary>
        /// Returns the owning UltraDayView control.
        /// </summary>
        internal UltraDayView DayView
        {
            get { return this.Control as UltraDayView; }
        }

        /// <summary>
        /// Invoked when the mouse is down on an element.
        /// </summary>
        /// <param name="args">The event arguments.</param>
        /// <param name="adjustableArea">True if the user is on an adjustable edge.</param>
        /// <param name="captureMouseForElement">This is initialized to null unless set during the method call to another element in
        /// which case MouseUp and MouseMove will be forwarded to that element rather than this element.</param>
        /// <remarks>
        /// <p>This method is called from <see cref="ControlUI.OnMouseDown"/>.</p>
        /// <p class="body">If the derived element class does not implement this method the default behavior is to send it to the parent unless.</p>
        /// </remarks>
        protected override bool OnMouseDown(MouseEventArgs args, bool adjustableArea, ref UIElement captureMouseForElement)
        {
            // disable this for holidays
            //
            if (this.allDayEvent is Holiday)
                return base.OnMouseDown(args, adjustableArea, ref captureMouseForElement);

            UltraDayView uctl = this.Control as UltraDayView;
            int count = uctl != null ? uctl.VisibleDays.Count : 0;

            // dont allow if there is only 1 day in view
            if (adjustableArea && count < 2)
            {
                return true;
            }
            else if (adjustableArea && uctl != null)
            {
                // if in edit mode, exit edit mode and ignore this click
                if (uctl.EditorInfoProvider.IsActivityInEditMode(this.Appointment))
                {
                    uctl.EditorInfoProvider.ExitEditMode(false, true);

                    // If the editor stays open, the press is not treated as handled and no resize
                    // begins.
                    if (uctl.EditorInfoProvider.IsInEditMode)
                    {
                        // if we didnt exit, the editor may have been invalid so ignore this click
                        return false;
                    }
                }
            }

            if (args.Button == MouseButtons.Left)
            {
                if (adjustableArea)
                {
                    Appointment appt = this.Appointment;								

                    if (appt == null)
                        return base.OnMouseDown(args, adjustableArea, ref captureMouseForElement);

                    captureMouseForElement = this;
                    DateTime tooltipDate = DateTime.MinValue;

                    ResizeDirection resizeDirection = ResizeDirection.Undefined;
                    Point pt = new Point(args.X, args.Y);

                    // A point in both grab zones, as on a very narrow bar, counts as a right
                    // resize. Any other point in the adjustable area counts as left.
                    if (this.PointInRightAdjustableArea(pt))
                    {
                        resizeDirection = ResizeDirection.Right;
                        // The tooltip date for a right resize is the date part of EndDateTime. A
                        // midnight end therefore shows the day after the last visible day.
                        tooltipDate = this.Appointment.EndDateTime.Date;
                    }
                    else
                    {
                        resizeDirection = ResizeDirection.Left;
                        tooltipDate = this.Appointment.StartDateTime.Date;
                    }

                    // make sure that there is a day here
                    VisibleDay day = uctl.GetVisibleDayFromPoint(args.X, args.Y);

                    if (day == null)
                    {
                        return base.OnMouseDown(args, adjustableArea, ref captureMouseForElement);
                    }

                    // This resize info is what IsResizing, the move handler and the cancel paths
                    // all read. It is replaced on every new press.
                    this.DayView.allDayEventResizeInfo = new AllDayEventResizeInfo(appt, resizeDirection);
                    // LastResizeDate starts at the day under the cursor, so moves within that day
                    // do nothing.
                    this.DayView.allDayEventResizeInfo.LastResizeDate = day.Date.Date;

                    // fire resizing event
                    if (null != uctl && uctl.VisibleDays.Count > 1)
                    {
                        // The Beginning phase is raised here. If a handler refuses, the new resize
                        // info is rolled back and cleared before the press goes to the base class.
                        bool cancelResize = !uctl.FireAppointmentResizingHelper(tooltipDate, AppointmentResizePhase.Beginning, true);

                        if (cancelResize)
                        {
                            this.CancelResize();
                            return base.OnMouseDown(args, adjustableArea, ref captureMouseForElement);
                        }
                    }

                    return true;
                }
            }

            return base.OnMouseDown(args, adjustableArea, ref captureMouseForElement);
        }

        /// <summary>
        /// Invoked when the mouse has been moved on an element.
        /// </summary>
        /// <param name="args">The event arguments.</param>
        protected override void OnMouseMove(MouseEventArgs args)
        {
            // disable this for holidays
            //
            if (this.allDayEvent is Holiday || !this.IsResizing)
            {
                base.OnMouseMove(args);
                return;
            }
            UltraDayView uctl = this.Control as UltraDayView;

            VisibleDay day = uctl.GetVisibleDayFromPoint(args.X, args.Y);

            // Outside any visible day the move is ignored, and LastResizeDate is left unchanged.
            if (null == day)
                return;

            DateTime date = day.Date.Date;

            // if we are in grouping, make sure it is the same owner
            if (uctl.GroupingStyle != DayViewGroupingStyle.NoGrouping)
            {
                Owner owner = uctl.GetOwnerFromPoint(args.X, args.Y);

                // With grouping, dragging over a different owner's column is ignored. A point with
                // no owner is still allowed.
                if (null != owner && owner != this.Appointment.Owner)
                    return;
            }

            if (date.Date != this.DayView.allDayEventResizeInfo.LastResizeDate)
            {
                Appointment appt = this.Appointment;
                DateTime startDateTime = this.IsLeftResize ? date.Date : appt.StartDateTime;
                // The right edge is exclusive, so dropping on a day ends the appointment at
                // midnight of the next day. For example, dropping on the 5th sets the end to the
                // 6th at 00:00.
                DateTime endDateTime = this.IsRightResize ? date.Date.AddDays(1) : appt.EndDateTime;

                // In case we're hiding logical boundary times do not resize the 
                // appointment to be left/right boundary time. Instead use the logical
                // day's boundaries.
                //
                UltraCalendarInfo calendarInfo = this.DayView.CalendarInfo;
                // When logical days differ from calendar days, the moved edge snaps to the logical
                // day's start or end instead of midnight.
                if (calendarInfo.IsLogicalDayDifferent)
                {
                    DateTime ignored;

                    if (this.IsLeftResize)
                        calendarInfo.GetLogicalDayExtent(date, out startDateTime, out ignored, false);
                    else
                        calendarInfo.GetLogicalDayExtent(date, out ignored, out endDateTime, false);
                }

                BeforeAppointmentResizedEventArgs beforeResize = new BeforeAppointmentResizedEventArgs(appt, startDateTime, endDateTime);
				uctl.FireEvent(DayViewEventIds.BeforeAppointmentResized, beforeResize);

				DateTime ptDateTime = this.IsRightResize ? endDateTime : startDateTime;
				AppointmentResizeType resizeType = this.IsRightResize ? AppointmentResizeType.Right : AppointmentResizeType.Left;

				// Both the Before event's Cancel and the Moving phase of the resizing helper can
				// veto a step. A veto restores the original times and ends the resize.
				bool cancelResize = beforeResize.Cancel ||
					!uctl.FireAppointmentResizingHelper(ptDateTime, AppointmentResizePhase.Moving, true);

				if (!cancelResize)
				{
					// Once a step is applied, OnMouseUp raises the Ending phase and the final
					// event. A press with no applied step skips both.
					uctl.allDayEventResizeInfo.wasMoved = true;
					
					if (this.IsRightResize)
						appt.EndDateTime = endDateTime;
					else
						appt.StartDateTime = startDateTime;

					AppointmentEventArgs afterResize = new AppointmentEventArgs(appt);
					uctl.FireEvent(DayViewEventIds.AfterAppointmentResized, afterResize);

					// Redraw all elements in case one resolves to the
					// owner's colors
					uctl.UIElement.DirtyChildElements(true);
				}
				else
				{
					this.CancelResize();
				}
			}

			// Keep updating the last resize date.
			if (this.DayView.allDayEventResizeInfo != null)
				this.DayView.allDayEventResizeInfo.LastResizeDate = day.Date.Date;			
		}

        /// <summary>
        /// Invoked when the mouse capture is removed.
        /// </summary>
        /// <param name="args">The event arguments.</param>
        /// <remarks>
        /// <p>Children should generally use this method to handle the MouseUp event. OnMouseUp has no affect if the Adjustable property does not return true.
        /// When using this method the OnMouseUp method of the base element should generally be called prior to any child specific implementation.</p>
        /// </remarks>
        protected override bool OnMouseUp(MouseEventArgs args)
        {
            // disable this for holidays
            //
            if (this.allDayEvent is Holiday)
            {
                base.OnMouseUp(args);
                return false;
            }
            UltraDayView uctl = this.Control as UltraDayView;

            if (uctl != null && uctl.allDayEventResizeInfo != null)
            {
                Appointment appt = this.Appointment;
                bool enterEditMode = false;

                // Repeats the outer null check on allDayEventResizeInfo.
                if (uctl.allDayEventResizeInfo != null &&
                    uctl.allDayEventResizeInfo.wasMoved)
                {
                    DateTime relevantDateTime = this.IsRightResize ? appt.EndDateTime : appt.StartDateTime;
                    AppointmentResizeType resizeType = this.IsRightResize ? AppointmentResizeType.Right : AppointmentResizeType.Left;

                    // The Ending phase still allows a veto, which rolls back all the steps made
                    // during the drag.
                    bool cancelResize = !uctl.FireAppointmentResizingHelper(relevantDateTime, AppointmentResizePhase.Ending, true);

                    if (cancelResize)
                    {
                        this.CancelResize();
                        return base.OnMouseUp(args);                        
                    }
                    else
                    {
                        // ensure that when we turn this to an all day event that the appropriate
                        // setting is set to true.
                        if (appt.StartDateTime == appt.StartDateTime.Date)
                        {
                            if (appt.EndDateTime == appt.EndDateTime.Date)
                            {
                                if (!appt.AllDayEvent)
                                    appt.AllDayEvent = true;
                            }
                        }

                        // Resize info is cleared before the redraw and before AppointmentResized,
                        // so code reached from them does not see a resize in progress.
                        uctl.allDayEventResizeInfo = null;
                        uctl.AllDayEventManager.Dirty();
                        uctl.UIElement.DirtyChildElements(true);
                        
                        // Added an event to fire when an appointment is resized.
                        //
                        AppointmentResizedEventArgs arg2 = new AppointmentResizedEventArgs(appt, resizeType);
                        uctl.FireEvent(ControlWithActivityBaseEventIds.AppointmentResized, arg2);
                        // A handler of AppointmentResized can ask for the editor to open once the
                        // mouse is released.
                        enterEditMode = arg2.EnterEditMode;
                    }
                }

                uctl.allDayEventResizeInfo = null;

                // Enter edit mode after releasing the mouse, because entering edit mode will capture the mouse.
                if (enterEditMode)
                {
                    uctl.EnterEditMode(appt, typeof(AllDayEventUIElement));
                }
            }

            return base.OnMouseUp(args);
        }

        /// <summary>
        /// Initializes the data associated with an element.
        /// </summary>
        /// <param name="allDayEvent">The associated appointment.</param>
        public void Initialize(object allDayEvent)
        {
            this.allDayEvent = allDayEvent;

            try
            {
                // Re-capturing the mouse for a reused element can abort capture on the old one.
                // The flag stops that abort from being taken as a cancel.
                isTransitioningCapture = true;

                // When elements are rebuilt during a drag, the new element holding the appointment
                // being resized takes over the mouse capture so the drag keeps going.
                if (this.IsResizing)
                    this.ControlElement.CaptureMouseForElement(this);
            }
            finally
            {
                isTransitioningCapture = false;
            }
        }

        internal bool Selected
        {
            get
            {
                Appointment appt = this.Appointment;

                if (null != appt)
                    return appt.Selected;
                
                Holiday hol = this.allDayEvent as Holiday;

                if (null == hol)
                    return false;

                return hol.Selected;
            }
        }

        #region CancelResize
        private void CancelResize()
        {
            UltraDayView uctl = this.DayView;

            if (uctl != null)
            {
                if (uctl.allDayEventResizeInfo != null)
                    uctl.allDayEventResizeInfo.RestoreOriginalAppointmentInfo();

                uctl.allDayEventResizeInfo = null;
            }
        }
        #endregion //CancelResize

        #region OnElementAdjustmentAborted
        /// <summary>
        /// Invoked when the element has been prompted to cacnel the adjustment
        /// </summary>
        public override void OnElementAdjustmentAborted()
        {
            // call the base first
            base.OnElementAdjustmentAborted();

            this.CancelResize();
        }
        #endregion //OnElementAdjustmentAborted
    }
}
