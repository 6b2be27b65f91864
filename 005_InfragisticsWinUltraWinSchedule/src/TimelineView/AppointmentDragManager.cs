using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using Infragistics.Win.UIActionNotification;

namespace Infragistics.Win.UltraWinSchedule.TimelineView
{
    /// <summary>
    /// Encapsulates the state of an in-progress appointment drag, including whether it was "dirty", whether it should be a move or a copy, etc.
    /// </summary>
    internal class AppointmentDragManager
    {
        #region Member Vars

        // Added a class used to hold information about the intial state of each appointment
        // we will use the information when the drag is cancelled
        //
        #region AppointmentDescriptor Class

        internal class AppointmentDescriptor
        {
            private Appointment appointment;

            private bool wasUnmodifiedOccurrence;

            private Owner originalOwner;

            private System.DateTime initialStart = System.DateTime.MinValue;
            private System.DateTime initialEnd   = System.DateTime.MinValue;

            internal AppointmentDescriptor(Appointment appointment)
            {
                this.appointment = appointment;

                this.initialStart = appointment.StartDateTime;
                this.initialEnd = appointment.EndDateTime;
                this.originalOwner = appointment.Owner;

                // An occurrence that is not yet a variance becomes one when it is first moved (see
                // AppointmentsDraggingHelper), so Revert must undo that variance.
                if (null != this.appointment.RecurringAppointmentRoot && false == this.appointment.IsVariance)
                {
                    this.wasUnmodifiedOccurrence = true;
                }
            }

            internal void Revert( bool revertOwner )
            {
                // The dates are restored before the owner and the variance undo, so the
                // appointment returns to the exact span captured at drag start.
                this.appointment.SetDateProperties(this.initialStart, this.initialEnd, true, true);

                // The owner is restored only when owners are shown separately, because only in
                // that mode can a drag change the owner.
                if ( revertOwner )
                    this.appointment.Owner = this.originalOwner;

                if (this.wasUnmodifiedOccurrence)
                {
                    this.appointment.UndoVariance( );
                }
            }

            internal System.DateTime InitialStart { get { return this.initialStart; } }
            internal System.DateTime InitialEnd { get { return this.initialEnd; } }
        }
        #endregion //AppointmentDescriptor Class
 
        private List<AppointmentDescriptor> appointments;

        private Owner initialOwner;
        private Owner lastOwner;
      
        private UltraTimelineView control;

        private System.DateTime initialDateTime = System.DateTime.MinValue;
        private System.DateTime lastDateTime = System.DateTime.MinValue;

        bool wasMoved;
        bool hasCopies;

        private ReadOnlyAppointmentsCollection readOnlyAppointmentsCollection;
        private ReadOnlyAppointmentsCollection copiedAppointments;

        #endregion //Member Vars

        #region Constructor

        internal AppointmentDragManager(UltraTimelineView control)
        {
            this.control = control;
        }

        #endregion //Constructor

        #region Properties

        #region IsDragging

        public bool IsDragging
        {
            get
            {
                // A drag counts as active only while descriptors exist. EndDrag sets them to null,
                // which makes this false.
                return this.appointments != null && this.appointments.Count > 0;
            }
        } 
        #endregion //IsDragging

        #region CopiedAppointments

        /// <summary>
        /// Gets a collection containing 'copies' of the appointments that are being dragged.
        /// </summary>
        /// <remarks>
        /// <para class="note">
        /// <b>Note:</b> The copies correspond 1:1 with the dragged appointments and are positioned at the dates and owner 
        /// the drag started from. Occurrences of recurring appointments are not copied; their entries are null.
        /// </para></remarks>
        private ReadOnlyAppointmentsCollection CopiedAppointments
        {
            get
            {
                // With no drag started there is nothing to copy, so null is returned instead of an
                // empty collection.
                if (null == this.readOnlyAppointmentsCollection)
                    return null;

                if (null == this.copiedAppointments)
                {
                    if (null == this.copiedAppointments)
                        this.copiedAppointments = new ReadOnlyAppointmentsCollection();

                    foreach (Appointment appointment in this.readOnlyAppointmentsCollection)
                    {
                        bool isOccurrence = null != appointment.RecurringAppointmentRoot;
                        Appointment clone = isOccurrence ? null : appointment.Clone();
                        this.copiedAppointments.InternalList.Add(clone);
                    }

                    // Copies match the dragged appointments by index. An occurrence of a recurring
                    // appointment has a null entry, so every consumer must skip nulls.
                    for (int i = 0; i < this.appointments.Count; i++)
                    {
                        Appointment appointment = this.copiedAppointments[i];
                        if (appointment != null)
                        {
                            AppointmentDescriptor originalAppointment = this.appointments[i];
                            // Each copy sits at the original dates and initial owner, so the copy
                            // stays where the drag began while the dragged appointment moves away.
                            appointment.SetDateProperties(originalAppointment.InitialStart, originalAppointment.InitialEnd, true, false);
                            appointment.InternalSetOwner(this.initialOwner);
                        }
                    }
                }

                return this.copiedAppointments;
            }
        }

