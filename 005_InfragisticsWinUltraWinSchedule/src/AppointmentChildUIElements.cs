using System;
using System.Collections.Generic;
namespace Infragistics.Win.UltraWinSchedule
{
    using System.Collections;
    using System.Drawing;
    using System.Windows.Forms;

    using Infragistics.Shared;
    using Infragistics.Win;
    using Infragistics.Win.UltraWinSchedule.DayView;

    /// <summary>
    /// Class that stores information about an instance of a derived <see cref="ActivityBase"/> class for which we are going to create a UIElement.
    /// </summary>
    internal class AllDayEvent
    {
        private object allDayEvent;
        private int startDay;
        private int endDay;
        private int row;
        private int height;

        internal AllDayEvent(object allDayEvent, int originatingDay)
        {
            // The originating day seeds both ends, so a new instance spans one day until EndDay is
            // widened; a row of -1 means no row has been assigned yet.
            this.allDayEvent = allDayEvent;

            this.startDay = originatingDay;
            this.endDay = originatingDay;
            this.row = -1;
        }

        internal int StartDay
        {
            get { return this.startDay; }
            set { this.startDay = value; }
        }

        internal int EndDay
        {
            get { return this.endDay; }
            set { this.endDay = value; }
        }

        internal int Row
        {
            get { return this.row; }
            set { this.row = value; }
        }

        internal int Height
        {
            get { return this.height; }
            set { this.height = value; }
        }

        /// <summary>
        /// Both ends are inclusive, so an event on days 3 through 5 spans 5 - 3 + 1 = 3 days, and a
        /// single-day event spans 1.
        /// </summary>
        internal int TotalDays
        {
            get { return this.endDay - this.startDay + 1; }
        }

        internal object EventReference
        {
            get { return this.allDayEvent; }
            set { this.allDayEvent = value; }
        }

        internal DateTime StartTime 
        {
            get
            {
                if ( this.allDayEvent is Appointment )
                {
                    Appointment appt = this.allDayEvent as Appointment;

                    // With a logical day that differs from the calendar day, the raw start is kept
                    // so the event can fall across a calendar midnight.
                    if (appt.CalendarInfo != null && 
                        appt.CalendarInfo.IsLogicalDayDifferent)
                        return appt.StartDateTime;                    
                    
                    // All-day appointments are pinned to the start of their first day; timed
                    // appointments keep their exact start.
                    return appt.AllDayEvent == true ?
                        UltraCalendarInfo.ForceEarliestTimeOfDay( appt.StartDateTime ) :
                        appt.StartDateTime;
                       
                }
                else if ( this.allDayEvent is Holiday )
                {
                    return UltraCalendarInfo.ForceEarliestTimeOfDay( ( (Holiday)this.allDayEvent ).StartDate );
                }
                else
                {
                    // Only appointments and holidays are supported; any other event reference
                    // makes this property throw.
                    throw new InvalidOperationException(SR.GetString("LE_InvalidOperationException_82"));
                }
            }
        }

        internal DateTime EndTime 
        {
            get
            {
                if ( this.allDayEvent is Appointment )
                {
                    // The end time is not adjusted for the logical day
                    // when the logical day differs from the calendar day.
                    Appointment appt = allDayEvent as Appointment;
                    if (appt.CalendarInfo != null && appt.CalendarInfo.IsLogicalDayDifferent)
                        return appt.EndDateTime;

                    if (appt.AllDayEvent)
                    {
                        // An all-day end that falls exactly on midnight, after a distinct start,
                        // is already the exclusive end of the last day and is returned as is
                        // rather than pushed to the end of that later day.
                        if (appt.EndDateTime == appt.EndDateTime.Date && appt.StartDateTime != appt.EndDateTime)
                            return appt.EndDateTime;

                        return UltraCalendarInfo.ForceLatestTimeOfDay(appt.EndDateTime);
                    }

                    return appt.EndDateTime;
                }
                else if (this.allDayEvent is Holiday)
                    return UltraCalendarInfo.ForceLatestTimeOfDay(((Holiday)this.allDayEvent).EndDate);
                else
                {
                    throw new InvalidOperationException(SR.GetString("LE_InvalidOperationException_82"));
                }
            }
        }

