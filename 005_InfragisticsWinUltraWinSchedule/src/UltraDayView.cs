using System;
using System.Collections;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinSchedule.DayView;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinToolbars;
using Infragistics.Win.Touch;

namespace Infragistics.Win.UltraWinSchedule
{
	/// <summary>
	/// An object that can be used to display day view.
	/// </summary>
	/// <seealso cref="BeforeTimeSlotSelectionChanged"/>
	public partial class UltraDayView : ControlWithActivityBase, Infragistics.Shared.IUltraLicensedComponent, ISelectionManager, ISilentTextBoxOwner, IEmbeddableEditorOwner, IValidatorClient, IGestureConsumer
	{
		#region Private Methods

		#region PerformActionNextVisibleDay

		/// <summary>
		/// Moves the keyboard selection one visible day forward. With shift it extends the
		/// contiguous selection, otherwise it moves the single selected day. When the last selected
		/// day is already the last visible day, the days are scrolled first so there is a next day
		/// to move to. Always returns true.
		/// </summary>
		private bool PerformActionNextVisibleDay(bool shift, bool control)
		{
			if (shift)
			{
					// if we have everything selected then we need to shift
					// everything up one
					//
					if (this.SelectedVisibleDays.Count == this.VisibleDays.Count 
						&& this.firstVisibleDaySelected.Date == this.VisibleDays.FirstVisibleDay.Date )
					{
						// All days are selected and the first selected day is the first visible
						// day, so the whole view shifts forward and the selection collapses to the
						// new first visible day.
						this.ScrollVisibleDays( true, false, false );
						this.SelectedVisibleDays.Clear();
						this.SelectedVisibleDays.Add( this.VisibleDays.FirstVisibleDay );

						this.visibleDayPivot = this.VisibleDays.FirstVisibleDay;
						this.firstVisibleDaySelected = this.VisibleDays.FirstVisibleDay;
						this.lastVisibleDaySelected = this.VisibleDays.FirstVisibleDay;
					}
						// if we have reached the last visible day selected, we need
						// to scroll up one day, but make sure we don't go more than the 
						// largest scroll position 
						//
					else
					{
						if (this.lastVisibleDaySelected.Date == this.VisibleDays.LastVisibleDay.Date)
						{
							// The indexes are captured before scrolling because scrolling shifts
							// the visible days by one. Each stored day is then re-read one index
							// earlier, so it keeps pointing at the same date after the scroll.
							int pivotIndex = this.VisibleDays.GetIndexOf( this.visibleDayPivot );
							int firstSelectedIndex = this.VisibleDays.GetIndexOf( this.firstVisibleDaySelected );
							int lastSelectedIndex = this.VisibleDays.GetIndexOf( this.lastVisibleDaySelected );

							this.ScrollVisibleDays( true, false, false );

							// For example, if the pivot was at index 3 before the scroll, the same
							// date sits at index 2 afterwards.
							this.visibleDayPivot = this.VisibleDays[ pivotIndex - 1 ];
							this.firstVisibleDaySelected = this.VisibleDays[ firstSelectedIndex - 1 ];
							this.lastVisibleDaySelected = this.VisibleDays[ lastSelectedIndex - 1 ];

							// right after the scrolling all day events may not be correctly initialized
							// (tree might not know about that), so invalidate the allday element once
							// called for horizontal scrolling
							this.InvalidateAllDayEventArea( true, true );
						}
		
						// Index + 1 is valid here only because the branch above has already
						// scrolled when the last selected day was the last visible day.
						VisibleDay visibleDay = this.VisibleDays[ this.VisibleDays.GetIndexOf( this.lastVisibleDaySelected ) + 1 ];
						ISelectionStrategy selectionStrategy = new SelectionStrategyContiguous( this );
						selectionStrategy.ProcessKeyBoardItem( visibleDay, shift, control );
					}
			}
			else
			{
				// if we have reached the last visible day, instead of their being any movement
				// we want to scroll the entire group back one
				//
				if (this.lastVisibleDaySelected.Date == this.VisibleDays.LastVisibleDay.Date)
				{
					// Without shift, reaching the last visible day scrolls forward and leaves only
					// the new last visible day selected, so the cursor stays at the right edge.
					this.ScrollVisibleDays( true, false, false );

					this.SelectedVisibleDays.Clear();
					this.SelectedVisibleDays.Add( this.VisibleDays.LastVisibleDay );

					this.visibleDayPivot = this.VisibleDays.LastVisibleDay;
					this.firstVisibleDaySelected = this.VisibleDays.LastVisibleDay;
					this.lastVisibleDaySelected = this.VisibleDays.LastVisibleDay;
				}
				else
				{
					// The next visible day becomes the single selection through the contiguous
					// strategy, with shift passed as false.
					VisibleDay visibleDay = this.VisibleDays[ this.VisibleDays.GetIndexOf( this.lastVisibleDaySelected ) + 1 ];
					ISelectionStrategy selectionStrategy = new SelectionStrategyContiguous( this );
					selectionStrategy.ProcessKeyBoardItem( visibleDay, shift, control );
				}
			}

			// make sure we render
			//
			this.ControlUIElement.DirtyChildElements();

			// force controls to update
			if (!this.IsInitializing && !this.IsUpdating)
				this.Update();

			return true;
		}

		#endregion // PerformActionNextVisibleDay 

		#region PerformActionPreviousVisibleDay