        #endregion //CopiedAppointments

        #region LastDateTime
        /// <summary>
        /// Gets the last DateTime to which the drag has been exercised.
        /// </summary>
        /// <remarks>
        /// <para class="note">
        /// <b>Note:</b> In other words, if the drag has started at 8AM Owner1, is now starting at 4PM Owner2, and the mouse is currently hovering
        /// over the DateTime/Owner pair 5PM/Owner3, this property will return 4PM/Owner2, because the drag has never been exercised to include the
        /// currently hovered DateTime/Owner pair, 5PM/Owner3.
        /// </para>
        /// </remarks>
        public System.DateTime LastDateTime
        {
            get { return this.lastDateTime; }
        } 
        #endregion //LastDateTime

        #region LastOwner
        /// <summary>
        /// Gets the last Owner to which the drag has been exercised. See the remarks section below.
        /// </summary>
        /// <remarks>
        /// <para class="note">
        /// <b>Note:</b> In other words, if the drag has started at 8AM Owner1, is now starting at 4PM Owner2, and the mouse is currently hovering
        /// over the DateTime/Owner pair 5PM/Owner3, this property will return 4PM/Owner2, because the drag has never been exercised to include the
        /// currently hovered DateTime/Owner pair, 5PM/Owner3.
        /// </para>
        /// </remarks>
        public Owner LastOwner
        {
            get { return this.lastOwner; }
        } 
        #endregion //LastOwner

        #region CurrentDateTime
        /// <summary>
        /// Gets the last DateTime that has been submitted to the <see cref="Infragistics.Win.UltraWinSchedule.TimelineView.AppointmentDragManager.AppointmentsDraggingHelper"/> method, rather than 
        /// the last DateTime the appointments were actually dragged to. See the remarks below.
        /// </summary>
        /// <remarks>
        /// <para class="note">
        /// <b>Note:</b> In other words, if the drag has started at 8AM Owner1, is now starting at 4PM Owner2, and the mouse is currently hovering
        /// over the DateTime/Owner pair 5PM/Owner3, this property will return 5PM/Owner3; whereas the <see cref="Infragistics.Win.UltraWinSchedule.TimelineView.AppointmentDragManager.LastDateTime"/> 
        /// property will return 4PM/Owner2.
        /// </para>
        /// </remarks>
        public System.DateTime CurrentDateTime { get; private set; }
        #endregion //CurrentDateTime

        #region CurrentOwner
        /// <summary>
        /// Gets the last Owner that has been submitted to the <see cref="Infragistics.Win.UltraWinSchedule.TimelineView.AppointmentDragManager.AppointmentsDraggingHelper"/> method, rather than 
        /// the last Owner the appointments were actually dragged to. See the remarks below.
        /// </summary>
        /// <remarks>
        /// <para class="note">
        /// <b>Note:</b> In other words, if the drag has started at 8AM Owner1, is now starting at 4PM Owner2, and the mouse is currently hovering
        /// over the DateTime/Owner pair 5PM/Owner3, this property will return 5PM/Owner3; whereas the <see cref="Infragistics.Win.UltraWinSchedule.TimelineView.AppointmentDragManager.LastOwner"/> 
        /// property will return 4PM/Owner2.
        /// </para>
        /// </remarks>
        public Owner CurrentOwner { get; private set; }
        #endregion //CurrentOwner

        #endregion //Properties

        #region Methods

        #region StartDrag