        /// <summary>
        /// Returns the inclusive end of an all-day appointment as GetAllDayEventTimes computes it;
        /// holidays fall back to EndTime.
        /// </summary>
        internal DateTime EndTimeAdjusted
        {
            get
            {
                Appointment appt = this.EventReference as Appointment;
                if (null == appt)
                    return this.EndTime;

                // The values assigned to allDayStart and allDayEnd are overwritten by the out call,
                // which alone decides the result.
                DateTime allDayStart, allDayEnd;
                allDayStart = appt.Start;
                allDayEnd = appt.EndDateTime.Subtract(ActivityBase.OneSecond);
                appt.GetAllDayEventTimes(out allDayStart, out allDayEnd);

                return allDayEnd;
            }
        }

        /// <summary>
        /// Decides whether the event covers any part of the given date, so it can be drawn in that
        /// day's all-day area.
        /// </summary>
        internal bool IsDateInRange(DateTime date)
        {
            DateTime rangeStart = DateTime.MinValue;
            DateTime rangeEnd = DateTime.MinValue;
            Appointment appt = this.EventReference as Appointment;

            // When the logical day differs from the calendar day, base the dates
            // on the extent of the logical day that contains the given date.
            if (appt != null && appt.CalendarInfo != null && appt.CalendarInfo.IsLogicalDayDifferent)
            {
                DateTime logicalStartTime = date;
                DateTime logicalEndTime = date;

                // With a logical day offset, the date's whole logical day is tested against the
                // appointment instead of its calendar day.
                appt.CalendarInfo.GetLogicalDayExtent(date, out logicalStartTime, out logicalEndTime);

                rangeStart = appt.StartDateTime;
                rangeEnd = appt.EndDateTime;

                if (appt.AllDayEvent)
                    appt.GetAllDayEventTimes(out rangeStart, out rangeEnd);

                return UltraCalendarInfo.DoDateRangesIntersect(logicalStartTime, logicalEndTime, rangeStart, rangeEnd);
            }
            DateTime startTime = this.StartTime;

            DateTime endTime = this.EndTimeAdjusted;

            // If our start time equals our end time, then the two times match up
            if (startTime == endTime)
                return date.Date == startTime.Date;

            bool appointmentNotAllDay = appt != null && !appt.AllDayEvent;

            // Holidays and all-day appointments are stretched to the end of their last day so the
            // whole day counts; timed appointments keep their exact end.
            if (!appointmentNotAllDay)
                endTime = UltraCalendarInfo.ForceLatestTimeOfDay(endTime);

            if (rangeStart == DateTime.MinValue)
                rangeStart = this.StartTime;

            rangeEnd = endTime;

            // The tested range runs from midnight to the last moment of the given date, so any
            // overlap with that day counts.
            return UltraCalendarInfo.DoDateRangesIntersect(rangeStart, rangeEnd, date.Date, UltraCalendarInfo.ForceLatestTimeOfDay(date));
        }

        /// <summary>
        /// Gets the owning column for the given item
        /// </summary>
        internal Owner GetOwner(bool isGrouping, Owner unassignedOwner)
        {
             // Holidays always go to the unassigned owner; appointments go to their own owner only
             // when grouping, else to the unassigned owner.
             Appointment appt = this.EventReference as Appointment;
             Holiday holiday = (appt == null) ? this.EventReference as Holiday : null;
             Owner owner = isGrouping && holiday == null
                ? appt.Owner
                : unassignedOwner;

            // An appointment without an owner also lands in the unassigned owner's column.
            if (owner == null)
                owner = unassignedOwner;

            return owner;
        }
    }

    /// <summary>
    /// Class that helps maintain the usage of 'logical' columns (rows) in the all day event area.
    /// </summary>
    internal class LogicalColumnHelper
    {
        private BitArray rowsUsed;

        internal LogicalColumnHelper()
        {
        }

        /// <summary>
        /// Must be called before RowsUsed is read; the bit array is null until then and holds one
        /// bit per row, all clear at start.
        /// </summary>
        internal void InitRowsUsed(int count)
        {
            this.rowsUsed = new BitArray(count);
        }