		/// <summary>
		/// This mirrors PerformActionNextVisibleDay but moves backward. Scrolling is done with
		/// forward set to false, and indexes shift by +1 instead of -1. Always returns true.
		/// </summary>
		private bool PerformActionPreviousVisibleDay(bool shift, bool control)
		{
			if (shift)
			{
					// if we have everything selected then we need to shift
					// everything up one
					//
					if (this.SelectedVisibleDays.Count == this.VisibleDays.Count 
						&& this.firstVisibleDaySelected.Date == this.VisibleDays.LastVisibleDay.Date )
					{
						this.ScrollVisibleDays( false, false, false );
						this.SelectedVisibleDays.Clear();
						this.SelectedVisibleDays.Add( this.VisibleDays.FirstVisibleDay );

						this.visibleDayPivot = this.VisibleDays.FirstVisibleDay;
						this.firstVisibleDaySelected = this.VisibleDays.FirstVisibleDay;
						this.lastVisibleDaySelected = this.VisibleDays.FirstVisibleDay;
					}
						// if we have reached the last visible day selected, we need
						// to scroll up one day, but make sure we don't go more than the 
						// largest scroll position 
						//
					else
					{
						if (this.lastVisibleDaySelected.Date == this.VisibleDays.FirstVisibleDay.Date)
						{
							// The indexes are captured before scrolling back. After the scroll
							// each date sits one index later, so index + 1 re-reads the same date.
							int pivotIndex = this.VisibleDays.GetIndexOf( this.visibleDayPivot );
							int firstSelectedIndex = this.VisibleDays.GetIndexOf( this.firstVisibleDaySelected );
							int lastSelectedIndex = this.VisibleDays.GetIndexOf( this.lastVisibleDaySelected );

							this.ScrollVisibleDays( false, false, false );

							this.visibleDayPivot = this.VisibleDays[ pivotIndex + 1 ];
							this.firstVisibleDaySelected = this.VisibleDays[ firstSelectedIndex + 1 ];
							this.lastVisibleDaySelected = this.VisibleDays[ lastSelectedIndex + 1 ];

							// right after the scrolling all day events may not be correctly initialized
							// (tree might not know about that), so invalidate the allday element once
							// called for horizontal scrolling
							this.InvalidateAllDayEventArea( true, true );
						}
		
						// Index - 1 is valid because the branch above scrolled whenever the last
						// selected day was the first visible day.
						VisibleDay visibleDay = this.VisibleDays[ this.VisibleDays.GetIndexOf( this.lastVisibleDaySelected ) - 1 ];
						ISelectionStrategy selectionStrategy = new SelectionStrategyContiguous( this );
						selectionStrategy.ProcessKeyBoardItem( visibleDay, shift, control );
					}
			}
			else
			{
				// if we have reached the last visible day, instead of their being any movement
				// we want to scroll the entire group back one
				//
				if (this.lastVisibleDaySelected.Date == this.VisibleDays.FirstVisibleDay.Date)
				{
					// Without shift, reaching the first visible day scrolls back and collapses the
					// selection to the new first visible day.
					this.ScrollVisibleDays( false, false, false );

					this.SelectedVisibleDays.Clear();
					this.SelectedVisibleDays.Add( this.VisibleDays.FirstVisibleDay );

					this.visibleDayPivot = this.VisibleDays.FirstVisibleDay;
					this.firstVisibleDaySelected = this.VisibleDays.FirstVisibleDay;
					this.lastVisibleDaySelected = this.VisibleDays.FirstVisibleDay;
				}
				else
				{
					VisibleDay visibleDay = this.VisibleDays[ this.VisibleDays.GetIndexOf( this.lastVisibleDaySelected ) - 1 ];
					ISelectionStrategy selectionStrategy = new SelectionStrategyContiguous( this );
					selectionStrategy.ProcessKeyBoardItem( visibleDay, shift, control );
				}
			}

			// make sure we render
			//
			this.ControlUIElement.DirtyChildElements();

			// force controls to update
			if (!this.IsInitializing && !this.IsUpdating)
				this.Update();

			return true;
		}

		#endregion // PerformActionPreviousVisibleDay

		#region PerformActionDeleteSelectedAppointments

		/// <summary>
		/// This action will delete selected appointments.
		/// </summary>
		/// <param name="shift">Whether the shift key is pressed down.</param>
		/// <param name="control">Whether the control key is pressed down.</param>
		/// <returns>True if action is performed else false.</returns>
		private bool PerformActionDeleteSelectedAppointments( bool shift, bool control )
		{
			// Returns false when nothing is selected, so nothing is deleted and no event is fired.
			if ( this.CalendarInfo.SelectedAppointments.Count < 1 )
				return false;

			// The selection is copied to an array first. Removing appointments below may change
			// CalendarInfo.SelectedAppointments while it is being iterated.
			Appointment[] appts = new Appointment[ this.CalendarInfo.SelectedAppointments.Count ];
			this.CalendarInfo.SelectedAppointments.CopyTo( appts, 0 );

			// Counts the appointments that are not locked, meaning the ones that can actually be
			// deleted. That count is also the number shown in the confirmation message.
			int unlockedCount = 0;

			for ( int i = 0; i < appts.GetLength(0); i++ )
			{
				if ( false == appts[i].LockedResolved )
					unlockedCount ++;
			}

			// If every selected appointment is locked, there is nothing to delete and the
			// before-event is never raised.
			if ( 0 == unlockedCount )
				return false;

			BeforeAppointmentsDeletedEventArgs  e = new BeforeAppointmentsDeletedEventArgs( appts, true );

			// This stays true only if every selected appointment has a RecurringAppointmentRoot. A
			// single non-recurring appointment turns the prompt back on.
			bool isRecurringBaseSelected = true;
			for ( int i = 0; i < appts.GetLength(0); i++ )
			{
				if ( null == appts[i].RecurringAppointmentRoot )
				{
					isRecurringBaseSelected = false;
					break;
				}
			}

			// If a recurring base instance is selected we display a help message in the delete all
			// appointments dialog, and thus there is no need to show another dialog prompting the
			// user to confirm deletion.
			// 
			e.DisplayPromptMsg = !isRecurringBaseSelected;

			// Listeners may cancel the deletion or change DisplayPromptMsg before the dialog is
			// shown.
			this.FireEvent( DayViewEventIds.BeforeAppointmentsDeleted, e );

			if ( !e.Cancel )
			{
				if( e.DisplayPromptMsg )
				{
					// Button2 (No) is the default button, so pressing Enter does not delete. Any
					// result other than Yes aborts the deletion without raising
					// AfterAppointmentsDeleted.
					DialogResult result = DialogResult.No;

					string dialogMessage = SR.GetString("DeleteSelectedDay", unlockedCount.ToString( ));
					string dialogCaption = SR.GetString("LDR_UltraDayView_DeleteAppointmentsCaption");

					NativeWindowMethods.Beep();
					result = Win.UltraMessageBox.UltraMessageBoxManager.Show( dialogMessage, dialogCaption,
						MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2 );

					if ( DialogResult.Yes != result )
						return false;
				}

				foreach ( Appointment appt in appts )
				{
					// Locked appointments are skipped silently, even though they were included in
					// the array passed to BeforeAppointmentsDeleted.
					if ( false == appt.LockedResolved )
					{
						// If the appointment is a recurring instance, then remove the series as
						// result of the user deleting a recurring appointment instance and not the
						// associated series.
						//
						if ( null != appt.RecurringAppointmentRoot && null != appt.RecurringAppointmentRoot.Recurrence )
						{
							// An occurrence whose root still has a Recurrence goes through
							// DeleteRecurringAppointment rather than being removed directly from
							// Appointments.
							this.CalendarInfo.DeleteRecurringAppointment( appt );
						}
						else
						{
							this.CalendarInfo.Appointments.Remove( appt );
						}
					}
				}

				this.FireEvent( DayViewEventIds.AfterAppointmentsDeleted, new EventArgs( ) );

				// make sure we render, because we just deleted appointments
				//
				this.ControlUIElement.DirtyChildElements();

				return true;
			}

			return false;
		}
        