        public bool StartDrag(SelectedAppointmentsCollection selectedAppointments, Owner owner, DateTime dateTime)
        {
            // A drag cannot begin over a locked owner; callers receive false and must not capture
            // the mouse.
            if (null != owner && true == owner.Locked)
                return false; // can't start dragging over a locked owner

            EmbeddableEditorManager editorManager = this.control.EmbeddableEditorManager;

            // try to close the embedded edit control on all of the appointments that
            // we are about to modify
            // 
            foreach (Appointment appointment in selectedAppointments)
            {
                if (editorManager.IsInEditMode(appointment))
                {
                    // If any selected appointment cannot leave edit mode, the drag is refused
                    // before any state is recorded.
                    if (false == editorManager.ExitEditMode(false, true))
                        return false;   // if the user was on an editable cell and we
                    //don't want to shift focus just cancel the drag operation
                }
            }

            //
            // The time zone settings of the control can cause the resolved time zone to map to 
            // no time at time of DST transition.  In that case, we shouldn't allow a drag operation.
            // 
            if (false == ElementUtilities.EnabledStateFromDateRange(this.control, dateTime, dateTime, true))
                return false;

            this.copiedAppointments = null;
            this.wasMoved = this.hasCopies = false;
            this.initialOwner = owner;
            this.lastOwner = this.initialOwner;
            this.initialDateTime = dateTime;
            this.lastDateTime = this.initialDateTime;
            this.readOnlyAppointmentsCollection = ReadOnlyAppointmentsCollection.FromSelectedAppointmentsCollection(selectedAppointments);
            this.appointments = new List<AppointmentDescriptor>(this.readOnlyAppointmentsCollection.Count);
            foreach (Appointment appointment in this.readOnlyAppointmentsCollection)
                this.appointments.Add(new AppointmentDescriptor(appointment));

            // Holding Ctrl when the drag starts begins it in copy mode; pressing or releasing Ctrl
            // later toggles the mode through the key handlers.
            if ((Control.ModifierKeys & Keys.Control) != 0)
                this.hasCopies = true;

            // Unhooking before hooking keeps a second StartDrag without an EndDrag from stacking
            // duplicate KeyDown/KeyUp handlers. Removal works because a new delegate to the same
            // method on the same instance compares equal.
            this.HookKeyDown(false);
            this.HookKeyDown(true);

            return true;
        } 
        #endregion //StartDrag

        #region EndDrag

        public void EndDrag(bool cancel)
        {
            // Separate grouping is the only mode in which a drag can change owners, so only then
            // do cancelled appointments get their own owner from before the drag back.
            bool resolveOwners = this.control.OwnerGroupingStyleResolved == TimelineViewOwnerGroupingStyle.Separate;
            
            this.HookKeyDown(false);
            if (cancel)
            {
                foreach (AppointmentDescriptor descriptor in this.appointments)
                    descriptor.Revert( resolveOwners );

                if (null != this.copiedAppointments)
                    this.AddRemoveCopiedAppointments(false);
                

                UltraCalendarInfo info = this.control.CalendarInfo;
                AppointmentsCollection appointments = info.Appointments;
                // After reverting the dates, the collection's optimization caches must be
                // refreshed for each appointment, or lookups would still see the dragged dates.
                foreach (Appointment appointment in info.SelectedAppointments)
                    appointments.UpdateOptimizationCaches(appointment);



                this.control.UIElement.DirtyChildElements(true);
            }

            // This is copied before the state reset below clears the field. It decides whether the
            // final property-change notification is raised.
            bool wasMoved = this.wasMoved;

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
  
            this.copiedAppointments = null;
            this.appointments = null;
            this.initialOwner = null;
            this.wasMoved = this.hasCopies = false;
            this.initialDateTime = this.lastDateTime = System.DateTime.MinValue;
            // initialOwner and initialDateTime were already cleared just above, so these
            // assignments reset the last and current values to null and MinValue.
            this.lastOwner = this.initialOwner;
            this.CurrentDateTime = this.initialDateTime;
            this.CurrentOwner = this.initialOwner;

            ControlUIElementBase element = this.control.UIElement as ControlUIElementBase;
            element.TerminateCapture();

            if (wasMoved)
            {
                AppointmentsCollection appointments = this.control.CalendarInfo.Appointments;
                appointments.InternalNotifyPropChange(PropertyIds.Appointment);
            }
        } 
        #endregion //EndDrag

        #region HookKeyDown
        private void HookKeyDown(bool hook)
        {
            if (hook)
            {
                this.control.KeyDown += new KeyEventHandler(control_KeyDown);
                this.control.KeyUp += new KeyEventHandler(control_KeyUp);
            }
            else
            {
                this.control.KeyDown -= new KeyEventHandler(control_KeyDown);
                this.control.KeyUp -= new KeyEventHandler(control_KeyUp);
            }
        }