        internal BitArray RowsUsed
        {
            get { return this.rowsUsed; }
        }
    }

    /// <summary>
    /// Class that stores information about appointment which is being resized.
    /// </summary>
    internal class AppointmentResizeData
    {
        /// <summary>
        /// Holds the state of a single time-slot resize from StartResize until EndResize.
        /// </summary>
        private int lastTotalTimeSlotsSpanned = 0;
        private bool resizingFromBottom = true;
        private bool resizing;
        private DateTime originalApptStartTime;
        private DateTime originalApptEndTime;
        private Appointment appointment;
        private int pivotTimeSlotOverallPosition;
        private bool wasMoved;
        

        internal AppointmentResizeData()
        {
        }

        internal void StartResize(bool resizingFromBottom, Appointment appointment, int pivotTimeSlotOverallPosition)
        {
            // Locked appointments and null are ignored, leaving Resizing false so callers treat
            // the resize as never started.
            if (appointment == null || appointment.LockedResolved)
                return;

            this.resizing = true;
            this.resizingFromBottom = resizingFromBottom;
            this.appointment = appointment;
            // The original times are captured before any change so the resize can be measured or
            // undone against them.
            this.originalApptStartTime = appointment.StartDateTime;
            this.originalApptEndTime = appointment.EndDateTime;
            this.pivotTimeSlotOverallPosition = pivotTimeSlotOverallPosition;
        }

        /// <summary>
        /// LastTotalTimeSlotsSpanned and the original times are not reset here; StartResize
        /// overwrites the times on the next resize.
        /// </summary>
        internal void EndResize()
        {
            this.resizing = false;
            this.appointment = null;
            this.wasMoved = false;
        }

        internal Appointment Appointment
        {
            get { return this.appointment; }
        }

        internal int LastTotalTimeSlotsSpanned
        {
            get
            {
                return this.lastTotalTimeSlotsSpanned;
            }
            set
            {
                this.lastTotalTimeSlotsSpanned = value;
            }
        }

        internal bool Resizing
        {
            get { return this.resizing; }
        }

        internal bool ResizingFromBottom
        {
            get { return this.resizingFromBottom; }
        }

        internal DateTime OriginalAppointmentStartTime
        {
            get { return this.originalApptStartTime; }
        }

        internal DateTime OriginalAppointmentEndTime
        {
            get { return this.originalApptEndTime; }
        }

        internal int PivotTimeSlotOverallPosition
        {
            get { return this.pivotTimeSlotOverallPosition; }
        }

        internal bool WasMoved
        {
            get { return this.wasMoved; }
            set { this.wasMoved = value; }
        }
    }

    /// <summary>
    /// Class that stores information about appointment or appointments which are being
    /// dragged.
    /// </summary>
    internal class AppointmentDragData
    {
        private UltraDayView dayView = null;

        internal Appointment PrimaryAppointment;
        // The all day event drag doesn't provide time information, so the
        // date is stored here.
        internal DateTime LastAllDayEventAreaDragDate = new DateTime(1, 1, 1);
        internal DateTime LastDateTime = DateTime.MinValue;
        internal Infragistics.Win.UltraWinSchedule.DayView.TimeSlotUIElement LastTimeSlot = null;
        // Store duplicated appt info.
        internal ArrayList DuplicatedAppointments;

        // Duplicated occurrences of recurring appointments.
        private List<OccurrenceInfo> DuplicatedOccurrences = new List<OccurrenceInfo>();

        internal ArrayList HoldAppointmentInfo;
        // Whether we originally received a drag into a timeslot, or whether we entered via all-day-event-area only.
        internal bool ReceivedInitialTimeSlotDrag;
        // The original context of the drag operation.
        internal DateTime OriginStartDateTime;
        internal DateTime OriginEndDateTime;
        internal Owner OriginOwner;

        internal Infragistics.Win.UltraWinSchedule.DayView.TimeSlotUIElement InitialTimeSlot;

        // Appointments may be moved across columns, so the last owner is tracked.
        internal Owner LastOwner;

        // Whether the current drag operation was received from within the all-day-event area.
        internal bool LastDragWasInAllDayEventArea;

