/*
 * Holds internal helpers of the day view control. They raise the appointment-resizing event and
 * apply its outcome to the current resize state, and they put an appointment back to its original
 * times when a resize is canceled. They hit-test a point by walking up the element parent chain to
 * an appointment or time-slot element, and they clamp column and group scroll positions. They also
 * resolve appearances for time slot descriptors, timed appointments, all-day events and holidays.
 * The appearance resolvers share one layering pattern: the role's resolution order decides whether
 * app-style role appearance is merged before and/or after the control's own appearances. State
 * layers (editing, selected) are merged ahead of normal ones, and hard-coded defaults then fill
 * each property still requested and clear its flag, so earlier layers take precedence over later
 * ones.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinSchedule
{
	#region UltraDayView Class

	/// <summary>
	/// A control that displays a single day or multiple days in a day view format.
	/// </summary>
	/// 
	/// <remarks>
	/// <p class="body">By default, the <b>UltraDayView</b> control includes some interactive features that are enabled by default, a few of which are:
	/// selection, auto-scrolling, and in-place editing of the subject and location of an appointment.</p>
	/// <p class="body">One of the primary responsibilities of the <b>UltraDayView</b> control is to display appointments. When an <see cref="Appointment"/> extends 
	/// for more than a single day in a day view format and the <see cref="Appointment.IsAllDayEvent"/> property of the Appointment is set to a value 
	/// of <b>True</b>, it is displayed within the area of the view known as the <see cref="UIElementsDayView.AllDayEventsArea"/> of the view. 
	/// All other appointments are displayed within the <see cref="UIElementsDayView.TimeBlockViewArea"/> of the view.</p>
	/// <p class="body">Assigning an instance of an <see cref="UltraCalendarLook"/> class to the <see cref="UltraDayView.CalendarLook"/> property of the 
	/// <b>UltraDayView</b> control gives you a very high degree of control over anything that is visual within 
	/// the view.</p>
	/// <p class="body">One way to associate appointments in the view with alarms that can be managed through the 
	/// <see cref="UltraWinSchedule.AlarmManager"/> component is to assign a value to the <see cref="Appointment.Key"/> property of each appointment. You can then 
	/// use the <see cref="Appointment.Key"/> property of a <see cref="Alarm"/> to make a connection back to the <see cref="Appointment"/> that it is associated 
	/// with.</p>
	/// </remarks>
	public partial class UltraDayView : ControlWithActivityBase, Infragistics.Shared.IUltraLicensedComponent,
		ISelectionManager, ISilentTextBoxOwner, IEmbeddableEditorOwner, IValidatorClient, Touch.IGestureConsumer
	{
		#region Protected/Internal Methods

		#region Methods for Internal Classes - for example, UltraCalendarAskedEventArgs

		#region AppointmentResizingHelper
		/// <summary>
		/// Raises AppointmentResizing for either an all-day event resize (read from
		/// allDayEventResizeInfo) or a timed appointment resize (read from AppointmentResizeData).
		/// It returns true when the handler did not cancel. When allDayEvent is true but no all-day
		/// resize info exists, it returns false without raising the event, which reads the same as
		/// a canceled resize.
		/// </summary>
		internal bool FireAppointmentResizingHelper(DateTime newDateTime, AppointmentResizePhase phase, bool allDayEvent)
		{
			// These locals are filled by whichever branch matches the kind of resize, so the event
			// args are built the same way for both.
			Appointment appt = null;

			bool isRightResize = false;

			DateTime originalDate = DateTime.MinValue;

			if (allDayEvent)
			{
				if (this.allDayEventResizeInfo == null)
					return false;

				appt = this.allDayEventResizeInfo.AppointmentBeingResized;
				isRightResize = this.allDayEventResizeInfo.IsRightResize;

				// The baseline date is the edge being dragged: dragging the right edge of an
				// all-day event reports originalEndDateTime, and dragging the left edge reports
				// originalStartDateTime.
				originalDate = isRightResize ? this.allDayEventResizeInfo.originalEndDateTime : this.allDayEventResizeInfo.originalStartDateTime;
			}
			else
			{
				// For a timed appointment, resizing from the bottom plays the role that right-edge
				// resizing plays for all-day events.
				AppointmentResizeData appointmentResizeData = this.AppointmentResizeData;
				appt = appointmentResizeData.Appointment;
				isRightResize = appointmentResizeData.ResizingFromBottom;

				originalDate = isRightResize ? appointmentResizeData.OriginalAppointmentEndTime : appointmentResizeData.OriginalAppointmentStartTime;
			}

			// Both right-edge (all-day) and bottom-edge (timed) resizing map to Bottom, and left
			// or top edges map to Top, so handlers see one pair of values for both layouts.
			AppointmentResizeType resizeType = isRightResize ?
				AppointmentResizeType.Bottom : AppointmentResizeType.Top;

			AppointmentResizingEventArgs resize = new AppointmentResizingEventArgs(
			    phase, appt, resizeType, originalDate, newDateTime);

			// fire the event
			this.FireEvent(ControlWithActivityBaseEventIds.AppointmentResizing, resize);

			// Phase side effects run only when the handler let the resize proceed; other phases
			// besides Beginning and Moving take no action here.
			if ( resize.Cancel == false )
			{
				switch( phase )
				{
					case AppointmentResizePhase.Beginning:
						// At the start of a resize, selection is updated according to the
						// SelectionAction the handler left in the event args.
						this.SelectOnAppointmentResizingHelper( appt, resize.SelectionAction );
						break;
					case AppointmentResizePhase.Moving:
						// Records that the edge actually moved, in whichever state object owns the
						// current resize.
						if (allDayEvent)
							this.allDayEventResizeInfo.wasMoved = true;
						else
							this.AppointmentResizeData.WasMoved = true;
						break;
				}
			}

			// True means the caller may go on with this phase of the resize.
			return resize.Cancel == false;
		}
		#endregion // AppointmentResizingHelper

		#region CancelAppointmentResize

		/// <summary>
		/// Undoes a timed appointment resize by restoring the start and end times saved in
		/// AppointmentResizeData, then ends the resize. It works only on the timed resize data, not
		/// on allDayEventResizeInfo.
		/// </summary>
		private void CancelAppointmentResize( )
		{
			AppointmentResizeData resizeData = this.AppointmentResizeData;
			Appointment appt = resizeData.Appointment;
			// Restoring both times puts the appointment back to where it was when the resize
			// began, regardless of which edge was dragged.
			appt.StartDateTime = resizeData.OriginalAppointmentStartTime;
			appt.EndDateTime = resizeData.OriginalAppointmentEndTime;

			// EndResize runs only after the original times have been read, so the saved values are
			// still available when they are copied back.
			resizeData.EndResize();
		}

		#endregion CancelAppointmentResize

		#region GetAppointmentUIElementFromPoint
		
		/// <summary>
		/// Hit-tests the point and walks from the hit element up through its parents, returning the
		/// first element that is an AppointmentUIElement or an AllDayEventUIElement whose
		/// IsAppointment is true. A point over text or an image inside an appointment therefore
		/// still resolves to the appointment. Returns null when nothing is hit or no such ancestor
		/// exists.
		/// </summary>
		private UIElement GetAppointmentUIElementFromPoint( Point point )
		{
			UIElement element = this.ControlUIElement.ElementFromPoint ( point );

			if ( element != null )
			{
				for ( UIElement tempElement = element; tempElement != null; tempElement = tempElement.Parent )
				{
					if (tempElement is DayView.AppointmentUIElement)
						return tempElement;

					// An all-day element with IsAppointment false is skipped, and the walk
					// continues up to its parents.
					DayView.AllDayEventUIElement alldayUIElement = tempElement as DayView.AllDayEventUIElement;

                    if (alldayUIElement != null && alldayUIElement.IsAppointment)
                        return tempElement;
				}
			}

			return null;
		}

		#endregion GetAppointmentUIElementFromPoint

		#region GetTimeSlotUIElementFromPoint

		/// <summary>
		/// Hit-tests the point and returns the nearest TimeSlotUIElement found by walking up from
		/// the hit element through its parents, or null when the hit-test finds nothing or no
		/// ancestor is a time slot.
		/// </summary>
		private DayView.TimeSlotUIElement GetTimeSlotUIElementFromPoint( Point point )
		{
			UIElement element = this.ControlUIElement.ElementFromPoint ( point );

			if ( element != null )
			{
				for ( UIElement tempElement = element; tempElement != null; tempElement = tempElement.Parent )
				{
					DayView.TimeSlotUIElement timeSlot = tempElement as DayView.TimeSlotUIElement;

					if ( timeSlot != null )
						return timeSlot;
				}
			}

			return null;
		}

		#endregion GetTimeSlotUIElementFromPoint

		#region VerifyColumnGroupScrollPositions
		/// <summary>
		/// Lowers the group and column scroll positions so the view does not scroll past the last
		/// logical group or column. Math.Min only reduces a position that is too large and leaves
		/// smaller positions unchanged.
		/// </summary>
		private void VerifyColumnGroupScrollPositions()
		{
			int inViewColumnCount = this.InViewColumnCount;
			int logicalColumnCount = this.LogicalColumnCount;
			int logicalGroupCount = this.LogicalGroupCount;

			// When columns scroll across groups, or there is only one group, columns form one flat
			// list, so the group position is reset to 0 and the column position is capped at the
			// number of hidden columns. Example: 10 logical columns with 4 in view cap a position
			// of 8 at min(8, 6) = 6.
			if (this.ColumnScrollingResolved == DayViewColumnScrolling.ColumnsAcrossGroups || logicalGroupCount == 1)
			{
				this.groupScrollPosition = 0;

				this.columnScrollPosition = Math.Min(this.columnScrollPosition, logicalColumnCount - inViewColumnCount);
			}
			else
			{
				int inViewGroupCount = this.InViewGroupCount;

				// Otherwise columns scroll within each group, so both counts are taken per group
				// using integer division. Example: 3 groups of 5 columns (15 logical) with 2
				// groups and 6 columns in view give 3 visible columns per group, so the column
				// position is capped at 5 - 3 = 2 and the group position at 3 - 2 = 1.
				int logicalScrollColumnCount = inViewColumnCount / inViewGroupCount;
				int logicalScrollColumnNumber = logicalColumnCount / logicalGroupCount;

				this.groupScrollPosition = Math.Min(this.groupScrollPosition, logicalGroupCount - inViewGroupCount);
				this.columnScrollPosition = Math.Min(this.columnScrollPosition, logicalScrollColumnNumber - logicalScrollColumnCount);
			}
		}
		#endregion VerifyColumnGroupScrollPositions	
    
        #region ResolveTimeSlotDescriptorAppearance
        /// <summary>
        /// Applies values from the current <see cref="AppearanceBase"/> of the <see cref="UltraDayView"/> used
        /// for rendering the time slot descriptor.
        /// </summary>
        /// <param name="appearanceData">AppearanceData used to apply the current resolved appearance.</param>
        /// <param name="requestedProps">Flags used to specify the properties for which the property values are required.</param>
        internal void ResolveTimeSlotDescriptorAppearance( ref AppearanceData appearanceData, ref AppearancePropFlags requestedProps )
        {
			#region AppStyling

			// When ComponentRole is not an UltraDayViewRole, role is null and the defaults below
			// leave role styling off and control appearance on.
			UltraDayViewRole role = this.ComponentRole as UltraDayViewRole;

			// cache these to optimize getting the AppearanceSource
			bool useRoleAppearanceBefore = false;
			bool useRoleAppearanceAfter = false;
			bool useControlAppearance = true;

			// The descriptor is resolved only in the Normal role state; no editing or selected
			// layer applies to it.
			AppStyling.UIRole uiRole = null;
			AppStyling.RoleState state = AppStyling.RoleState.Normal;

			if (null != role)
			{
				AppStyling.ResolutionOrderInfo orderInfo = role.GetResolutionOrderInfo();
				useRoleAppearanceBefore = orderInfo.UseStyleBefore;
				useRoleAppearanceAfter = orderInfo.UseStyleAfter;
				useControlAppearance = orderInfo.UseControlInfo;
				uiRole = role.GetRole(DayViewApplicationStylingRole.DayViewTimeSlotDescriptor);
			}

			if (useRoleAppearanceBefore)
				ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearanceData, ref requestedProps);

			#endregion //AppStyling
			
            // The control's descriptor appearance sits between the two role passes, so the role's
            // resolution order decides whether styling or the control's settings take precedence.
            if ( this.HasTimeSlotDescriptorAppearance && useControlAppearance )
				this.timeSlotDescriptorAppearanceHolder.Appearance.MergeData(ref appearanceData, ref requestedProps);

			#region AppStyling

			if (useRoleAppearanceAfter)
			{
				ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearanceData, ref requestedProps);
			}
			#endregion //AppStyling

			bool office2007 = this.ViewStyleResolved == ViewStyle.Office2007;

			// The scheme is only fetched for the Office2007 view style and is only read under that
			// same condition below.
			Outlook2007ColorScheme scheme = office2007 ? this.CalendarLook.Outlook2007ColorSchemes.DefaultScheme : null;

			AppearancePropFlags flag = AppearancePropFlags.BorderColor;

			//let's apply some defaults
			if ( ( requestedProps & flag ) == flag && !appearanceData.HasPropertyBeenSet( flag ) )
			{
				// Each default is applied only when the property is both still requested and
				// unset, and its flag is then cleared with XOR; the condition guarantees the bit
				// is present, so XOR always clears it here.
				appearanceData.BorderColor = office2007 ? scheme.ControlBorderColor : SystemColors.ControlDark;
				requestedProps ^= flag;
			}

			if ( office2007 )
			{
				flag = AppearancePropFlags.ForeColor;

				//let's apply some defaults
				if ( ( requestedProps & flag ) == flag && !appearanceData.HasPropertyBeenSet( flag ) )
				{
					// In Office2007 the descriptor text uses the scheme's border color, which is
					// set here before the generic ForeColor default further down can apply.
					appearanceData.ForeColor = scheme.ControlBorderColor;
					requestedProps ^= flag;
				}
			}

			// Background image flags are dropped without assigning a value, so the control-level
			// helper below never supplies a background image to the descriptor.
			if ( ( requestedProps & AppearancePropFlags.ImageBackground ) != 0 )
				requestedProps ^= AppearancePropFlags.ImageBackground;

			if ( ( requestedProps & AppearancePropFlags.ImageBackgroundAlpha ) != 0 )
				requestedProps ^= AppearancePropFlags.ImageBackgroundAlpha;


			// Control-wide appearance is merged only after the descriptor-specific layers and the
			// defaults above, so it supplies only what they left requested.
			this.ResolveControlAppearanceHelper(ref appearanceData, ref requestedProps, this.ComponentRole as UltraDayViewRole);

			flag = AppearancePropFlags.BackColorAlpha;

			// Transparency is applied only when neither BackColorAlpha nor BackColor has been
			// supplied by any layer, so a descriptor with no configured back color is drawn
			// transparently even though a back color default is set next.
			if ( ( requestedProps & flag ) == flag && !appearanceData.HasPropertyBeenSet( flag ) &&
				( requestedProps & AppearancePropFlags.BackColor ) == AppearancePropFlags.BackColor &&
				!appearanceData.HasPropertyBeenSet( AppearancePropFlags.BackColor ) )
			{
				appearanceData.BackColorAlpha = Alpha.Transparent;
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.BackColor;

			//let's apply some defaults
			if ( ( requestedProps & flag ) == flag && !appearanceData.HasPropertyBeenSet( flag ) )
			{
                // If reading the control's BackColor throws, SystemColors.Control is used instead,
                // and the flag is cleared either way.
                try
                {
                    appearanceData.BackColor = BackColor;
                }
                catch
                {
                    appearanceData.BackColor = SystemColors.Control;
                }				
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.ForeColor;

			//let's apply some defaults
			if ( ( requestedProps & flag ) == flag && !appearanceData.HasPropertyBeenSet( flag ) )
			{
                // If reading the control's ForeColor throws, SystemColors.ControlText is used
                // instead.
                try
                {
                    appearanceData.ForeColor = ForeColor;
                }
                catch
                {
                    appearanceData.ForeColor = SystemColors.ControlText;
                }
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.FontName;

			if ( ( requestedProps & flag ) == flag && !appearanceData.HasPropertyBeenSet( flag ) )
			{
				// The font defaults come from the TimeSlotDescriptorUIElement LARGE_FONT constants
				// and fill only font properties that no earlier layer set.
				appearanceData.FontData.Name = DayView.TimeSlotDescriptorUIElement.LARGE_FONT_NAME;
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.FontSizeInPoints;

			if ( ( requestedProps & flag ) == flag && !appearanceData.HasPropertyBeenSet( flag ) )
			{
				appearanceData.FontData.SizeInPoints = DayView.TimeSlotDescriptorUIElement.LARGE_FONT_SIZE;
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.FontBold;

			if ( ( requestedProps & flag ) == flag && !appearanceData.HasPropertyBeenSet( flag ) )
			{
				appearanceData.FontData.Bold = DayView.TimeSlotDescriptorUIElement.LARGE_FONT_BOLD;
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.FontItalic;

			if ( ( requestedProps & flag ) == flag && !appearanceData.HasPropertyBeenSet( flag ) )
			{
				appearanceData.FontData.Italic = DayView.TimeSlotDescriptorUIElement.LARGE_FONT_ITALIC;
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.FontStrikeout;

			if ( ( requestedProps & flag ) == flag && !appearanceData.HasPropertyBeenSet( flag ) )
			{
				appearanceData.FontData.Strikeout = DayView.TimeSlotDescriptorUIElement.LARGE_FONT_STRIKEOUT;
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.FontUnderline;

			if ( ( requestedProps & flag ) == flag && !appearanceData.HasPropertyBeenSet( flag ) )
			{
				appearanceData.FontData.Underline = DayView.TimeSlotDescriptorUIElement.LARGE_FONT_UNDERLINE;
				requestedProps ^= flag;
			}
        }
        #endregion // ResolveTimeSlotDescriptorAppearance

        #region ResolveAppointmentAppearance
        /// <summary>
        /// Called to resolve an appointment's resolved appearance.
        /// </summary>
        /// <param name="appointment">The appointment whose resolved appearance is being requested.</param>
        /// <param name="appearance">The <see cref="AppearanceData"/> 
        /// containing the resolved appearance for the appointment.</param>
        /// <param name="requestedProps">The property values that are being requested.</param>
        /// <param name="isClickToAddIndicator">Indicates if the associated object is drawing the click-to-add indicator.</param>
        protected internal override void ResolveAppointmentAppearance( Appointment appointment, ref AppearanceData appearance, ref AppearancePropFlags requestedProps, bool isClickToAddIndicator )
        {
            // Selection styling is applied only when HideSelection is false and the appointment is
            // selected.
            bool isSelected = this.HideSelection == false && appointment.IsSelected;
			this.ResolveAppointmentAppearance( appointment, ref appearance, ref requestedProps, isClickToAddIndicator, isSelected);
		}

		/// <summary>
		/// Resolution order for a timed appointment: edit layers, then selected layers, then the
		/// appointment's own appearance, then normal-state role and the look's
		/// AppointmentAppearance, then defaults and control-level appearance. Because merges fill
		/// only still-requested, unset properties, earlier layers win.
		/// </summary>
		internal void ResolveAppointmentAppearance(Appointment appointment, ref AppearanceData appearance, ref AppearancePropFlags requestedProps, bool isClickToAddIndicator, bool isSelected)
		{
			// if an appointment is being edited so we'll use the appearance for that editor. that 
			// will not use the same object, but will reflect any merging that was done
			bool isInEditMode = this.EditorInfoProvider.IsActivityInEditMode(appointment);

			UltraCalendarLook look = this.CalendarLook;

			#region AppStyling

			// A null role leaves role styling off and control appearance on, matching the defaults
			// below.
			UltraDayViewRole role = this.ComponentRole as UltraDayViewRole;

			// cache these to optimize getting the AppearanceSource
			bool useRoleAppearanceBefore = false;
			bool useRoleAppearanceAfter = false;
			bool useControlAppearance = true;

			Infragistics.Win.AppStyling.UIRole uiRole = null;
			Infragistics.Win.AppStyling.RoleState state = Infragistics.Win.AppStyling.RoleState.Normal;

			if (null != role)
			{
				Infragistics.Win.AppStyling.ResolutionOrderInfo orderInfo = role.GetResolutionOrderInfo();
				useRoleAppearanceBefore = orderInfo.UseStyleBefore;
				useRoleAppearanceAfter = orderInfo.UseStyleAfter;
				useControlAppearance = orderInfo.UseControlInfo;
				uiRole = role.GetRole(ScheduleControlBaseApplicationStylingRole.ScheduleAppointment);
			}
			#endregion //AppStyling


			#region Print APIs (printTimeSlotFontSize)
			// During a print/print preview, override the control's font size so we can
			// avoid text clipping due to scaling
			if (this.IsPrint && this.printTimeSlotFontSize > 0 && 
				(requestedProps & AppearancePropFlags.FontSizeInPoints) != 0)
			{
				// During printing with a positive printTimeSlotFontSize, the font size is fixed
				// first and its flag cleared, so no later layer can change it; for example, a
				// print size of 6 yields 6 points whatever the appearances say.
				appearance.FontData.SizeInPoints = printTimeSlotFontSize;
				requestedProps &= ~AppearancePropFlags.FontSizeInPoints;
			}
			#endregion //Print APIs (printTimeSlotFontSize)

			bool isOffice2007 = this.ViewStyleResolved == ViewStyle.Office2007;

			// apply the defaults since AutoEllipsis is not reinitializing the
			// appearance and bleeds into this checking for the appointment's 
			// text alignment
			if (isOffice2007 &&
				(requestedProps & AppearancePropFlags.TextHAlign) == AppearancePropFlags.TextHAlign &&
				!appearance.HasPropertyBeenSet(AppearancePropFlags.TextHAlign))
			{
				// Because the flag is cleared here, before any layer runs, no role or control
				// appearance can change the horizontal text alignment in Office2007.
				appearance.TextHAlign = HAlign.Left;
				requestedProps &= ~AppearancePropFlags.TextHAlign;
			}

			// The Editing role state and the control's EditAppearance are merged first, so they
			// take precedence over selected and normal appearances while the appointment is
			// edited.
			if (isInEditMode)
			{
				state = Infragistics.Win.AppStyling.RoleState.Editing;
				if (useRoleAppearanceBefore)
					ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);

				if (useControlAppearance && this.HasEditAppearance)
				{
					this.EditAppearance.MergeData(ref appearance, ref requestedProps);
				}

				if (useRoleAppearanceAfter)
					ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);
			}

			if (isSelected)
			{
				// The selected layer uses the look's SelectedAppointmentAppearance between the two
				// selected-state role passes.
				state = Infragistics.Win.AppStyling.RoleState.Selected;
				if (useRoleAppearanceBefore)
					ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);

				if (useControlAppearance && look.HasSelectedAppointmentAppearance)
				{
					look.SelectedAppointmentAppearance.MergeData(ref appearance, ref requestedProps);
				}

				if (useRoleAppearanceAfter)
					ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);
			}

			if (useControlAppearance)
			{
				// The appointment's own appearance is merged only when the role allows control
				// appearance.
				appointment.ResolveAppearance(ref appearance, ref requestedProps);
			}

			// The state is reset to Normal because the edit or selected branches may have changed
			// it.
			state = Infragistics.Win.AppStyling.RoleState.Normal;
			if (useRoleAppearanceBefore)
				ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);

			if (this.CalendarLook.HasAppointmentAppearance)
			{
				if (useControlAppearance && look.HasAppointmentAppearance)
				{
					look.AppointmentAppearance.MergeData(ref appearance, ref requestedProps);
				}
			}

			if (useRoleAppearanceAfter)
				ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);


			AppearancePropFlags flag = 0;

			Outlook2007ColorSchemeCollection schemes = isOffice2007 ? look.Outlook2007ColorSchemes : null;

			// With grouping, the appointment's owner provides its Office2007 color scheme; without
			// grouping, or when the owner is null, the default scheme is used.
			bool useGroupColors = !(this.GroupingStyle == DayViewGroupingStyle.NoGrouping);

			Owner owner = useGroupColors ? appointment.Owner : null;

			Outlook2007ColorScheme scheme = isOffice2007 ? (owner != null ? owner.GetResolvedOutlook2007ColorScheme(schemes) : schemes.DefaultScheme) : null;

			// let's apply some defaults
			flag = AppearancePropFlags.BackColor;

			if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
			{
				// The default back color is the scheme's appointment color in Office2007 and
				// SystemColors.Window otherwise.
				appearance.BackColor = isOffice2007 ? scheme.AppointmentBackColor : SystemColors.Window;
				requestedProps ^= flag;
			}

			if (isOffice2007)
			{
				flag = AppearancePropFlags.BackColor2;

				if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
				{
					appearance.BackColor2 = scheme.AppointmentBackColor2;
					requestedProps ^= flag;
				}
			}

			flag = AppearancePropFlags.BorderColor;

			if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
			{
				// In Office2007 a selected appointment gets a black border, and an unselected one
				// gets the scheme's border color.
				appearance.BorderColor = isOffice2007 ?
					(isSelected ? Color.Black : scheme.AppointmentBorderColor) :
					SystemColors.WindowText;
					requestedProps ^= flag;
			}

			if (isOffice2007)
			{
				flag = AppearancePropFlags.BackGradientStyle;

				if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
				{
					// The Office2007 vertical gradient is dropped while the appointment is in edit
					// mode.
					appearance.BackGradientStyle = !isInEditMode ?
						GradientStyle.Vertical : GradientStyle.None;
					requestedProps ^= flag;
				}
			}

			flag = AppearancePropFlags.TextHAlign;

			if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
			{
				appearance.TextHAlign = HAlign.Left;
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.TextVAlign;

			if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
			{
				if (isOffice2007)
				{
					// In Office2007, text is top-aligned when both location and subject fit
					// vertically and centered otherwise; other styles always use top alignment.
					bool canFitBoth = this.CanLocationAndSubjectFitVertically(appointment);

					appearance.TextVAlign = canFitBoth ? VAlign.Top : VAlign.Middle;
				}
				else
				{
					appearance.TextVAlign = VAlign.Top;
				}

				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.ImageHAlign;

			if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
			{
				appearance.ImageHAlign = HAlign.Left;
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.ImageVAlign;

			if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
			{
				appearance.ImageVAlign = VAlign.Top;
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.ImageBackground;

			if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
			{
				// The background image defaults to none when no layer supplied one.
				appearance.ImageBackground = null;
				requestedProps ^= flag;
			}

			if (isOffice2007)
			{
				flag = AppearancePropFlags.FontBold;

				if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
				{
					appearance.FontData.Bold = DefaultableBoolean.True;
					requestedProps ^= flag;
				}
			}

			flag = AppearancePropFlags.ImageBackgroundAlpha;

			if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
			{
				// the ui element draws and doesn't need to know the alpha level
				requestedProps ^= flag;
			}

			// Control-level appearance is merged after the defaults above, so those defaults take
			// precedence; the font name, size and fore color defaults below apply only if the
			// helper left them requested.
			this.ResolveControlAppearanceHelper(ref appearance, ref requestedProps, this.ComponentRole as UltraDayViewRole);

			flag = AppearancePropFlags.FontName;

			if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
			{
				// Font defaults come from the AppointmentUIElement FONT constants.
				appearance.FontData.Name = DayView.AppointmentUIElement.FONT_NAME;
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.FontSizeInPoints;

			if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
			{
				appearance.FontData.SizeInPoints = DayView.AppointmentUIElement.FONT_SIZE;
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.ForeColor;

			if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
			{
				appearance.ForeColor = SystemColors.WindowText;
				requestedProps ^= flag;
			}

			flag = AppearancePropFlags.TextTrimming;

			if ((requestedProps & flag) == flag && !appearance.HasPropertyBeenSet(flag))
			{
				// Text trimming gets a default only in Office2007; in other styles the flag is
				// left requested.
				if (isOffice2007 )
				{
					appearance.TextTrimming = TextTrimming.EllipsisPathWithLineLimit;
					requestedProps ^= flag;
				}
			}

			// if we're editing, make sure the font will fit in the editor
			if (isInEditMode)
			{
				// When no editor is found, a null element is passed on to EnsureFontFitsInEditor.
				EmbeddableEditorBase editor = this.EditorInfoProvider.GetEditor( appointment );
			
				EmbeddableUIElementBase editElement = editor != null ? editor.ElementBeingEdited : null;

				this.InPlaceApptEditManager.EnsureFontFitsInEditor(ref appearance, editElement);
			}
		}
		#endregion // ResolveAppointmentAppearance

		#region ResolveAllDayEventAppearance

		/// <summary>
		/// Resolves an all-day item's appearance with the edit-mode layer included.
		/// </summary>
		internal void ResolveAllDayEventAppearance( object allDayEvent, ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
            this.ResolveAllDayEventAppearance( allDayEvent, ref appearance, ref requestedProps, true );
        }

        /// <summary>
        /// Resolves an all-day item's appearance with no properties excluded from the defaults.
        /// </summary>
        internal void ResolveAllDayEventAppearance( object allDayEvent, ref AppearanceData appearance, ref AppearancePropFlags requestedProps, bool includeEditAppearance )
		{
			AppearancePropFlags excludedFlags = 0;
			this.ResolveAllDayEventAppearance( allDayEvent, ref appearance, ref requestedProps, includeEditAppearance, ref excludedFlags );
		}

		/// <summary>
		/// Resolves appearance for an all-day item that may be an Appointment or a Holiday; any
		/// other object skips the item-specific layers and receives only the generic defaults at
		/// the end. excludedProps lists properties that are removed from the request before those
		/// defaults run.
		/// </summary>
		internal void ResolveAllDayEventAppearance(object allDayEvent, ref AppearanceData appearance, ref AppearancePropFlags requestedProps, bool includeEditAppearance, ref AppearancePropFlags excludedProps)
		{
			#region AppStyling

			UltraDayViewRole role = this.ComponentRole as UltraDayViewRole;

			// cache these to optimize getting the AppearanceSource
			bool useRoleAppearanceBefore = false;
			bool useRoleAppearanceAfter = false;
			bool useControlAppearance = true;

			if (null != role)
			{
				Infragistics.Win.AppStyling.ResolutionOrderInfo orderInfo = role.GetResolutionOrderInfo();
				useRoleAppearanceBefore = orderInfo.UseStyleBefore;
				useRoleAppearanceAfter = orderInfo.UseStyleAfter;
				useControlAppearance = orderInfo.UseControlInfo;
			}

			Infragistics.Win.AppStyling.UIRole uiRole = null;
			Infragistics.Win.AppStyling.RoleState state = Infragistics.Win.AppStyling.RoleState.Normal;
			#endregion //AppStyling
            
			UltraCalendarLook look = this.CalendarLook;
			ViewStyle viewStyle = this.ViewStyleResolved;

			IEmbeddableEditorOwner owner = this as IEmbeddableEditorOwner;

			Appointment appt = allDayEvent as Appointment;
            Holiday hd       = allDayEvent as Holiday;               

			// Selection is read from whichever of the two types the item turns out to be.
			bool isSelected = (appt != null && appt.IsSelected) || (hd != null && hd.IsSelected);			

			// Only appointments can be in edit mode; the check goes through this control's
			// IEmbeddableEditorOwner implementation.
			bool beingEdited = appt != null && owner.IsActivityInEditMode(appt);

			if (appt != null)
			{
				#region Appointment

				#region AppStyling

				// All-day appointments use the ScheduleAllDayEvent role rather than the timed
				// ScheduleAppointment role.
				uiRole = role.GetRole(ScheduleControlBaseApplicationStylingRole.ScheduleAllDayEvent);
				#endregion //AppStyling

				// With includeEditAppearance false the edit layer is skipped even while editing,
				// but beingEdited still affects the selected back color and the Office2007
				// gradient below.
				if (true == includeEditAppearance)
				{
					#region Edit Mode

					if (beingEdited)
					{
						if ((requestedProps & AppearancePropFlags.TextHAlign) == AppearancePropFlags.TextHAlign)
						{
							// While edited, text is forced to left and middle alignment before any
							// layer runs, so no appearance can override it.
							appearance.TextHAlign = HAlign.Left;
							requestedProps ^= AppearancePropFlags.TextHAlign;
						}

						if ((requestedProps & AppearancePropFlags.TextVAlign) == AppearancePropFlags.TextVAlign)
						{
							appearance.TextVAlign = VAlign.Middle;
							requestedProps ^= AppearancePropFlags.TextVAlign;
						}

						state = Infragistics.Win.AppStyling.RoleState.Editing;
						if (useRoleAppearanceBefore)
							ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);

						if (useControlAppearance && this.HasEditAppearance)
						{
							this.EditAppearance.MergeData(ref appearance, ref requestedProps);
						}

						if (useRoleAppearanceAfter)
							ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);
					}
					#endregion //Edit Mode
				}

				if (isSelected)
				{
					#region Selected
					state = Infragistics.Win.AppStyling.RoleState.Selected;
					if (useRoleAppearanceBefore)
						ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);

					if (useControlAppearance && look.HasSelectedAppointmentAppearance)
					{
						look.SelectedAppointmentAppearance.MergeData(ref appearance, ref requestedProps);
					}

					if (useRoleAppearanceAfter)
						ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);

					// The selected back color fallback is SystemColors.Window while editing;
					// otherwise it is SystemColors.Control in Office2003 or VisualStudio2005 and
					// White in other styles.
					if ((requestedProps & AppearancePropFlags.BackColor) != 0 &&
						!appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor))
					{
						if ( !beingEdited )
						{
							if ( viewStyle == ViewStyle.Office2003 || viewStyle == ViewStyle.VisualStudio2005 )
								appearance.BackColor = SystemColors.Control;
							else
								appearance.BackColor = Color.White;
						}
						else
						{
							appearance.BackColor = SystemColors.Window;
						}

						requestedProps ^= AppearancePropFlags.BackColor;
					}
					#endregion //Selected
				}

				// The appointment's own appearance comes after the selected layers, then the
				// look's AllDayEventAppearance, so all-day settings take precedence over the
				// look's general AppointmentAppearance merged later.
				if (useControlAppearance && appt.HasAppearance)
				{
					appt.ResolveAppearance(ref appearance, ref requestedProps);
				}

				if (useControlAppearance && look.HasAllDayEventAppearance)
				{
					look.AllDayEventAppearance.MergeData(ref appearance, ref requestedProps);
				}

				state = Infragistics.Win.AppStyling.RoleState.Normal;
				if (useRoleAppearanceBefore)
					ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);

				if (useControlAppearance && look.HasAppointmentAppearance)
				{
					look.AppointmentAppearance.MergeData(ref appearance, ref requestedProps);
				}
				if (useRoleAppearanceAfter)
					ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);

				#endregion //Appointment
			}
			else if (hd != null)
			{
				#region Holiday

				#region AppStyling

				// Holidays use the ScheduleHoliday role and the look's holiday appearances instead
				// of the appointment ones.
				uiRole = role.GetRole(ScheduleControlBaseApplicationStylingRole.ScheduleHoliday);
				#endregion //AppStyling

				if (isSelected)
				{
					#region Selected
					// Don't use the selected appointment appearance when Holiday is selected.
					// Use the selected holiday appearance instead.
					// 
					state = Infragistics.Win.AppStyling.RoleState.Selected;
					if (useRoleAppearanceBefore)
						ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);

					if (useControlAppearance && CalendarLook.HasSelectedHolidayAppearance)
					{
						look.SelectedHolidayAppearance.MergeData(ref appearance, ref requestedProps);
					}

					if (useRoleAppearanceAfter)
						ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);
						
					// A selected holiday's fallback back color follows the same view-style rule as
					// a selected appointment that is not being edited.
					if ((requestedProps & AppearancePropFlags.BackColor) != 0 &&
						!appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor))
					{
						if (viewStyle == ViewStyle.Office2003 || viewStyle == ViewStyle.VisualStudio2005)
							appearance.BackColor = SystemColors.Control;
						else
							appearance.BackColor = Color.White;

						requestedProps ^= AppearancePropFlags.BackColor;
					}
					#endregion //Selected
				}

				// The holiday's own appearance is merged before the look's HolidayAppearance, so
				// per-holiday settings win.
				if (useControlAppearance && hd.HasAppearance)
				{
					hd.Appearance.MergeData(ref appearance, ref requestedProps);
				}

				state = Infragistics.Win.AppStyling.RoleState.Normal;
				if (useRoleAppearanceBefore)
					ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);

				if (useControlAppearance && look.HasHolidayAppearance)
				{
					look.HolidayAppearance.MergeData(ref appearance, ref requestedProps);
				}
				if (useRoleAppearanceAfter)
					ApplicationStylingUtilities.ResolveAppearance(uiRole, state, ref appearance, ref requestedProps);
				#endregion //Holiday
			}

			// Excluded properties are removed after the item-specific layers but before all
			// defaults, so they receive no default value from this method.
			requestedProps &= ~excludedProps;
			// appData is a scratch appearance whose values are merged in stages; each merge fills
			// only properties still requested and unset.
			AppearanceData appData = new AppearanceData();

			bool isOffice2007 = this.ViewStyleResolved == ViewStyle.Office2007;

			if (isOffice2007)
			{
				// In Office2007, appointments in a grouped view take their owner's color scheme;
				// holidays and ungrouped appointments use the default scheme.
				Owner itemOwner = appt != null && this.GroupingStyle != DayViewGroupingStyle.NoGrouping ? appt.Owner : null;

				Outlook2007ColorSchemeCollection schemes = look.Outlook2007ColorSchemes;

				Outlook2007ColorScheme scheme = itemOwner != null ?
					itemOwner.GetResolvedOutlook2007ColorScheme(schemes) : schemes.DefaultScheme;

				if (appt != null)
				{
					appData.BackColor = scheme.AppointmentBackColor;
					appData.BackColor2 = scheme.AppointmentBackColor2;
					appData.BorderColor = isSelected ? Color.Black : scheme.AppointmentBorderColor;
				}
				else
				{
					appData.BackColor = scheme.HolidayBackColor;
					appData.BackColor2 = scheme.HolidayBackColor2;
					appData.BorderColor = isSelected ? Color.Black : scheme.HolidayBorderColor;
				}

				// The Office2007 gradient is turned off while the item is being edited or when
				// high contrast is on.
				appData.BackGradientStyle = beingEdited || Utilities.IsHighContrast ?				
					GradientStyle.None : GradientStyle.Vertical;
				appData.FontData.Bold = DefaultableBoolean.True;

				// Office2007 values are merged before the generic defaults below, so they take
				// precedence.
				AppearanceData.Merge(ref appearance, ref appData, ref requestedProps);
			}

			if ( viewStyle == ViewStyle.Office2003 || viewStyle == ViewStyle.VisualStudio2005 )
				appData.BackColor = Color.White;
			else
				// in other view styles the backcolor is visible so this needs to be control
				appData.BackColor = SystemColors.Control;

			// above is required for office 2003 since there's a clipregion of a particular color
			appData.BorderColor = SystemColors.WindowFrame;
			// All-day items default to centered text, unlike the left alignment used for timed
			// appointments.
			appData.TextHAlign = HAlign.Center;
			appData.TextVAlign = VAlign.Middle;
			appData.ImageHAlign = HAlign.Left;
			appData.ImageVAlign = VAlign.Top;

			// These defaults are merged before the control-level helper, so they take precedence
			// over control-wide appearance.
			AppearanceData.Merge(ref appearance, ref appData, ref requestedProps);

			// Control-wide appearance then supplies whatever is still requested, ahead of the
			// final font, fore color and alpha defaults.
			ResolveControlAppearanceHelper(ref appearance, ref requestedProps, role);

			// appData still holds the values merged earlier, but those flags are already cleared,
			// so only properties still requested are filled by this last merge.
			appData.ForeColor = SystemColors.WindowText;
			appData.FontData.Name = DayView.AllDayEventUIElement.FONT_NAME;
			appData.FontData.SizeInPoints = DayView.AllDayEventUIElement.FONT_SIZE;
			appData.BackColorAlpha = Alpha.Opaque;
			appData.ForegroundAlpha = Alpha.Opaque;

			// make sure it doesn't behave weird for the images/text
			AppearanceData.Merge(ref appearance, ref appData, ref requestedProps);
		}

        /// <summary>
        /// Resolves the all-day events area appearance by forwarding to the four-argument overload
        /// with false and true.
        /// </summary>
        internal void ResolveAllDayEventAreaAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
        {
            this.ResolveAllDayEventAreaAppearance( ref appearance, ref requestedProps, false, true );
        }
		#endregion // ResolveAllDayEventAppearance

		#endregion Methods for Internal Classes - for example, UltraCalendarAskedEventArgs	

		#endregion Protected/Internal Methods    

	}
	#endregion UltraDayView Class
}