		#endregion // PerformActionDeleteSelectedAppointments 

		#region PerformActionNextColumn

		/// <summary>
		/// Moves the active column one logical column to the right. At the rightmost column it
		/// scrolls first and returns false if the scroll did not change the first visible day.
		/// Shift and control are ignored, and the new day is always selected alone.
		/// </summary>
		private bool PerformActionNextColumn(bool shift, bool control)
		{
			// Use the ActiveOwner. The ActiveOwner computes the right value depending on the
			// grouping style (i.e. if grouping style is date within owner, then it will use
			// the owner in the selectes time slot if the SelectionDateEnd is an owner).
			// 
			Owner activeOwner = this.ActiveOwner;

			// Since we do not allow multirow selection, we are only considering
			// the last selected column
			//
			int curLogicalColumnIndex = this.GetLogicalColumnIndex( this.lastVisibleDaySelected.Date, activeOwner );

			// The last logical column is treated as the edge. After a scroll, the index is reset
			// to one position before the last group, so the increment below lands on the newly
			// revealed column.
			if ( curLogicalColumnIndex == this.LogicalColumnCount - 1 )
			{
				// reprieve if we move next, it should succeed unless we've reached the very last visible day

				System.DateTime previousFirstVisibleDateTime = this.VisibleDays.FirstVisibleDay.Date;

				this.ScrollVisibleDays( true, false, false );

				// An unchanged first visible day means the scroll could not advance, for example
				// because no later selectable date exists.
				if ( previousFirstVisibleDateTime == this.VisibleDays.FirstVisibleDay.Date )
					return false;

				// we need to make sure we move move to the last column prior to the 
				// spacer
				//
				switch ( this.groupingStyle )
				{
					case DayViewGroupingStyle.NoGrouping:
						// For example, with 5 logical columns and no grouping, the index is set to
						// 3 and becomes 4 after the increment.
						curLogicalColumnIndex = LogicalColumnCount - 2;
						break;

					case DayViewGroupingStyle.OwnerWithinDate:
						// With owner-within-date grouping, this steps back one full owner group.
						// With 3 owners and 9 columns, the index is set to 5 and becomes 6, the
						// first owner of the last date.
						curLogicalColumnIndex = LogicalColumnCount - ( 1 + this.LogicalOwnerCount );
						break;

					case DayViewGroupingStyle.DateWithinOwner:
						// With date-within-owner grouping, this steps back by the number of
						// visible days.
						curLogicalColumnIndex = LogicalColumnCount - ( 1 + this.VisibleDays.Count );
						break;
				}
			}

			curLogicalColumnIndex++;

			Owner owner = GetOwnerAtLogicalColumn(curLogicalColumnIndex);
			System.DateTime date = GetDateAtLogicalColumn(curLogicalColumnIndex);

			//set activeOwner if needed
			//
			if ( groupingStyle != DayViewGroupingStyle.NoGrouping && owner != activeOwner )
			{
				// ActiveOwner is reassigned only when grouping is on and the owner actually
				// differs. Assigning it has side effects, since it is a computed property.
				this.ActiveOwner = owner;
			}

			this.EnsureColumnInView( date, this.ActiveOwner, false );			
			
			// if we don't have anything selected, select the new day
			//
			if ( !this.SelectedVisibleDays.Exists( date ) )
			{
				// The day is selected only if it is not already part of the selection, which
				// leaves an existing multi-day selection intact.
				VisibleDay selectedVisibleDay = this.VisibleDays[ date ];
				ISelectionStrategy selectionStrategy = new SelectionStrategyContiguous( this );
				selectionStrategy.ProcessKeyBoardItem( selectedVisibleDay, false, false );
			}
										
			// make sure we render
			//
			this.ControlUIElement.DirtyChildElements();

			// force controls to update
			if (!this.IsInitializing && !this.IsUpdating)
				this.Update();

			return true;
		}

		#endregion // PerformActionNextColumn 

		#region PerformActionPreviousColumn

		/// <summary>
		/// This mirrors PerformActionNextColumn, moving one logical column left. At column 0 it
		/// scrolls back, then positions the index so the decrement lands on the last column of the
		/// first group.
		/// </summary>
		private bool PerformActionPreviousColumn(bool shift, bool control)
		{
			// Use the ActiveOwner. The ActiveOwner computes the right value depending on the
			// grouping style (i.e. if grouping style is date within owner, then it will use
			// the owner in the selectes time slot if the SelectionDateEnd is an owner).
			// 
			Owner activeOwner = this.ActiveOwner;
            
			// Since we do not allow multirow selection, we are only considering
			// the last selected column
			//
			int curLogicalColumnIndex = this.GetLogicalColumnIndex( this.lastVisibleDaySelected.Date, activeOwner );

			if ( curLogicalColumnIndex == 0 )
			{
				// reprieve if we move next, it should succeed unless we've reached the very last visible day

				DateTime previousFirstVisibleDateTime = this.VisibleDays.FirstVisibleDay.Date;

				this.ScrollVisibleDays( false, false, false );
				if ( previousFirstVisibleDateTime == this.VisibleDays.FirstVisibleDay.Date )
					return false;

				// we need to make sure we move move to the first column (past the spacer)
				//

				switch ( this.groupingStyle )
				{
					case DayViewGroupingStyle.NoGrouping:
						// For example, with no grouping, the index is set to 1 and the decrement
						// gives column 0.
						curLogicalColumnIndex = 1;
						break;

					case DayViewGroupingStyle.OwnerWithinDate:
						// With owner-within-date grouping, the index is set to the owner count, so
						// the decrement lands on the last owner of the first date.
						curLogicalColumnIndex = this.LogicalOwnerCount;
						break;

					case DayViewGroupingStyle.DateWithinOwner:
						curLogicalColumnIndex = this.VisibleDays.Count;
						break;
				}
			}

			curLogicalColumnIndex--;

			Owner owner = GetOwnerAtLogicalColumn(curLogicalColumnIndex);
			System.DateTime date = GetDateAtLogicalColumn(curLogicalColumnIndex);

			//set activeOwner if needed
			//
			if ( groupingStyle != DayViewGroupingStyle.NoGrouping && owner != activeOwner )
			{
				this.ActiveOwner = owner;
			}

			this.EnsureColumnInView( date, this.ActiveOwner, false );

			// if we don't have anything selected, select the new day
			//
			
			if ( !this.SelectedVisibleDays.Exists( date ) )
			{
				VisibleDay selectedVisibleDay = this.VisibleDays[ date ];
				ISelectionStrategy selectionStrategy = new SelectionStrategyContiguous( this );
				selectionStrategy.ProcessKeyBoardItem( selectedVisibleDay, false, false );
			}
									
			// make sure we render
			//
			this.ControlUIElement.DirtyChildElements();

			// force controls to update
			if (!this.IsInitializing && !this.IsUpdating)
				this.Update();

			return true;
		}