        private void control_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Control)
                this.OnControlKeyDownOrUp(true);
        }

        private void control_KeyUp(object sender, KeyEventArgs e)
        {
            // KeyUp reports Control as false once Ctrl is released, which ends copy mode.
            if (false == e.Control)
                this.OnControlKeyDownOrUp(false);
        }

        private void OnControlKeyDownOrUp(bool down)
        {
            this.hasCopies = down;

            Point clientPoint = this.control.PointToClient(Control.MousePosition);
            Owner owner = this.control.OwnerFromPoint(clientPoint);
            // A Ctrl toggle repeats the helper at the last applied date but with the owner now
            // under the mouse, so the cursor and copies update without the pointer moving.
            this.AppointmentsDraggingHelper(AppointmentDragPhase.CopyStatusChanging, UIAction.None, this.LastDateTime, owner);
        }
        #endregion //HookKeyDown

        #region AppointmentsDraggingHelper
        public bool AppointmentsDraggingHelper(AppointmentDragPhase phase, UIAction action, DateTime newDateTime, Owner newOwner)
        {
            // Current values follow the pointer only for Beginning and Moving. CopyStatusChanging
            // and Ending leave them at the last hovered position.
            if (phase == AppointmentDragPhase.Beginning || phase == AppointmentDragPhase.Moving)
            {
                this.CurrentDateTime = newDateTime;
                this.CurrentOwner = newOwner;
            }
            
            // First get the drag mode
            // 
            TimelineViewAppointmentDragMode dragMode = this.control.AppointmentDragModeResolved;

            // if the resolved mode if NotAllowed we can bail
            // out here since we will always cancel
            // It's respoinsibility of the caller to cancel
            // MouseCapture since we haven't started it yet
            if (dragMode == TimelineViewAppointmentDragMode.NotAllowed)
                return false;

            // The time zone settings of the control can cause the resolved time zone to map to 
            // no time at time of DST transition.  In that case, we shouldn't allow a drag operation.
            if (false == ElementUtilities.EnabledStateFromDateRange(this.control, newDateTime, newDateTime, true))
                return true;

            bool ownerIsLocked = null != newOwner && true == newOwner.Locked;

            // Determine if this is a move across owners.  In order to do that, we need to know
            // if owners are being shown in Separate mode.  Moving across owners is only possible in that mode.
            bool resolveOwners = this.control.OwnerGroupingStyleResolved == TimelineViewOwnerGroupingStyle.Separate;
            // The owner change is measured against the last applied owner, not the initial one, so
            // only a transition between cells reassigns owners.
            bool ownerChanged = resolveOwners && newOwner != this.lastOwner;

            switch (phase)
            {
                case AppointmentDragPhase.Moving:
                    // wasMoved is set even when the position has not changed, so an Ending phase
                    // after any Moving phase still raises the drop event.
                    this.wasMoved = true;

                    // nothing to do when neither the date nor the owner has changed
                    if (newDateTime == this.lastDateTime && false == ownerChanged)
                        return true;
                    break;
                case AppointmentDragPhase.Ending:
                    // a drag that never moved raises no drop notification
                    if (false == this.wasMoved)
                        return true;
                    break;
            }

            // Raise an AppointmentsDragging event.  This event allows the developer to set the
            // AllowOwnerChange and AllowCopy settable properties, as well as the MoveCursor and
            // CopyCursor cursors that should be used during the drag operation.
            // 
            AppointmentsDraggingEventArgs args = new AppointmentsDraggingEventArgs(
                phase,
                this.readOnlyAppointmentsCollection,
                this.initialDateTime,
                newDateTime,
                this.initialOwner,
                newOwner,
                Control.ModifierKeys);
            args.AllowOwnerChange = dragMode == TimelineViewAppointmentDragMode.AcrossOwners && false == ownerIsLocked;

            this.control.FireEvent(ControlWithActivityBaseEventIds.AppointmentsDragging, args);

            // The lock is checked again because the event handler may have set AllowOwnerChange
            // back to true.
            bool canChangeOwner = args.AllowOwnerChange && false == ownerIsLocked;
            bool cancelDrag = args.Cancel;
            bool allowCopy = args.AllowCopy;
            bool cancelMove = false;

            // Dropping over another owner is not allowed when the owner may not change.
            if (phase == AppointmentDragPhase.Ending && false == canChangeOwner && newOwner != this.initialOwner)
            {
                cancelMove = true;
                cancelDrag = true;
            }

            if (cancelDrag)
            {
                // Cancelling from the handler reverts every appointment, and false tells the
                // caller the drag is over.
                this.EndDrag(true);
                return false;
            }

            switch (phase)
            {
                case AppointmentDragPhase.Beginning:
                    // We need to clear the SelectedItemsCollection on all 
                    // items but the appointments because the drag operation would normally have many
                    // items selected.
                    // 
                    this.control.CalendarInfo.SelectedAppointments.ClearOtherCollections();
                    break;
                case AppointmentDragPhase.Moving:
                    {
                        // A move is refused only when the target differs from both the initial and
                        // the last owner and the handler disallows owner changes. Returning to
                        // either of those owners is always accepted.
                        cancelMove = newOwner != this.initialOwner && newOwner != this.lastOwner && false == canChangeOwner;

                        // The previous owner and date are captured before the fields are
                        // overwritten below, because the delta and the owner comparison need the
                        // old values.
                        Owner lastOwner = this.lastOwner;
                        DateTime lastDateTime = this.lastDateTime;

                        // The owner may not change so don't set the lastOwner and lastDateTime.
                        if (cancelMove)
                        {
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.No;
                            return true;
                        }

                        this.lastOwner = newOwner;
                        this.lastDateTime = newDateTime;

                        TimeScaleResolution currentResolution = this.control.PrimaryInterval.TimeScaleResolution;
                        
                        // This is the delta since the last applied position, not since the drag
                        // start, so each Moving step adds only the increment. Example: last 9:00,
                        // new 10:30, delta 1:30; an appointment at 9:15-10:00 becomes 10:45-11:30
                        // and keeps its 45-minute length.
                        TimeSpan timeSpanDelta = newDateTime.Subtract(lastDateTime);
                        
                        if (timeSpanDelta != TimeSpan.Zero || lastOwner != newOwner)
                        {
                            AppointmentsCollection appointments = this.control.CalendarInfo.Appointments;
                            for (int i = 0; i < this.readOnlyAppointmentsCollection.Count; i++)
                            {
                                Appointment appointment = this.readOnlyAppointmentsCollection[i];                                

                                if (timeSpanDelta != TimeSpan.Zero)
                                {
                                    DateTime startDateTime = appointment.StartDateTime;
                                    DateTime endDateTime = appointment.EndDateTime;

                                    TimeSpan timeSpan = endDateTime.Subtract(startDateTime);

                                    System.DateTime newStartDateTime = startDateTime.Add(timeSpanDelta);
                                    System.DateTime newEndDateTime = newStartDateTime.Add(timeSpan);

                                    if (appointment.AllDayEvent &&
                                        currentResolution < TimeScaleResolution.LessThanDay)
                                    {
                                        // An all-day event at a resolution coarser than a day
                                        // moves by whole days from its initial start, not by the
                                        // raw delta. Example: initial 3rd 00:00 to 4th 00:00,
                                        // pointer on the 5th at 14:00, so days = 2, giving the 5th
                                        // 00:00 to the 6th 00:00.
                                        DateTime absoluteInitialStart = this.appointments[i].InitialStart;
                                        DateTime absoluteInitialEnd = this.appointments[i].InitialEnd;

                                        System.DateTime absoluteStartDateTime = absoluteInitialStart.Date;
                                        timeSpan = absoluteInitialEnd.Subtract(absoluteInitialStart);

                                        DateTime comparison = newDateTime.Date;
                                        int days = (int)comparison.Subtract(absoluteStartDateTime).TotalDays;
                                        newStartDateTime = this.appointments[i].InitialStart.AddDays(days);
                                        newEndDateTime = newStartDateTime.Add(timeSpan);
                                    }

                                    appointment.SetDateProperties(newStartDateTime, newEndDateTime, false);

                                    // If this is an unmodified occurrence, make it a variance
                                    if (null != appointment.RecurringAppointmentRoot
                                        && false == appointment.IsVariance)
                                    {
                                        // Moving an unmodified occurrence turns it into a variance
                                        // for its start and end; Revert undoes this on cancel.
                                        appointment.MakeVarianceHelper(AppointmentPropIds.StartDateTime | AppointmentPropIds.EndDateTime);
                                    }

                                    // The caches are refreshed after each date change so hit
                                    // testing and lookups see the new span.
                                    appointments.UpdateOptimizationCaches(appointment);
                                }

                                if (ownerChanged)
                                {
                                    appointment.Owner = newOwner;
                                }
                            }

                            appointments.InternalNotifyPropChange(PropertyIds.Appointment);
                            this.control.UIElement.DirtyChildElements(true);
                        }
                    }
                    break;
                case AppointmentDragPhase.Ending:
                    {
                        // The drop arguments are built before the drag state is cleared; the event is
                        // raised once the drag has ended.
                        AppointmentsDragDropEventArgs dragEventArgs = new AppointmentsDragDropEventArgs(
                            this.readOnlyAppointmentsCollection,
                            this.copiedAppointments,
                            this.initialOwner,
                            newOwner,
                            this.hasCopies);

                        this.EndDrag(false);

                        this.control.FireEvent(ControlWithActivityBaseEventIds.AppointmentsDragDrop, dragEventArgs);

                        if (dragEventArgs.ClearSelectedAppointments)
                            this.control.CalendarInfo.SelectedAppointments.Clear();
                    }
                    break;
                case AppointmentDragPhase.CopyStatusChanging:
                    // Copies are added or removed only when the handler allows copying and the
                    // owner under the pointer is not locked.
                    if (allowCopy && false == ownerIsLocked)                    
                        this.AddRemoveCopiedAppointments(this.hasCopies);                    
                    break;
            }

            // A refused move or a locked owner shows the No cursor. Otherwise the copy or move
            // cursor is taken from the event args when the handler set one, and from the control
            // defaults when not.
            Cursor cursor = Cursors.Default;

            // If the move is not allowed or if the owner is locked, use the no cursor.
            if (cancelMove == true || ownerIsLocked == true)
            {
                cursor = Cursors.No;
            }
            else
            {
                bool shouldCopy = allowCopy && this.hasCopies;

                cursor = shouldCopy ? 
                    (null == args.CopyCursor ? this.control.DragPlusCursor : args.CopyCursor) :
                    (null == args.MoveCursor ? this.control.DragCursor : args.MoveCursor );
            }

            System.Windows.Forms.Cursor.Current = cursor;

            return true;
        } 
        #endregion //AppointmentsDraggingHelper

            #region UpdateLastDateTimeAndOwner

            /// <summary>
            /// Updates the last DateTime and Owner to which the drag has been exercised.</summary>
            private void UpdateLastDateTimeAndOwner( Owner newOwner, DateTime newDateTime )
            {
                this.lastOwner = newOwner;
                this.lastDateTime = newDateTime;
            }

            #endregion //UpdateLastDateTimeAndOwner

        #region AddRemoveCopiedAppointments

        private void AddRemoveCopiedAppointments(bool add)
        {
            if (false == this.IsDragging)
                return;

            ReadOnlyAppointmentsCollection source = this.CopiedAppointments;
            UltraCalendarInfo info = this.control.CalendarInfo;
            AppointmentsCollection appointments = info.Appointments;

            #region Add Appointments

            if (add)
            {
                foreach (Appointment appointment in source)
                {
                    if (appointment != null)
                        appointment.InternalSetOwner(this.initialOwner);
                }

                List<Appointment> itemsToAdd = new List<Appointment>(source.Count);

                foreach (Appointment appointment in source)
                {
                    // ContainsInstance keeps repeated Ctrl presses from adding the same copy
                    // twice.
                    if (appointment != null && false == appointments.ContainsInstance(appointment))
                        itemsToAdd.Add(appointment);
                }

                info.Appointments.AddRange(itemsToAdd.ToArray());
            }
            #endregion //Add Appointments

                #region Remove Appointments

            else
            {
                foreach (Appointment appointment in source)
                {
                    if (appointment != null && appointments.ContainsInstance(appointment))
                    {
                        info.Appointments.Remove(appointment);
                    }
                }
                // Clearing the cache makes the next Ctrl press build fresh clones positioned at
                // the drag start.
                this.copiedAppointments = null;
            }

            #endregion //Remove Appointments

            this.control.UIElement.DirtyChildElements(true);
        } 
        #endregion //AddRemoveCopiedAppointments			

        #region Dispose

        public void Dispose()
        {
            // Disposing during a drag cancels it, so appointments return to their initial dates
            // and owners before the handlers are removed.
            if (this.IsDragging)
                this.EndDrag(true);

            this.HookKeyDown(false);
        } 
        #endregion //Dispose
        #endregion //Methods


    }
}