        // Since we can flip flop back and forth on the control key, we
        // don't want to process it more than once per press/release
        internal bool CopyStatusChangingProcessedForKeyDown;

        /// <summary>
        /// Records each unlocked selected appointment's original state at drag start so a cancel
        /// can restore it and Ctrl can copy it.
        /// </summary>
        internal AppointmentDragData(UltraDayView dayView, Appointment primaryAppointment, DateTime originStartDateTime, DateTime originEndDateTime, Owner originalOwner, bool controlKeyDown)
        {
            this.dayView = dayView;

            this.PrimaryAppointment = primaryAppointment;
            this.OriginStartDateTime = originStartDateTime;
            this.OriginEndDateTime = originEndDateTime;
            this.OriginOwner = originalOwner;

            this.LastOwner = this.OriginOwner;

			// Sized from the selection count because at most one entry per selected appointment is
			// added.
			this.DuplicatedAppointments = new ArrayList( this.dayView.CalendarInfo.SelectedAppointments.Count );
            this.HoldAppointmentInfo = new ArrayList( this.dayView.CalendarInfo.SelectedAppointments.Count );
			
            foreach (Appointment appt in this.dayView.CalendarInfo.SelectedAppointments)
			{
				// Locked appointments are not dragged, so they get no saved state and are not
				// restored or copied.
				if(appt.LockedResolved)
					continue;

				bool displayInAllDayEventArea = this.dayView.DisplayAppointmentInAllDayEventArea( appt );

                DateTime startTimeOfDayOrigin = originStartDateTime;
				// For all-day area items, the origin takes the appointment's own time of day in
				// place of the origin's, so only whole-day movement enters the offset.
				if (displayInAllDayEventArea)
				{
					startTimeOfDayOrigin = startTimeOfDayOrigin.Add( appt.StartDateTime.TimeOfDay );
					startTimeOfDayOrigin = startTimeOfDayOrigin.Subtract( originStartDateTime.TimeOfDay );
				}

				// Calculate offset from primary appt.
				//
				TimeSpan offsetFromPrimaryAppointment = 
					startTimeOfDayOrigin - appt.StartDateTime;

					AppointmentInfo info = new AppointmentInfo(
						appt, 
						appt.StartDateTime,
						appt.EndDateTime,
						appt.AllDayEvent,
						displayInAllDayEventArea,
						offsetFromPrimaryAppointment,
                        appt.Owner);
                    
                    // Occurrences of recurring appointments are tracked separately.
                    if (appt.RecurringAppointmentRoot != null && appt.IsVariance == false)
                    {
                        this.DuplicatedOccurrences.Add(new OccurrenceInfo(appt, info));
                    }
                    else
                    {
                        // We need to keep track of all of the selected appointments, not only the
                        // ones that we duplicated, since it is possible that the user merely selects
                        // non-recurring appointments in the view and does not choose to copy/duplicate
                        // the appointments and just drags the selected items around.
                        this.HoldAppointmentInfo.Add(info);
                    }
			}

            // Year 1, January 1 marks that no all-day area drag date has been seen yet.
            this.LastAllDayEventAreaDragDate = new DateTime(1, 1, 1);

            this.ReceivedInitialTimeSlotDrag = false;

            // Processing Ctrl only after the saved state is built lets the copies take their
            // original values from HoldAppointmentInfo.
            if (controlKeyDown)
                this.ProcessControlKey(true);
        }

        /// <summary>
        /// Finds saved state first among ordinary appointments, then among occurrences by root and
        /// original date, then by their last copy; returns null if none match.
        /// </summary>
        internal AppointmentInfo GetAppointmentInfo(Appointment appt)
        {
            foreach (object o in this.HoldAppointmentInfo)
            {
                AppointmentInfo apptInfo = o as AppointmentInfo;

                if (apptInfo != null && apptInfo.Appt.IsSameAppointment(appt))
                    return apptInfo;
            }

            foreach (OccurrenceInfo info in this.DuplicatedOccurrences)
            {
                // Test using original start times first. If we can't find the appointment this way, then try
                // to look for copies using the LastCopy property.
                if (object.Equals(info.Root, appt.RecurringAppointmentRoot) &&
                    DateTime.Equals(info.Date, appt.OriginalStartDateTime))
                    return info.AppointmentInfo;

                if (info.LastCopy != null && info.LastCopy.IsSameAppointment(appt))
                        return info.AppointmentInfo;
            }

            return null;
        }