		#endregion // PerformActionPreviousColumn 

		#region PerformActionSameTimeSlotNextColumn

		/// <summary>
		/// Moves the selected time slot range to the next logical column while keeping its times of
		/// day. The range is shifted by the day difference between the old and new columns. Returns
		/// false if the scroll does not advance or if BeforeTimeSlotSelectionChanged is cancelled.
		/// </summary>
		private bool PerformActionSameTimeSlotNextColumn(bool shift, bool control)
		{
			// Use the ActiveOwner. The ActiveOwner computes the right value depending on the
			// grouping style (i.e. if grouping style is date within owner, then it will use
			// the owner in the selectes time slot if the SelectionDateEnd is an owner).
			// 
			// ------------------------------------------------------------------------------
			System.DateTime curSelectedDate = this.SelectedTimeSlotRange.SelectionDateEnd;

			Owner curSelectedOwner = this.ActiveOwner;

			// Since we do not allow multirow selection, we are only considering
			// the last selectiond column
			//
			int curLogicalColumnIndex = this.GetLogicalColumnIndex( curSelectedDate, curSelectedOwner );

			// The >= comparison also catches an index beyond the last column, not only an exact
			// match.
			if ( curLogicalColumnIndex >= LogicalColumnCount - 1 )
			{

				// reprieve if we move next, it should succeed unless we've reached the very last visible day

				DateTime previousFirstVisibleDateTime = this.VisibleDays.FirstVisibleDay.Date;

				this.ScrollVisibleDays( true, false, false );
				if ( previousFirstVisibleDateTime == this.VisibleDays.FirstVisibleDay.Date )
					return false;

				// we need to make sure we move move to the last column prior to the 
				// spacer
				//

				switch ( this.groupingStyle )
				{
					case DayViewGroupingStyle.NoGrouping:
						curLogicalColumnIndex = LogicalColumnCount - 2;
						break;

					case DayViewGroupingStyle.OwnerWithinDate:
						curLogicalColumnIndex = LogicalColumnCount - ( 1 + this.LogicalOwnerCount );
						break;

					case DayViewGroupingStyle.DateWithinOwner:
						curLogicalColumnIndex = LogicalColumnCount - ( 1 + this.VisibleDays.Count );
						break;
				}
			}

			curLogicalColumnIndex++;

			Owner owner = GetOwnerAtLogicalColumn(curLogicalColumnIndex);
			System.DateTime date = GetDateAtLogicalColumn(curLogicalColumnIndex);

			// Only whole days are used. When the owner changes but the date stays the same, the
			// offset is 0 and the time range is left alone.
			int dayOffset = date.Subtract( curSelectedDate ).Days;

			if ( this.groupingStyle != DayViewGroupingStyle.NoGrouping && owner != curSelectedOwner )
			{
				this.ActiveOwner = owner;
			}

			this.EnsureColumnInView( date, this.ActiveOwner, false );
			// ------------------------------------------------------------------------------

			this.VerifyAllDaysInSelectedTimeSlotRangeVisible();

			// The range is cloned so the original stays unchanged for the before-event arguments
			// and in case of cancellation.
			SelectedTimeSlotRange newSelectedTimeSlotRange = selectedTimeSlotRange.Clone();
			newSelectedTimeSlotRange.OffsetStartAndEndDates( dayOffset );

			if ( newSelectedTimeSlotRange.StartDateTime != selectedTimeSlotRange.StartDateTime 
				|| newSelectedTimeSlotRange.EndDateTime != selectedTimeSlotRange.EndDateTime )
			{
				// alert any listeners that we're about to change this value
				// 
				BeforeTimeSlotSelectionChangedEventArgs e = new BeforeTimeSlotSelectionChangedEventArgs( selectedTimeSlotRange, newSelectedTimeSlotRange );

				this.FireEvent(DayViewEventIds.BeforeTimeSlotSelectionChanged, e);

				if ( !e.Cancel )
				{
					DateTime newSelectedDateTime = newSelectedTimeSlotRange.StartDateTime;								
					TimeSpan dateOffsetSpan = newSelectedDateTime.Date - selectedTimeSlotRange.StartDateTime.Date;
								
					// The pivot is shifted by the same number of days so that a later
					// shift-extension stays anchored to the moved range.
					if ( dateOffsetSpan.Days != 0 )
					{
						if ( null != this.timeSlotPivot )
							this.timeSlotPivot.OffsetTimeSlot( dateOffsetSpan.Days );

						newSelectedTimeSlotRange.SetSelectionDate( curSelectedDate.AddDays( dateOffsetSpan.Days ) );
					}

					this.selectedTimeSlotRange = newSelectedTimeSlotRange;

					// alert any listeners that we've changed this value
					// 
					this.FireEvent(DayViewEventIds.AfterTimeSlotSelectionChanged, new EventArgs(  ) );
				}
				else
				{
					return false;
				}
			}

			// make sure we render
			//
			this.ControlUIElement.DirtyChildElements();

			// force controls to update
			if (!this.IsInitializing && !this.IsUpdating)
				this.Update();

			return true;
		}

		#endregion // PerformActionSameTimeSlotNextColumn 

		#region PerformActionSameTimeSlotPreviousColumn

		/// <summary>
		/// This mirrors PerformActionSameTimeSlotNextColumn, moving one column left. It also moves
		/// the selection date by the day offset, as the next-column version does.
		/// </summary>
		private bool PerformActionSameTimeSlotPreviousColumn(bool shift, bool control)
		{
			// Use the ActiveOwner. The ActiveOwner computes the right value depending on the
			// grouping style (i.e. if grouping style is date within owner, then it will use
			// the owner in the selectes time slot if the SelectionDateEnd is an owner).
			// 
			// ------------------------------------------------------------------------------
			System.DateTime curSelectedDate = this.SelectedTimeSlotRange.SelectionDateEnd;
			Owner curSelectedOwner = this.ActiveOwner;

			// Since we do not allow multirow selection, we are only considering
			// the last selectiond column
			//
			int curLogicalColumnIndex = this.GetLogicalColumnIndex( curSelectedDate, curSelectedOwner );
			
			// Index 0, or -1 if the current date and owner are not found, counts as the left edge.
			if ( curLogicalColumnIndex < 1 )
			{
				//reprieve if we move next, it should succeed unless we've reached the very last visible day

				DateTime previousFirstVisibleDateTime = this.VisibleDays.FirstVisibleDay.Date;

				this.ScrollVisibleDays( false, false, false );
				if ( previousFirstVisibleDateTime == this.VisibleDays.FirstVisibleDay.Date )
					return false;

				// we need to make sure we move move to the first column (past the spacer)
				//
				switch ( this.groupingStyle )
				{
					case DayViewGroupingStyle.NoGrouping:
						curLogicalColumnIndex = 1;
						break;

					case DayViewGroupingStyle.OwnerWithinDate:
						curLogicalColumnIndex = this.LogicalOwnerCount;
						break;

					case DayViewGroupingStyle.DateWithinOwner:
						curLogicalColumnIndex = this.VisibleDays.Count;
						break;
				}
			}

			curLogicalColumnIndex--;

			Owner owner = GetOwnerAtLogicalColumn(curLogicalColumnIndex);
			System.DateTime date = GetDateAtLogicalColumn(curLogicalColumnIndex);

			// For example, moving from the 10th to the 9th gives an offset of -1, and both start
			// and end shift back one day.
			int dayOffset = date.Subtract( curSelectedDate ).Days;

			if ( this.groupingStyle != DayViewGroupingStyle.NoGrouping && owner != curSelectedOwner )
			{
				this.ActiveOwner     = owner;
			}

			this.EnsureColumnInView( date, this.ActiveOwner, false );
			// ------------------------------------------------------------------------------

			this.VerifyAllDaysInSelectedTimeSlotRangeVisible();

			SelectedTimeSlotRange newSelectedTimeSlotRange = selectedTimeSlotRange.Clone();
			newSelectedTimeSlotRange.OffsetStartAndEndDates( dayOffset );

			if ( newSelectedTimeSlotRange.StartDateTime != selectedTimeSlotRange.StartDateTime 
				|| newSelectedTimeSlotRange.EndDateTime != selectedTimeSlotRange.EndDateTime )
			{
				// alert any listeners that we're about to change this value
				// 
				BeforeTimeSlotSelectionChangedEventArgs e = new BeforeTimeSlotSelectionChangedEventArgs( selectedTimeSlotRange, newSelectedTimeSlotRange );

				this.FireEvent( DayViewEventIds.BeforeTimeSlotSelectionChanged, e );

				if ( !e.Cancel )
				{
					DateTime newSelectedDateTime = newSelectedTimeSlotRange.StartDateTime;								
					TimeSpan dateOffsetSpan = newSelectedDateTime.Date - selectedTimeSlotRange.StartDateTime.Date;
								
					if ( dateOffsetSpan.Days != 0 )
					{
						if ( null != this.timeSlotPivot )
							this.timeSlotPivot.OffsetTimeSlot( dateOffsetSpan.Days );

						// The selection date is based on curSelectedDate, which is
						// SelectionDateEnd, so the active slot follows the range onto the new day.
						newSelectedTimeSlotRange.SetSelectionDate( curSelectedDate.AddDays( dateOffsetSpan.Days ) );
					}

					this.selectedTimeSlotRange = newSelectedTimeSlotRange;

					// alert any listeners that we've changed this value
					// 
					this.FireEvent( DayViewEventIds.AfterTimeSlotSelectionChanged, new EventArgs() );
				}
				else
				{
					return false;
				}
			}

			// make sure we render, and force update
			//
			this.ControlUIElement.DirtyChildElements( true );

			// force controls to update
			if (!this.IsInitializing && !this.IsUpdating)
				this.Update();

			return true;
		}

		#endregion // PerformActionSameTimeSlotPreviousColumn 


		/// <summary>
		/// Rebuilds the visible days from the selected date ranges. It skips unselectable dates and
		/// stops once MaximumVisibleDaysResolved days have been gathered, where a value of 0 or
		/// less means no limit. If nothing remains, it falls back to the active day.
		/// </summary>
		private void ReloadVisibleDays(bool verifySelectedTimeSlotRange, bool updateUI)
		{
			// store the visible days in an arraylist
			//
			ArrayList preservedDatesList = new ArrayList();

			// go through all the selected date ranges in and add days to the
			// list of preserved dates. Exclude the dates that are not selectable.
			if ( this.SelectedDateRanges.Count > 0 )
			{
				int max = this.MaximumVisibleDaysResolved;

				foreach ( DateRange range in this.SelectedDateRanges )
				{
					for( DateTime s = range.StartDate; s <= range.EndDate; s = s.AddDays( 1 ) )
					{
						if ( this.CalendarInfo.IsDateSelectable( s ) )
							preservedDatesList.Add( s );

						// The limit has to be checked in both loops. The inner break only leaves
						// the current range.
						if ( max > 0 && preservedDatesList.Count >= max )
							break;
					}

					if ( max > 0 && preservedDatesList.Count >= max )
						break;
				}
			}

			// if we'll still don't have anything selected, select the active day
			//
			if (preservedDatesList.Count == 0)
				preservedDatesList.Add( this.CalendarInfo.ActiveDay.Date );

			// next get it as an array
			//
			DateTime[] preservedDates = (DateTime[])preservedDatesList.ToArray( typeof( DateTime ) );

			// reload the visible days
			//
			ReloadVisibleDays( verifySelectedTimeSlotRange, updateUI, preservedDates );
		}