        #region GetOccurrenceInfo

        internal OccurrenceInfo GetOccurrenceInfo(Appointment appointment)
        {
            return this.GetOccurrenceInfo(appointment.RecurringAppointmentRoot, appointment.OriginalStartDateTime);
        }

        internal OccurrenceInfo GetOccurrenceInfo(Appointment recurringAppointmentRoot, DateTime originalStartDateTime)
        {
            foreach (OccurrenceInfo info in this.DuplicatedOccurrences)
            {
                if (object.Equals(recurringAppointmentRoot, info.Root) &&
                    DateTime.Equals(originalStartDateTime, info.Date))
                {
                    return info;
                }
            }

            return null;
        } 

        #endregion //GetOccurrenceInfo

        // Copies the dragged appointments while the control key is pressed and removes the
        // copies when it is released. When fireAppointmentsDragging is true, the
        // AppointmentsDragging event is fired to determine whether copying is allowed.
        internal void ProcessControlKey( bool down, bool fireAppointmentsDragging = false )
        {
            UltraDayView dayView = this.dayView;
			UltraCalendarInfo calInfo = dayView.CalendarInfo;

            // Process each press of the control key only once.
            if (down && this.CopyStatusChangingProcessedForKeyDown)
                return;

            this.CopyStatusChangingProcessedForKeyDown = down;

			if (fireAppointmentsDragging)
			{
				System.Drawing.Point mousePosition = dayView.PointToClient(Control.MousePosition);
				// Without a last time slot, the last all-day area date is used as the target for
				// the dragging event.
				DateTime? lastStartDateTime = LastTimeSlot != null ? LastTimeSlot.DateResolved : LastAllDayEventAreaDragDate;

				AppointmentsDraggingEventArgs dragArgs = null;

				DateTime desiredDate = lastStartDateTime.HasValue ? lastStartDateTime.Value : this.OriginStartDateTime;
				Owner newOwner = dayView.OwnerFromPoint(mousePosition);

				Boolean retVal = dayView.FireAppointmentsDraggingHelper(desiredDate, newOwner, LastTimeSlot == null, AppointmentDragPhase.CopyStatusChanging, out dragArgs);

				// When the dragging event helper returns false, nothing is copied or removed for
				// this change.
				if ( retVal == false )
					return;

				// If we're still coming down and the copy is still not allowed, then change to false
				if (down && !dragArgs.AllowCopy)
					down = false;
			}

            // The list of selected appointments can change while we process them,
            // so we work with a copy of it.
            Appointment[] selectedAppts = new Appointment[calInfo.SelectedAppointments.Count];
            calInfo.SelectedAppointments.CopyTo(selectedAppts, 0);

            if (down)
            {
                // Duplicate selected appointments.
                if (this.DuplicatedAppointments.Count > 0)
                    return;

                foreach (Appointment appt in selectedAppts)
                {
                    // Don't do anything with the locked appts.
                    if (appt.LockedResolved)
                        continue;

                    // Each selected appointment is cloned through serialization and bound to this
                    // calendar before it is added.
                    Appointment duplicatedAppt = Infragistics.Shared.DisposableObject.CloneSerializableObject(appt, new Infragistics.Win.UltraWinSchedule.Serialization.Binder()) as Appointment;
                    duplicatedAppt.InitCalendarInfo(calInfo);

                    // Occurrences of recurring appointments are handled by their OccurrenceInfo.
                    OccurrenceInfo occurrenceInfo = this.GetOccurrenceInfo(appt);

                    // For occurrences the serialized clone is left unused; the OccurrenceInfo
                    // makes its own copy.
                    if (occurrenceInfo != null)
                    {
                        occurrenceInfo.ProcessControlKey(this, calInfo, down);
                    }
                    else
                    {
                        // Detach duplicated appointment from recurrence pattern.
                        Appointment.DetachRecurrence(duplicatedAppt);

                        // Copy these properties since they will not be set by default and will be wrong through the drag
                        if (this.HoldAppointmentInfo != null)
                        {
                            foreach (AppointmentInfo info in this.HoldAppointmentInfo)
                            {
                                if (info == null)
                                    continue;

                                if (info.Appt.IsSameAppointment(appt))
                                {
                                    // The copy is reset to the pre-drag values, so the copy stays
                                    // where the drag started while the original moves.
                                    duplicatedAppt.StartDateTime = info.OriginalStartDateTime;
                                    duplicatedAppt.EndDateTime = info.OriginalEndDateTime;
                                    duplicatedAppt.AllDayEvent = info.OriginalAllDayEvent;
                                    duplicatedAppt.Owner = info.OriginalOwner;
                                    break;
                                }
                            }
                        }

                        // Add the duplicated appointments to the list of duplicated appts.
                        this.DuplicatedAppointments.Add(duplicatedAppt);

                        // Add the duplicate appointment to calenarInfo. 
                        calInfo.Appointments.Add(duplicatedAppt);
                    }
                }
            }
            else
            {
                // On release every copy is removed from the calendar and the list cleared, so the
                // next press copies afresh.
                foreach (Appointment dupAppt in this.DuplicatedAppointments)
                    calInfo.Appointments.Remove(dupAppt);

                foreach (OccurrenceInfo info in this.DuplicatedOccurrences)
                    info.ProcessControlKey(this, calInfo, down);

                this.DuplicatedAppointments.Clear();
            }

            // Redisplay to reflect the duplicated appointments.
            //
            this.DirtyView();
        }
      
        /// <summary>
		/// OnDragCancelled.
		/// </summary>
		internal void OnDragCancelled( )
		{
			UltraDayView dayView = this.dayView;
			UltraCalendarInfo calInfo = dayView != null ? dayView.CalendarInfo : null;

			if ( calInfo == null )
				return;

			// Copies are removed first so that only the original appointments are restored below.
			this.ProcessControlKey( false );

			object[ ] selectedAppointments = calInfo.SelectedAppointments.All;

			if ( selectedAppointments == null )
				return;

			foreach ( Appointment appt in selectedAppointments )
			{
				if ( appt == null )
					continue;

				if ( appt.LockedResolved )
					continue;

                // Selected appointments without saved state are left where they are.
                AppointmentInfo apptInfo = this.GetAppointmentInfo(appt);
                if (apptInfo != null)
                {
				    appt.StartDateTime = apptInfo.OriginalStartDateTime;
				    appt.EndDateTime = apptInfo.OriginalEndDateTime;
                    appt.AllDayEvent = apptInfo.OriginalAllDayEvent;
                    appt.Owner = apptInfo.OriginalOwner;
                }
			}

            // Iterate all of the occurrences that were duplicated, find the root appointment's Recurrence object and remove
            // the variance that was added for the duplicated occurrence.
            foreach (OccurrenceInfo info in this.DuplicatedOccurrences)
            {
                Appointment root = info != null ? info.Root : null;
                AppointmentRecurrence recurrance = root != null ? root.Recurrence : null;

                if (recurrance != null)
                    recurrance.Variances.Remove(info.Date);
            }

			this.DirtyView( );
		}

        /// <summary>
        /// Dirties the child elements and repaints so appointment changes show; does nothing
        /// without a UI element.
        /// </summary>
        internal void DirtyView()
        {
            UIElement element = this.dayView != null ? this.dayView.UIElement : null;

            if (element != null)
            {
                element.DirtyChildElements(false);
                this.dayView.Refresh();
            }
        }
        
        /// <summary>
        /// Tracks one dragged occurrence by its root and original start date and keeps the last
        /// copy made from it.
        /// </summary>
        internal class OccurrenceInfo
        {
            public OccurrenceInfo(Appointment occurrence, AppointmentInfo info)
            {
                this.Root = occurrence.RecurringAppointmentRoot;
                this.Date = occurrence.OriginalStartDateTime;
                this.AppointmentInfo = info;
            }

            public AppointmentInfo AppointmentInfo { get; private set; }
            public Appointment Root            { get; private set; }
            public DateTime Date               { get; private set; }
            public Appointment LastCopy        { get; private set; }