		/// <summary>
		/// Replaces all visible days with the given dates and raises InitializeVisibleDay for each
		/// one. Any selected days that are still visible are re-selected. This does nothing if
		/// AllDayEventManager is not created yet.
		/// </summary>
		private void ReloadVisibleDays( bool verifySelectedTimeSlotRange, bool updateUI, DateTime[] dates )
		{
			AllDayEventManager allDayMgr = this.AllDayEventManager;

			// If the allday event manager is not initialized yet, return.
			//
			if ( null == allDayMgr )
				return;

			// End any in-place edit before the visible days are reloaded.
			//
			this.InPlaceApptEditManager.EndCurrentEdit( true, false );

			// initialize the VisibleDays property
			//
			this.VisibleDays.Clear();

			VisibleDay visibleDay;

			foreach ( DateTime date in dates )
			{
				visibleDay = this.VisibleDays.Add( date );

				// send event to enable caller to initialize the newly added day
				this.FireEvent(DayViewEventIds.InitializeVisibleDay, new VisibleDayEventArgs( visibleDay ));
			}

			// Store the currently selected visible days.
			//
			object[] oldSel = this.SelectedVisibleDays.All;
			// The old selection is saved and filtered instead of cleared outright. Days that
			// remain visible stay selected, and days scrolled out are dropped.
			this.SelectedVisibleDays.Clear();
		
			// Add those old visible days back to the selected days to maintain the selection.
			//
			for ( int i = 0; i  < oldSel.Length; i++ )
				if ( this.VisibleDays.Exists( ((VisibleDay)oldSel[i]).Date ) )
					this.SelectedVisibleDays.Add( (VisibleDay)oldSel[i] );
			
			if (verifySelectedTimeSlotRange )
				this.VerifySelectedTimeSlotRange( );

			// Dirty the all day event manager because the visible days changed.
			//
			allDayMgr.Dirty( );
			
			// The descriptor area height is marked dirty because the all-day area may change
			// height with the new days.
			this.Metrics.TimeSlotDescriptorAreaMetrics.HeightDirty = true;

			// make sure we render
			//
			if ( updateUI )
			{
				this.ControlUIElement.DirtyChildElements( false );
				this.ControlUIElement.Invalidate( true );
			}
		}
		
		/// <summary>
		/// Makes sure we've some part of the Selected time slot range exists within the visible range.
		/// </summary>
		private void VerifySelectedTimeSlotRange()
		{
			// we need to make sure that we have
			// something visible in our selected time slot range
			//
			bool somethingInRange = false;
			// The check passes if any visible day falls within the range's start and end dates.
			foreach ( VisibleDay visibleDay in this.VisibleDays )
			{
				if (visibleDay.Date >= this.SelectedTimeSlotRange.StartDateTime.Date &&
					visibleDay.Date <= this.SelectedTimeSlotRange.EndDateTime.Date)
				{
					somethingInRange = true;
					break;
				}
			}

			// if nothing within the range, then
			// we need to adjust the range to 
			// start at the first visible day
			//
			if (!somethingInRange)
			{
				// If nothing overlaps, the whole range is shifted by whole days onto the first
				// visible day, keeping its times. For example, a range starting on the 3rd with
				// the first visible day on the 10th shifts by 7 days.
				TimeSpan adjustment = this.VisibleDays.FirstVisibleDay.Date 
					- this.SelectedTimeSlotRange.StartDateTime.Date;

				this.SelectedTimeSlotRange.OffsetStartAndEndDates(adjustment.TotalDays);
			}
		}

		/// <summary>
		/// Sets the selected time slot range to the default settings.
		/// </summary> 
		private void SetDefaultSelectedTimeSlotRange()
		{
			// The default selection is one time slot starting at the work-day start of the first
			// visible day's weekday. The range uses the year-1 date portion.
			DateTime firstVisibleDayDate = this.VisibleDays.FirstVisibleDay.Date;
            
			DayOfWeek firstVisibleDayOfWeek = this.CalendarInfo.DaysOfWeek[ firstVisibleDayDate.DayOfWeek ];

			// use the day of the week working day timings
			DateTime startTime = new DateTime( 1, 1, 1, firstVisibleDayOfWeek.WorkDayStartTime.Hour, firstVisibleDayOfWeek.WorkDayStartTime.Minute, 0 );

			int timeSlotIntervalInt = (int)this.TimeSlotInterval;
			// The end is one second short of the next slot. For a 30-minute interval that is 29
			// minutes 59 seconds after the start, for example 08:00:00 to 08:29:59.
			DateTime endTime = startTime.AddSeconds( (timeSlotIntervalInt-1) * 60 + 59 );

			this.selectedTimeSlotRange = new SelectedTimeSlotRange( this, startTime, endTime );
		}

		#region TimeSlotFromDateAndIndex
		
		private TimeSlotUIElement TimeSlotFromDateAndIndex(DateTime targetDate, int targetTimeSlotIndex)
		{
			
			return this.TimeSlotFromDateAndIndex(targetDate, targetTimeSlotIndex, this.ActiveOwner);
		}