            public Appointment Copy(Appointment copyFrom)
            {
                if (copyFrom == null)
                    return null;

                Appointment clone = copyFrom.Clone();
                this.LastCopy = clone;
                return clone;
            }

            public void ProcessControlKey(AppointmentDragData dragData, UltraCalendarInfo calendarInfo, bool down)
            {
                // Any variance for this date is removed first; on press it is cloned as the copy,
                // on release the last copy is used instead.
                AppointmentRecurrence recurrence = this.Root.Recurrence;
                VariancesCollection variances = recurrence.Variances;
                Appointment variance = variances.Remove(this.Date);
                Appointment newDuplicate = down
                    ? this.Copy(variance)
                    : this.LastCopy;

                // If there is no saved variance or duplicate, create a new one in case we need it
                if (variance == null && this.LastCopy == null)
                {
                    // If we need a new one and control is pressed, make the copy
                    if (down)
                    {
                        Appointment toDuplicate = this.AppointmentInfo != null ? this.AppointmentInfo.Appt : null;

                        if (toDuplicate != null)
                        {
                            newDuplicate = this.Copy(toDuplicate);

                            if (toDuplicate.IsSelected)
                                calendarInfo.SelectedAppointments.Remove(toDuplicate);
                        }
                    }
                }

                // If there is a new or saved variance, add it back to the collections.
                if (newDuplicate != null && down == true)
                {
                    // On press the copy is detached from the recurrence and added and selected
                    // once, guarded against duplicates.
                    Appointment.DetachRecurrence(newDuplicate);

                    if (!calendarInfo.Appointments.ContainsInstance(newDuplicate))
                        calendarInfo.Appointments.Add(newDuplicate);

                    if (calendarInfo.SelectedAppointments.Contains(newDuplicate) == false)
                        calendarInfo.SelectedAppointments.Add(newDuplicate);
                }
                // Otherwise just add the saved variance.
                else if (newDuplicate != null)
                {
                    // On release the last copy is attached back as the variance for its original
                    // date, with its start marked as changed.
                    Appointment.AttachRecurrence(newDuplicate, this.Root, this.Date);

                    newDuplicate.MakeVarianceHelper(AppointmentPropIds.StartDateTime);
                }

                // Bumping the version and resetting that day's appointment subset makes the
                // changed occurrence visible on the next paint.
                calendarInfo.Appointments.BumpVersionNumber();

                // Reset just the appointment subset for the date involved
                Day day = calendarInfo.GetDay(this.Date.Date, false);
                if (day != null)
                    day.ResetActivitySubsets(ActivityTypeEnum.Appointment); 
            }
        }
    }


    #region AppointmentInfo Class

    /// <summary>
	/// Class that stores original appointment information.
	/// </summary>
	internal class AppointmentInfo
	{
		internal Appointment	Appt;
        internal Owner OriginalOwner;
        
        internal DateTime		OriginalStartDateTime;
		internal DateTime		OriginalEndDateTime;
		internal bool		OriginalAllDayEvent;
		internal bool DatesAdjusted;
		internal bool OriginalDisplayInAllDayEventArea;
		// The pivot time slot is stored as the offset from the primary appointment
		// since multiple day view areas may be shown.
		// 
		internal System.TimeSpan OriginalOffsetFromPrimaryAppointment;
		
		internal AppointmentInfo( Appointment appt, DateTime startTime, DateTime endTime, bool allDayEvent
			, bool displayInAllDayEventArea
			, TimeSpan originalOffsetFromPrimaryAppointment
            ,Owner originalOwner)
		{
			this.Appt = appt;
			this.OriginalStartDateTime = startTime;
			this.OriginalEndDateTime  = endTime;
			
			this.OriginalAllDayEvent = allDayEvent;
			this.OriginalDisplayInAllDayEventArea = displayInAllDayEventArea;
			this.OriginalOffsetFromPrimaryAppointment = originalOffsetFromPrimaryAppointment;
			this.DatesAdjusted = false;
            this.OriginalOwner = originalOwner;
		}

	
	}

    #endregion AppointmentInfo Class
}