		/// <summary>
		/// Finds the time slot element for a date, slot index and owner by walking the UI element
		/// tree. Returns null if the main element or the matching slot is not present.
		/// </summary>
		private TimeSlotUIElement TimeSlotFromDateAndIndex(DateTime targetDate, int targetTimeSlotIndex, Owner owner)
		{
			DayAreaUIElement dayArea = null;
			
			if ( groupingStyle != DayViewGroupingStyle.NoGrouping )
			{
				MainUIElement mainElement = this.ControlUIElement.GetDescendant( typeof(MainUIElement) ) as MainUIElement;

				if ( mainElement == null )
					return null;

				// find the day area element corresponding to the target date
				//
				foreach ( UIElement childElement in mainElement.ChildElements )
				{
					GroupUIElement groupElement = childElement as GroupUIElement;

					if ( null != groupElement )
					{
						if ( groupingStyle == DayViewGroupingStyle.DateWithinOwner )
						{
							// With date-within-owner grouping, each group is one owner, so the
							// group is matched by owner. Otherwise each group is one date and is
							// matched by date.
							if ( groupElement.FirstColumnOwner != owner )
								continue;

							dayArea = groupElement.GetDescendant(typeof(DayAreaUIElement)) as DayAreaUIElement;
							break;
						}
						else
						{
							// This compares full DateTime values, so targetDate must have no time
							// portion to match a group.
							if ( groupElement.FirstColumnDate != targetDate )
								continue;

							dayArea = groupElement.GetDescendant(typeof(DayAreaUIElement)) as DayAreaUIElement;
							break;
						}
					}
				}
			}

			// Without grouping, or when no group matched, the first day area in the control is
			// used.
			if ( dayArea == null )
				dayArea = this.ControlUIElement.GetDescendant(typeof(DayAreaUIElement)) as DayAreaUIElement;
            
			// locate the day element corresponding to the specified date
			//
			DayUIElement day = null;
			
			// Can't user key iterator with dirty check...
			for ( int i = 0; i < dayArea.ChildElements.Count; i++ )
			{				
				day = dayArea.ChildElements[ i ] as DayUIElement;
				if ( null != day )
				{
					// Within owner-within-date grouping, one day area holds a column per owner, so
					// the owner has to match as well.
					if ( groupingStyle != DayViewGroupingStyle.OwnerWithinDate || day.Owner == owner )
					{					
						if (day.Date == targetDate.Date)
						{
							//look for the timeslot element
							//
							for ( int j = 0; j < day.ChildElements.Count; j++ )
							{
								TimeSlotUIElement timeSlot = day.ChildElements[ j ] as TimeSlotUIElement;

								// if we found it then return it
								//
								if (timeSlot != null && timeSlot.TimeSlotIndex == targetTimeSlotIndex)
									return timeSlot;
							}
						}
					}
				}
			}

			return null;
		}
		
		#endregion // TimeSlotFromDateAndIndex
 
		/// <summary>
		/// If any date from the selection start to the range end is not visible, the range shrinks
		/// to its first slot and keeps the selection date. Otherwise it is left unchanged.
		/// </summary>
		private void VerifyAllDaysInSelectedTimeSlotRangeVisible()
		{
			DateTime checkDate			   = this.SelectedTimeSlotRange.SelectionDateStart;
			DateTime dateTimeOfLastTimeSlot = this.SelectedTimeSlotRange.EndDateTime.Date;

			while (checkDate <= dateTimeOfLastTimeSlot)
			{
				if (!this.VisibleDays.Exists( checkDate ))
				{
					// we don't want the 
					// selected time slot to actually change, so we have to save
					// this off
					//
					object activeDateTime = this.selectedTimeSlotRange.SelectionDateStart;

					this.selectedTimeSlotRange = new SelectedTimeSlotRange( this, 
						this.selectedTimeSlotRange.StartDateTime,
						this.selectedTimeSlotRange.StartDateTime.AddMinutes((int)this.TimeSlotInterval - 1) );

					this.selectedTimeSlotRange.SetSelectionDate( activeDateTime );
					return;
				}

				checkDate = checkDate.AddDays( 1 );
			}
		}

		/// <summary>
		/// Scrolls the visible days in a given direction and optionally refreshes the ui
		/// </summary>
		/// <param name="forward">Specifies the direction of the scrolling</param>
		/// <param name="verifySelectedTimeSlotRange">Specifies if the selected time slot range should be verified when the visible days are reloaded</param>
		/// <param name="updateUI">Specifies if the ui should be refreshed</param>
		private void ScrollVisibleDays(bool forward, bool verifySelectedTimeSlotRange, bool updateUI)
		{
			bool reload = false;

			// The flag marks selected-day changes as internal while the scroll runs. The finally
			// block clears it even if an exception is thrown.
			this.selectedDaysChangeTriggeredInternally = true;
			
			try
			{
				switch ( this.groupingStyle )
				{
					// No grouping and date-within-owner both scroll by columns. Owner-within-date
					// scrolls by whole groups.
					case DayViewGroupingStyle.NoGrouping:
						// no grouping
					case DayViewGroupingStyle.DateWithinOwner:
						if ( forward )
						{
							// When the scroll position is already at its largest value, moving
							// forward needs new days instead of a scroll offset.
							reload = this.ColumnScrollPosition >= this.LargestColumnScrollPosition;
						}
						else
						{
							reload = this.ColumnScrollPosition == 0;
						}
						break;
					case DayViewGroupingStyle.OwnerWithinDate:
						if ( forward )
						{
							reload = this.GroupScrollPosition >= this.LargestGroupScrollPosition;
						}
						else
						{
							reload = this.GroupScrollPosition == 0;
						}
						// grouping
						break;
				}

				if ( forward == true )
				{
					if ( reload == true )
					{
						// grab current data
						//
						DateTime sDay = this.VisibleDays.LastVisibleDay.Date;
						
						// see if we need to reset the active day
						//
						DateTime nearestDay   = this.GetNearestEnabledDate( sDay, true ).Date;
					    
						// The first visible date is replaced by the next selectable date after the
						// last visible day, which slides the visible window forward by one. An
						// equal date means nothing selectable lies ahead.
						if ( nearestDay != sDay )
							this.SelectedDateRanges.ExchangeDates( nearestDay, this.VisibleDays.FirstVisibleDay.Date );
						else
							return;
					}
					else
					{
						if ( groupingStyle == DayViewGroupingStyle.OwnerWithinDate )
						{
							this.GroupScrollPosition += 1;
						}
						else
						{
							this.ColumnScrollPosition += 1;
						}
					}
				}
				else
				{
					// if we need to reload, reload everything and move the top date
					// left one
					//
					if ( reload == true )
					{
						// grab current data
						//
						DateTime sDay = this.VisibleDays.FirstVisibleDay.Date;

						// see if we need to reset the active day
						//
						DateTime nearestDay   = this.GetNearestEnabledDate( sDay, false ).Date;
					  
						// Backward, the last visible date is replaced by the nearest selectable
						// date before the first visible day.
						if ( nearestDay != sDay )
							this.SelectedDateRanges.ExchangeDates( nearestDay, VisibleDays.LastVisibleDay.Date );
						else
							return;
					}
					else
					{
						if ( groupingStyle == DayViewGroupingStyle.OwnerWithinDate )
						{
							this.GroupScrollPosition -= 1;
						}
						else
						{
							// simply scroll
							this.ColumnScrollPosition -= 1;
						}
					}
				}				
			}
			finally
			{
				this.selectedDaysChangeTriggeredInternally = false;
			}

			// Runs after finally, so the early returns above skip both the reload and the UI
			// update.
			if ( reload )
			{
				this.ReloadVisibleDays( verifySelectedTimeSlotRange, updateUI );
			}
				// otherwise create new elements to handle the new first and last columns
			else
			{
				// make sure we render
				//
				if ( updateUI )
				{
					// Need to end the current edit when we do a horizontal scroll.
					//
					this.InPlaceApptEditManager.EndCurrentEdit( true, false );

					this.ControlUIElement.DirtyChildElements( false );
					this.ControlUIElement.Invalidate( true );
				}
			}

			if ( updateUI && !this.IsInitializing && !this.IsUpdating )
				this.Update();
		}

		#region GetNearestEnabledDate
		/// <summary>
		/// Returns the nearest selectable date strictly in the given direction. If
		/// GetClosestSelectableDate leaves the ref value untouched, the input date is returned, and
		/// callers treat that as having no further date.
		/// </summary>
		private DateTime GetNearestEnabledDate(DateTime date, bool directionForward)
		{
			DateTime nearestDay = date;

			ClosestDayToReturn closestDayToReturn;
			if (directionForward)
				closestDayToReturn = ClosestDayToReturn.ForwardOnly;
			else
				closestDayToReturn = ClosestDayToReturn.BackwardOnly;

			this.CalendarInfo.GetClosestSelectableDate(date, closestDayToReturn,  ref nearestDay);
			
			return nearestDay;
		}
		#endregion //GetNearestEnabledDate

		#region ResizeAppointment

		/// <summary>
		/// Applies a drag resize from the pivot slot to the slot under the pointer. The resize runs
		/// only when the spanned slot count changes, and each step fires BeforeAppointmentResized
		/// and AfterAppointmentResized.
		/// </summary>
		private void ResizeAppointment( SelectableTimeSlot selectableTimeSlot )
		{
			if ( !this.AppointmentResizeData.Resizing )
				return;

			// This is a signed count: negative when dragging above the pivot and positive when
			// dragging below it.
			int totalTimeSlotsSpanned = selectableTimeSlot.OverallPosition - this.AppointmentResizeData.PivotTimeSlotOverallPosition;

			if ( totalTimeSlotsSpanned != this.AppointmentResizeData.LastTotalTimeSlotsSpanned )
			{
				if ( this.AppointmentResizeData.ResizingFromBottom )
				{
					// The slot's EndDateTime ends at second 59 of its last minute, so adding a
					// minute gives the next slot boundary. For example, 09:29:59 becomes 09:30:59,
					// and seconds are removed later for the resizing helper.
					DateTime newEndTime = selectableTimeSlot.EndDateTime.AddMinutes( 1 );

					if ( newEndTime == this.AppointmentResizeData.Appointment.EndDateTime )
						return;

					// alert any listeners that we're about to change this value
					// 
					BeforeAppointmentResizedEventArgs e = new BeforeAppointmentResizedEventArgs( this.AppointmentResizeData.Appointment,
						 this.AppointmentResizeData.OriginalAppointmentStartTime, newEndTime );

					this.FireEvent( DayViewEventIds.BeforeAppointmentResized, e );

					if ( !e.Cancel )
					{
						// When the resizing helper rejects the change, the whole resize is
						// cancelled, not just this step.
						if (!this.FireAppointmentResizingHelper(UltraCalendarInfo.RemoveSeconds(newEndTime), AppointmentResizePhase.Moving, false))
						{
							this.CancelAppointmentResize();
						}
						else
						{
							this.AppointmentResizeData.Appointment.EndDateTime = newEndTime;

							// alert any listeners that we've changed this value
							// 
							AppointmentEventArgs e1 = new AppointmentEventArgs( this.AppointmentResizeData.Appointment );
							this.FireEvent( DayViewEventIds.AfterAppointmentResized, e1 );
						}
					}
				}
				else
				{
					// The start moves a whole number of intervals from the original start. For
					// example, with a 30-minute interval and -2 slots, 10:00 becomes 09:00.
					DateTime newStartTime = this.AppointmentResizeData.OriginalAppointmentStartTime.AddMinutes( totalTimeSlotsSpanned * (int)TimeSlotInterval );
							
					// The start is clamped so it never passes the original end, which could
					// otherwise leave a negative duration.
					if( newStartTime >= this.AppointmentResizeData.OriginalAppointmentEndTime ) 
						newStartTime = this.AppointmentResizeData.OriginalAppointmentEndTime;

					if ( newStartTime == this.AppointmentResizeData.Appointment.StartDateTime )
						return;

					// alert any listeners that we're about to change this value
					// 
					BeforeAppointmentResizedEventArgs e = new BeforeAppointmentResizedEventArgs( this.AppointmentResizeData.Appointment,
						newStartTime, this.AppointmentResizeData.OriginalAppointmentEndTime );
					
					this.FireEvent( DayViewEventIds.BeforeAppointmentResized, e );

					if ( !e.Cancel )
					{
						if (!this.FireAppointmentResizingHelper(newStartTime, AppointmentResizePhase.Moving, false))
						{
							this.CancelAppointmentResize();
						}
						else
						{
							this.AppointmentResizeData.Appointment.StartDateTime = newStartTime;

							// alert any listeners that we've changed this value
							// 
							AppointmentEventArgs args = new AppointmentEventArgs( this.AppointmentResizeData.Appointment );
							this.FireEvent( DayViewEventIds.AfterAppointmentResized, args );
						}
					}
				}

				// The span is recorded even when the change was cancelled, so the same position
				// does not fire again. The early returns above skip this, and those positions are
				// evaluated again next time.
				this.AppointmentResizeData.LastTotalTimeSlotsSpanned = totalTimeSlotsSpanned;
			}
		}

		#endregion // ResizeAppointment 

		#endregion // Private Methods
	}
}
