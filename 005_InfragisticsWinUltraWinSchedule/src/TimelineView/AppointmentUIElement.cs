using System;
using System.Drawing;
using System.Text;
using Infragistics.Win;
using Infragistics.Win.UltraWinTabControl;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinSchedule.Timeline;
using Infragistics.Win.UltraWinSchedule.Timeline.ComponentRoles;
using Infragistics.Win.UIActionNotification;
using Infragistics.Win.UltraWinSchedule.TimelineView.UIActionNotification;

namespace Infragistics.Win.UltraWinSchedule.TimelineView
{
	#region AppointmentUIElement Class

	/// <summary>
	/// A UIElement object that represents an appointment in the Timeline View control.
	/// </summary>
	public class AppointmentUIElement : ActivityUIElementBase, IToolTipItem
	{
		#region Member Variables

		/// <summary>
		/// Horizontal pixel insets for the top color bar, set through ApplyColorBarOffsets. They
		/// apply only when activities align with the primary interval, and only on an edge whose
		/// time is visible.
		/// </summary>
		private int colorBarStartOffset;
		private int colorBarEndOffset;
		#endregion Member Variables

		#region Constructor
		/// <summary>
		/// Initializes a new instance of <see cref="AppointmentUIElement"/>.
		/// </summary>
		/// <param name="parent">The parent UIElement.</param>
		/// <param name="appointment">The appointment for which to create the object.</param>
		/// <param name="startTimeVisible">Whether to display the start time of the appointment.</param>
		/// <param name="endTimeVisible">Whether to display the end time of the appointment.</param>
		public AppointmentUIElement(ActivityAreaUIElement parent, Appointment appointment, bool startTimeVisible, bool endTimeVisible): 
			base(parent, appointment, startTimeVisible, endTimeVisible)
		{
			// Initialize is virtual, so this call runs the override before any constructor body in
			// a derived class has run.
			this.Initialize(appointment, startTimeVisible, endTimeVisible);
		}
		#endregion Constructor

		#region Base class overrides

		#region Initialize
		/// <summary>
		/// Initializes the instance of the object.
		/// </summary>
		/// <param name="activity">The feature this object represents.</param>
		/// <param name="startTimeVisible">Whether to display the start time of the feature.</param>
		/// <param name="endTimeVisible">Whether to display the end time of the feature.</param>
		public override void Initialize(ActivityBase activity, bool startTimeVisible, bool endTimeVisible)
		{
			// Register this element as its own tooltip provider before base initialization, so
			// IToolTipItem.GetToolTipInfo below supplies the tooltip text.
			this.ToolTipItem = this;

			base.Initialize(activity, startTimeVisible, endTimeVisible);
		}
		#endregion Initialize

		#endregion Base class overrides

		#region Public Properties

		#region Appointment
		/// <summary>
		/// Returns the appointment.
		/// </summary>
		public Appointment Appointment
		{
			get
			{
				return this.PrimaryContext as Appointment;
			}
		}
		#endregion Appointment

		#region IsSelected

		/// <summary>
		/// Overridden. Returns whether the feature is currently selected.
		/// </summary>
		public override bool IsSelected
		{
			get
			{
				return this.Appointment.Selected;
			}
		}
		#endregion IsSelected

		#region SelectableItem
		/// <summary>
		/// Returns the selectable item that this element represents.
		/// </summary>
		public override Infragistics.Shared.ISelectableItem SelectableItem
		{
			get
			{
				return this.Appointment;
			}
		}
		#endregion SelectableItem

		#region RoleState

		/// <summary>
		/// Resolved styling state for the appointment. Returns Normal when either the appointment
		/// or the control is missing. It adds InEditModeHasFocus while the embeddable editor is
		/// editing this appointment.
		/// </summary>
		internal AppStyling.RoleState RoleState
		{
			get
			{
				// When checking the event, if it's null return normal
				UltraTimelineView control = this.TimelineView;
				Appointment appointment = this.Appointment;
				if (appointment == null || control == null)
					return AppStyling.RoleState.Normal;

				AppStyling.RoleState state = appointment.RoleState;

				EmbeddableEditorManager editorManager = control.EmbeddableEditorManager;

				bool isInEditMode = editorManager.IsInEditMode(appointment);

				if (isInEditMode)
					state |= AppStyling.RoleState.InEditModeHasFocus;

				return state;
			}
		}

		#endregion RoleState 

		#region Role
		/// <summary>
		/// Returns the application styling role of this element.
		/// </summary>
		public override AppStyling.UIRole UIRole
		{
			get
			{
				Appointment appointment = this.Appointment;
				UltraTimelineView control = this.Control as UltraTimelineView;

				if (control != null && appointment != null)
				{
					UltraTimelineViewRole timelineViewRole = control.ComponentRole as UltraTimelineViewRole;
					// All-day appointments resolve through their own styling role, so they can be
					// styled apart from timed appointments.
					ScheduleControlBaseApplicationStylingRole appointmentRole = appointment.AllDayEvent
						? ScheduleControlBaseApplicationStylingRole.ScheduleAppointmentAllDay
						: ScheduleControlBaseApplicationStylingRole.ScheduleAppointment;
	
					// Without a timeline view component role no styling role applies, so null is
					// returned, as in the no-control case.
					if (timelineViewRole == null)
						return null;

					return timelineViewRole.GetRole(appointmentRole);
				}

				return null;
			}
		}
		#endregion Role 

		#region EmbeddableElement

		/// <summary>
		/// Overrides - Exposes the embeddable editor's ui element that is associated with this timeline view appointment element.
		/// </summary>
		public EmbeddableUIElementBase EmbeddableElement
		{
			get
			{
				UltraTimelineView control = this.TimelineView;
				EmbeddableEditorBase appointmentEditor = control != null  ? control.AppointmentEditorResolved : null;
				// Finds the editor's element by the element type the editor reports. It is null
				// when no control or no resolved editor is present, or when the editor element has
				// not been positioned yet.
				return appointmentEditor != null ? this.GetDescendant(appointmentEditor.GetEmbeddableElementType()) as EmbeddableUIElementBase : null;
			}
		}

		/// <summary>
		/// Returns this element if one of the contexts is the same appointment, otherwise searches the descendants.
		/// </summary>
		/// <param name="type">Type of the element to find.</param>
		/// <param name="contexts">Contexts that the element must match.</param>
		/// <returns>The matching element or null.</returns>
		public override Infragistics.Win.UIElement GetDescendant(System.Type type, object[] contexts)
		{
			// A null type or this element's own type may match this element directly. Any other
			// type goes straight to the base descendant search.
			if (type == null || type == typeof(AppointmentUIElement))
			{
				if (contexts != null)
				{
					Appointment thisAppt = this.Appointment;

					foreach (object context in contexts)
					{
						Appointment otherAppt = context as Appointment;

						// A context matches when it is the same instance or when IsSameAppointment
						// says it is the same appointment, so a different object for the same
						// appointment still finds this element.
						if (otherAppt != null
							&& (object.ReferenceEquals(thisAppt, otherAppt) || thisAppt.IsSameAppointment(otherAppt)))
							return this;
					}
				}
			}


			return base.GetDescendant(type, contexts);
		}

		#endregion //EmbeddableElement

		#endregion Public Properties

		#region Internal methods

		#region DrawBackColor

		/// <summary>
		/// Overrriden. Draws the back color for this element.
		/// </summary>
		/// <param name="drawParams">Structure containing parameters to draw this element.</param>
		protected override void DrawBackColor(ref UIElementDrawParams drawParams)
		{
			// Fill the background with the appointment color.
			//
			base.DrawBackColor(ref drawParams);
			UltraTimelineView tl = this.TimelineView;
			ViewStyle viewStyle =  tl.ViewStyleResolved;
			AppointmentDisplaySettings displaySettings = tl.AppointmentDisplaySettings;
			// The bar is drawn only for the ShowOnTop indicator mode, after the base back color,
			// so it sits over the fill.
			if (displaySettings != null &&  displaySettings.BarColorIndicatorVisibility == TimelineViewBarColorIndicatorVisibility.ShowOnTop)
			{
				Appointment appointment = this.Appointment;
				bool isApptInEditMode = tl.EmbeddableEditorManager.IsInEditMode(appointment);
				// No bar is drawn while the appointment is in edit mode, so it does not cover the
				// editor.
				if (appointment != null && !isApptInEditMode)
				{			
					System.Drawing.Color barColor = appointment.GetResolvedBarColor(viewStyle);
					// A fully transparent bar color (alpha 0) skips the fill altogether.
					if (barColor.A > 0)
					{
						Rectangle rect = this.Rect;
						Rectangle rectInsideBorders = this.RectInsideBorders;

						int deltaTop = rectInsideBorders.Top - rect.Top;
						int barIndicatorHeight = displaySettings.BarColorIndicatorHeightResolved;
						// The bar height is measured from the outer rect top, so the top border
						// thickness is added. For example, a 1 pixel border and a 4 pixel
						// indicator give a 5 pixel fill.
						barIndicatorHeight += deltaTop;
						rect.Height = barIndicatorHeight;

						if (tl.AlignActivityWithPrimaryIntervalResolved)
						{
							// Insets apply only on edges whose time is visible; a clipped edge
							// runs the bar to the element's edge. For example, with Rect.X = 100,
							// Width = 80 and offsets 10 and 5, the bar spans X = 110 with width
							// 65.
							if (this.StartTimeVisible && colorBarStartOffset > 0)
							{
								rect.X += colorBarStartOffset;
								rect.Width -= colorBarStartOffset;
							}
							if (this.EndTimeVisible && colorBarEndOffset > 0)
							{
								rect.Width -= colorBarEndOffset;
							}
						}

						using (System.Drawing.SolidBrush b = new System.Drawing.SolidBrush(barColor))
							drawParams.Graphics.FillRectangle(b, rect);
					}
				}
			}
		}

		/// <summary>
		/// Stores the bar insets read by DrawBackColor. Positive values take effect only; zero or
		/// negative values leave the bar full width.
		/// </summary>
		internal void ApplyColorBarOffsets(int start, int end)
		{ 
			this.colorBarStartOffset = start;
			this.colorBarEndOffset = end;
		}

		internal void GetColorBarOffsets(out int start, out int end)
		{ 
			start = this.colorBarStartOffset;
			end = this.colorBarEndOffset;
		}

		#endregion DrawBackColor

		#region PositionChildElements

		/// <summary>
		/// Overrriden virtual positioning function.
		/// </summary>
		/// <param name="control">The control to position child elements for.</param>
		/// <param name="metrics">Metrics object created by calling 
		/// <see cref="TimelineViewControlUI.GetTimelineViewMetrics"/> method.</param>
		/// <param name="oldElements">Old child element collection.</param>
		/// <param name="rectInsideBorders">Rectangle where to position this element</param>
		internal override void PositionChildElements(
			UltraTimelineView control,
			TimelineViewMetrics metrics,
			UIElementsCollection oldElements,
			Rectangle rectInsideBorders)
		{
			Appointment appointment = this.Appointment;

			// Edit mode changes the child layout, so it is passed to the element info and the
			// positioning helper.
			bool isApptInEditMode = control.EmbeddableEditorManager.IsInEditMode(appointment);

			bool startTimeVisible = this.StartTimeVisible,
				endTimeVisible   = this.EndTimeVisible;

			AppearanceData appearance = new AppearanceData();
			// Only measurement and font properties are resolved, which is what the layout needs,
			// rather than the full appearance.
			AppearancePropFlags requestedProps =
				TimelineMetricsBase.MeasurementProps | AppearancePropFlags.FontData;
			this.InitAppearance(ref appearance, ref requestedProps);

			AppointmentElementInfo elementInfo = new AppointmentElementInfo(control,
				appointment, rectInsideBorders, startTimeVisible, endTimeVisible, isApptInEditMode,
				ref appearance);

			// Position appointment and its child elements.
			//
			ElementUtilities.AppointmentElementPositioningHelper(
				control,
				oldElements,
				this,
				startTimeVisible,
				endTimeVisible,
				control.AppointmentEditorResolved,
				control.EmbeddableEditorOwner,
				elementInfo,
				ref appearance);
		}
		#endregion //PositionChildElements

		#region InitAppearance

		/// <summary>
		/// Initializes the appearance object for this element.
		/// </summary>
		/// <param name="appearance">The AppearanceData object to initialize with property 
		/// values that this element currently resolves.</param>
		/// <param name="requestedProps">Flags specifying which appearance properties should be resolved.</param>
		protected override void InitAppearance(ref AppearanceData appearance,
			ref AppearancePropFlags requestedProps)
		{
			UltraTimelineView control = this.TimelineView;
			CalendarInfo calInfo      = control.CalendarInfo;
			Appointment appt          = this.Appointment;

			// The role state carries the edit-mode flag, so appearance resolution can tell an
			// appointment being edited from one that is not.
			AppStyling.RoleState roleState = this.RoleState;

			control.AppearanceManager.ResolveAppointmentAppearance(appt, roleState, ref appearance,
				ref requestedProps, AppointmentAppearanceResolutionContext.Subject);
		}
		#endregion InitAppearance

		#region OnDoubleClick

		/// <summary>
		/// Method for processing mouse left button double click.
		/// </summary>
		/// <param name="adjustableArea">Whether the action took place in adjustable area.</param>
		protected override void OnDoubleClick(bool adjustableArea)
		{
			// Double clicks on a resize border are not raised as activity double clicks. The base
			// handler runs in both cases.
			if (!adjustableArea)
			{
				UltraTimelineView control = this.TimelineView;
				IEmbeddableEditorOwner owner = control != null ? control : null;
				Appointment appt = this.Appointment;
				if (owner != null && appt != null)
				{
					owner.OnActivityDoubleClick(this.Appointment);
				}
			}

			base.OnDoubleClick(adjustableArea);
		}
		#endregion OnDoubleClick

		#region HitTest

		/// <summary>
		/// Determines if the specified point intersects this element.
		/// </summary>
		/// <param name="point">Point to test.</param>
		/// <returns>Instance of the hit test area which was hit.</returns>
		public AppointmentHitTestArea HitTest(Point point)
		{
			UIElement retElement = null;
			return this.HitTest(point, out retElement);
		}

		/// <summary>
		/// Returns None outside this element. Inside, it returns the area of the deepest child that
		/// carries a hit-test context, or Appointment by default. elementAtPoint becomes the
		/// nearest indicator or text ancestor if there is one, or else this element.
		/// </summary>
		internal AppointmentHitTestArea HitTest(Point point, out UIElement elementAtPoint)
		{
			elementAtPoint = null;

			if (!this.Rect.Contains(point))
				return AppointmentHitTestArea.None;

			elementAtPoint = this;

			// Check if it hit a child element that has its own HitTestArea.
			UIElement elem            = this.ElementFromPoint(point);
			// The area is read from the innermost element before the loop below walks up to its
			// parents.
			object context            = elem != null ? elem.GetContext(typeof(AppointmentHitTestArea)) : null;

			while (elem != null)
			{
				elem = elem.Parent;

				if (elem is AppointmentIndicatorUIElementBase || elem is AppointmentTextUIElementBase)
				{
					elementAtPoint = elem;
					break;
				}
			}

			return (context != null && context is AppointmentHitTestArea)
				? (AppointmentHitTestArea)context
				: AppointmentHitTestArea.Appointment;
		}
		#endregion HitTest

		#region GetToolTipInfo

		// Implemented following interface to provide tooltips.
		// 
		#region IToolTipItem.GetToolTipInfo

		Infragistics.Win.ToolTipInfo IToolTipItem.GetToolTipInfo(Point mousePosition, UIElement element, UIElement previousToolTipElement, ToolTipInfo toolTipInfoDefault)
		{
			Appointment appt = this.Appointment;
			// Points on a resize border get no tooltip text here; toolTipInfoDefault is returned
			// unchanged.
			if (appt != null && !this.PointInAdjustableArea(mousePosition))
			{
				UltraTimelineView tl = this.Control as UltraTimelineView;

				AppointmentDisplaySettings ds = tl.AppointmentDisplaySettings;

				string toolTip = string.Empty;

				// Check to see if the activity isn't drawn completely. If so, display tool tip.
				// 

				string location = appt.Location;
				bool hasLocation = !string.IsNullOrEmpty(location);

				// mousePosition is in screen coordinates, and HitTest compares against element
				// rects, which are in control client coordinates.
				Point point = tl.PointToClient(mousePosition);
				TimelineViewActivityToolTipVisibility toolTipVisibility = tl.AppointmentToolTipVisibilityResolved;
				bool showDefaultToolTip = false;

				switch (toolTipVisibility)
				{
					case TimelineViewActivityToolTipVisibility.OnlyWhenNeeded:
					case TimelineViewActivityToolTipVisibility.Always:

						bool isAlwaysToolTipVisibility = toolTipVisibility == TimelineViewActivityToolTipVisibility.Always;


						// Only concerned with showing tool tip when mouse is over this appointment. However
						// even if mouse is not over this appointment, we still need to check if we need to
						// show tooltip because of indicator, location etc... because GetToolTipInfo method
						// gets called when the mouse is over the element's surrounding area and not
						// necessarily over this appointment.
						AppointmentHitTestArea hitTest = this.HitTest(point);
						switch (hitTest)
						{
							case AppointmentHitTestArea.DateTimeContinuationIndicatorFrom:
								toolTip = DateTimeContinuationUIElement.ToString(appt, true);
								break;

							case AppointmentHitTestArea.DateTimeContinuationIndicatorTo:
								toolTip = DateTimeContinuationUIElement.ToString(appt, false);
								break;

							case AppointmentHitTestArea.Reminder:
								// Reminder and recurrence indicators show their own text only in
								// Always mode. In OnlyWhenNeeded mode they show no tooltip.
								toolTip = isAlwaysToolTipVisibility && appt.GetHasReminder(true ) ? appt.Reminder.ToString( ) : string.Empty;
								break;
							case AppointmentHitTestArea.Recurrence:
								toolTip = isAlwaysToolTipVisibility && appt.RecurringAppointmentRoot != null && appt.RecurringAppointmentRoot.Recurrence != null
									? appt.RecurringAppointmentRoot.Recurrence.Description : string.Empty;
								break;

							case AppointmentHitTestArea.Location:
								{
									// In Always mode, clipped location text shows the location.
									// Fully visible location text falls back to the default
									// tooltip. OnlyWhenNeeded mode shows nothing over the
									// location.
									if (hasLocation)
									{
										if (isAlwaysToolTipVisibility)
										{
											AppointmentLocationUIElement locationElement = this.GetDescendant(typeof(AppointmentLocationUIElement)) as AppointmentLocationUIElement;

											if (locationElement != null && !locationElement.IsTextFullyVisible)
												toolTip = appt.Location;
											else
												showDefaultToolTip = true;
										}
									}
								}
								break;
							default:
								// Always mode forces the default tooltip. Otherwise the checks
								// below look, in order, for missing time elements, a clipped
								// subject, a clipped location, a clipped start or end, and
								// indicators that are not shown. The first one found stops the
								// rest.
								showDefaultToolTip = isAlwaysToolTipVisibility;
								if (!showDefaultToolTip)
								{
									// Show tool tip if not all day event and start and end date time
									// are not fully visible and display visibility mode is set to start
									// end or both.
									// 
									if (appt.IsAllDayEvent == DefaultableBoolean.False)
									{
										if (ds.TimeVisibility == TimelineViewAppointmentTimeVisibility.StartDateTime ||
											ds.TimeVisibility == TimelineViewAppointmentTimeVisibility.BothSeparate)
										{
											// A missing time element for the configured position
											// means the time could not be displayed, which counts
											// as clipped content.
											if (null == this.GetDescendant(typeof(AppointmentTimeUIElement), AppointmentHitTestArea.Start))
											{
												showDefaultToolTip = true;
											}
										}

										if (!showDefaultToolTip &&
											(ds.TimeVisibility == TimelineViewAppointmentTimeVisibility.EndDateTime ||
											ds.TimeVisibility == TimelineViewAppointmentTimeVisibility.BothSeparate))
										{
											if (null == this.GetDescendant(typeof(AppointmentTimeUIElement), AppointmentHitTestArea.End))
											{
												showDefaultToolTip = true;
											}
										}

										if (!showDefaultToolTip &&
											(ds.TimeVisibility == TimelineViewAppointmentTimeVisibility.BothOnLeft
											|| ds.TimeVisibility == TimelineViewAppointmentTimeVisibility.BothOnRight))
										{
											if (null == this.GetDescendant(typeof(AppointmentTimeUIElement), AppointmentHitTestArea.StartAndEnd))
											{
												showDefaultToolTip = true;
											}
										}
									}

									if (!(showDefaultToolTip))
									{
										// Now check to see whether subject is hidden
										// 
										if (ds.DisplaySubjectResolved)
										{
											EmbeddableEditorBase eb = tl.AppointmentEditorResolved;
											EmbeddableUIElementBase eu = this.GetDescendant(eb.GetEmbeddableElementType()) as EmbeddableUIElementBase;
											// A missing editor element also counts as hidden
											// subject text.
											if (eu == null || !eu.IsDataFullyVisible)
												showDefaultToolTip = true;
										}
									}

									if (!(showDefaultToolTip))
									{
										// Now check whether location is not partially visible
										// 
										if ((hasLocation && ds.DisplayLocationResolved))
										{
											AppointmentLocationUIElement locationElement = this.GetDescendant(typeof(AppointmentLocationUIElement)) as AppointmentLocationUIElement;
											if (locationElement != null && !locationElement.IsTextFullyVisible)
												showDefaultToolTip = true;
										}
									}

									if (!(showDefaultToolTip))
									{
										// If the start or end time is not visible, show the tooltip
										if (!this.StartTimeVisible || !this.EndTimeVisible)
											showDefaultToolTip = true;
										else
										{
											// Now check whether indicators are visible
											// 
											if (ds.ReminderIndicatorVisibility != DefaultableBoolean.Default &&
												appt.GetHasReminder(true) &&
												null == this.GetDescendant(typeof(AppointmentTimeUIElement), AppointmentHitTestArea.Reminder))
											{
												// A reminder or recurrence indicator that is enabled
												// but has no element gets its own text instead of
												// the default tooltip, because the text is already
												// non-empty when the default is built.
												toolTip = appt.Reminder.ToString( );
												showDefaultToolTip = true;
											}
											else if (ds.RecurrenceIndicatorVisibility != DefaultableBoolean.Default &&
												appt.RecurringAppointmentRoot != null && appt.RecurringAppointmentRoot.Recurrence != null &&
												null == this.GetDescendant(typeof(AppointmentTimeUIElement), AppointmentHitTestArea.Recurrence))
											{
												toolTip = appt.RecurringAppointmentRoot.Recurrence.ToString( );
												showDefaultToolTip = true;
											}
										}
									}
								}
								break;
						}
						
						// Indicator-specific text set above takes priority. The default is built
						// only when no text exists yet.
						if (showDefaultToolTip && string.IsNullOrEmpty(toolTip))
						{
							// Default tooltip is starting date time, subject and location
							// 
							StringBuilder defaultToolTip = new StringBuilder();
							defaultToolTip.AppendLine(GetFormattedDateTimeRange(appt));
							defaultToolTip.AppendLine(appt.Subject);

							if (hasLocation)
								defaultToolTip.Append(string.Format("({0})", location));

							toolTip = defaultToolTip.ToString();
						}
						break;

					case TimelineViewActivityToolTipVisibility.Never:
					default:
						break;
				}

				// This runs for every visibility mode. With Never, or when no rule applied, the
				// text passed in is empty.
				UltraTimelineView.ConfigureToolTipInfo(tl, ref toolTipInfoDefault, toolTip);
			}
			
			return toolTipInfoDefault;
		}
		#endregion // IToolTipItem.GetToolTipInfo

		#endregion GetToolTipInfo
		
		#region Adjustable

		/// <summary>
		/// Overrides. Returns whether the UIElement is adjustable
		/// </summary>
		public override bool Adjustable
		{
			get
			{
				UltraTimelineView tv = this.TimelineView;

				// Resizing needs both the control-level permission and an appointment that is not
				// locked.
				if (tv == null || !tv.AllowAppointmentResize)
					return false;

				Appointment appt = this.Appointment;

				return appt != null && !appt.LockedResolved;
			}
		}
		#endregion Adjustable	
	
		#region OnElementAdjustmentStart
		/// <summary>
		/// Overriden. Called to begin adjusting the UIElement.
		/// </summary>
		/// <param name="isUpDownAdjustment">True if this is an up/down adjustment</param>
		/// <param name="initialUpDownAdjustmentPointInBottomBorder">If this is an up/down adjustment, this value will be 
		/// true if the initial up/down adjustment point is in the bottom border that
		/// has been positioned relative to this element.</param>
		/// <param name="isLeftRightAdjustment">True if this is a left/right adjustment</param>
		/// <param name="initialLeftRightAdjustmentPointInRightBorder">If this is a left/right adjustment, this value will 
		/// be true if the initial left/right adjustment point is in the right border that
		/// has been positioned relative to this element.</param>
		protected override void OnElementAdjustmentStart(
			bool isUpDownAdjustment, 
			bool initialUpDownAdjustmentPointInBottomBorder,
			bool isLeftRightAdjustment, 
			bool initialLeftRightAdjustmentPointInRightBorder)
		{
			Appointment appt = this.Appointment;

			if (appt == null)
				return;

			UltraTimelineView tl = this.TimelineView;
			AppointmentResizingManager manager = tl != null ? tl.AppointmentResizingManager : null;

			// Which border was grabbed decides the edge being moved: the right border moves the
			// end time and the left border moves the start time.
			AppointmentResizeType resizeType = initialLeftRightAdjustmentPointInRightBorder
				? AppointmentResizeType.AdjustEndDateTime
				: AppointmentResizeType.AdjustStartDateTime;

			DateTime dateTime = initialLeftRightAdjustmentPointInRightBorder
				? appt.EndDateTime
				: appt.StartDateTime;

			if (manager != null && manager.StartResize(this, dateTime, resizeType))
			{
				bool result = manager.AppointmentResizingHelper(
					this,
					TimelineViewAdjustableElementResizingPhase.Beginning,
					UIAction.MouseDown,
					dateTime);

				// If the helper rejects the beginning phase, the resize is cancelled at once, so
				// no half-started resize stays active.
				if (!result)
					manager.EndResize(true);
			}
		}
		#endregion OnElementAdjustmentStart		
	
		#region OnElementAdjusted

		/// <summary>
		/// Overriden. Called when the UIElement has been adjusted.
		/// </summary>
		/// <param name="delta">Overall the element was adjusted in x and y axis.</param>
		public override void OnElementAdjusted(Point delta)
		{
			base.OnElementAdjusted(delta);
		}

		/// <summary>
		/// Overridden. Called by base class when mouse capture is aborted.
		/// </summary>
		protected override void OnCaptureAborted()
		{
			UltraTimelineView tl = this.TimelineView;
			// A lost mouse capture cancels any resize in progress before base processing.
			AppointmentResizingManager manager = tl != null ? tl.AppointmentResizingManager : null;

			if (manager != null)
				manager.EndResize(true);

			base.OnCaptureAborted();
		}

		/// <summary>
		/// Called when the x position has changed. For UIElements that support left/right adjustments, new delta x 
		/// value will be in the newDeltaX argument.
		/// </summary>
		/// <param name="newDeltaX">The delta that x position has changed by. A positive value indicates that x 
		/// position was adjusted by increasing it (to the right) and negative value indicates that x position was 
		/// decreased (toe the left).</param>
		protected override void OnNewDeltaX(int newDeltaX)
		{
			Appointment appt = this.Appointment;

			if (appt == null)
				return;

			UltraTimelineView tl = this.TimelineView;
			AppointmentResizingManager manager = tl != null ? tl.AppointmentResizingManager : null;

			AppointmentResizeType resizeType = initialLeftRightAdjustmentPointInRightBorder
				? AppointmentResizeType.AdjustEndDateTime
				: AppointmentResizeType.AdjustStartDateTime;

			ActivityAreaUIElement activityAreaElement = this.GetAncestor(typeof(ActivityAreaUIElement)) as ActivityAreaUIElement;

			if (activityAreaElement == null)
				return;

			Point point = tl.PointToClient(System.Windows.Forms.Control.MousePosition);
			TimeSlotUIElement timeSlotElement = activityAreaElement.GetNearestTimeSlotElement(point);

			if (timeSlotElement == null)
				return;

			// The new time snaps to the nearest time slot: its start for the start edge, and its
			// ceiled end for the end edge.
			DateTime newTime = resizeType == AppointmentResizeType.AdjustStartDateTime
				? timeSlotElement.StartTime
				: ActivityBase.Ceiling(timeSlotElement.EndTime);

			TimeSpan minDuration    = tl.MinimumAppointmentResizeDurationResolved,
				duration		    = TimeSpan.Zero;


			switch (resizeType)
			{
				case AppointmentResizeType.AdjustStartDateTime:
					duration = appt.EndDateTime.Subtract(newTime);

					// The result is clamped to keep at least the minimum duration. For example,
					// with a 15 minute minimum and an end at 10:00, a start dragged to 9:55
					// becomes 9:45.
					if (duration < minDuration)
						newTime = appt.EndDateTime.Subtract(minDuration);
					break;
				case AppointmentResizeType.AdjustEndDateTime :
					duration = newTime.Subtract(appt.StartDateTime);
					
					if (duration < minDuration)
						newTime = appt.StartDateTime.Add(minDuration);
					break;
			}

			if (manager != null)
			{
				// Since the data is modified real-time we need to do the drag scrolling
				//
				manager.DoDragScrollIfNeeded();

				manager.AppointmentResizingHelper(
					this,
					TimelineViewAdjustableElementResizingPhase.Continuing,
					UIAction.MouseMove,
					newTime);
			}
		}
		#endregion OnElementAdjusted		
	
		#region ApplyAdjustment

		/// <summary>
		/// Overriden. Called to apply the adjustments to the underlying data structures.
		/// </summary>
		/// <param name="delta">Overall the UIElement was adjusted in x and y axis.</param>
		public override void ApplyAdjustment(Point delta)
		{
			Appointment appt = this.Appointment;

			if (appt == null)
				return;

			UltraTimelineView tl = this.TimelineView;
			AppointmentResizingManager manager = tl != null ? tl.AppointmentResizingManager : null;

			// By now the appointment already holds the live-updated time, so the ending phase
			// commits the current edge value rather than recomputing it from delta.
			DateTime dateTime = initialLeftRightAdjustmentPointInRightBorder
				? appt.EndDateTime
				: appt.StartDateTime;

			if (manager != null)
			{
				manager.AppointmentResizingHelper(
					this,
					TimelineViewAdjustableElementResizingPhase.Ending,
					UIAction.MouseUp,
					dateTime);
			}
		}
		#endregion ApplyAdjustment		
	
		#region GetAdjustmentRange

		/// <summary>
		/// Overrided. Returns an instance of the <b>UIElementAdjustmentRangeParams</b> structure.
		/// </summary>
		/// <param name="cursorPos">Position of the mouse cursor relative to the control.</param>
		/// <param name="range">Struct containing the adjustment bars and maximum delta left and right.</param>
		public override void GetAdjustmentRange(Point cursorPos, out UIElementAdjustmentRangeParams range)
		{
			range = new UIElementAdjustmentRangeParams();

			range.leftRightAdjustmentBar = System.Drawing.Rectangle.Empty;
			range.upDownAdjustmentBar    = System.Drawing.Rectangle.Empty;

			ActivityAreaUIElement activityAreaElement = this.GetAncestor(typeof(ActivityAreaUIElement)) as ActivityAreaUIElement;

			if (activityAreaElement != null)
			{
				int timeSlotWidth  = activityAreaElement.Rect.Width;
				
				// The drag can move at most one activity-area width either way. The adjustment
				// bars are left empty.
				range.maxDeltaLeft = timeSlotWidth * -1;
				range.maxDeltaRight = timeSlotWidth;
			}
		}
		#endregion GetAdjustmentRange

		#region SupportsLeftRightAdjustmentsFromLeftBorder

		/// <summary>
		/// Indicates whether this element supports resizing by adjusting the left border (if enabled in the styles).
		/// </summary>
		protected override bool SupportsLeftRightAdjustmentsFromLeftBorder
		{
			get
			{
				// A left-border resize needs a visible start time and an appointment that is not
				// locked. The right border checks the end time in the same way.
				if (!this.StartTimeVisible)
					return false;

				Appointment appt = this.Appointment;

				if (appt == null)
					return false;

				return !appt.LockedResolved;
			}
		}
		#endregion SupportsLeftRightAdjustmentsFromLeftBorder

		#region SupportsLeftRightAdjustmentsFromRightBorder 

		/// <summary>
		/// Indicates whether this element supports resizing by adjusting the right border (if enabled in the styles).
		/// </summary>
		protected override bool SupportsLeftRightAdjustmentsFromRightBorder 
		{
			get
			{
				if (!this.EndTimeVisible)
					return false;

				Appointment appt = this.Appointment;

				if (appt == null)
					return false;

				return !appt.LockedResolved;
			}
		}
		#endregion SupportsLeftRightAdjustmentsFromRightBorder

		#endregion Internal methods

		internal override System.Windows.Forms.AccessibleObject CreateAccessibleObjectInstance()
		{
			AccessibleObjectWrapper retValue = new AppointmentAccessibleObject(this);
			return retValue == null ? null : retValue.AccessibleObject;
		}

		/// <summary>
		/// Accessible object for the <see cref="AppointmentUIElement"/>
		/// </summary>
		public class AppointmentAccessibleObject : ActivityAccessibleObjectBase
		{
			#region Ctor

			/// <summary>
			/// Constructor
			/// </summary>
			/// <param name="element">UIElement for which to create accessible object</param>
			public AppointmentAccessibleObject(AppointmentUIElement element)
				: base(element)
			{
			}
			#endregion //Ctor

			#region Private properities

			private Appointment Appointment
			{
				get
				{
					return this.element.Activity as Appointment;
				}
			}
			#endregion //Private properities

			#region AppointmentAccessibleObject

			#region DefaultAction

			/// <summary>
			/// Gets the default action.
			/// </summary>
			public override string DefaultAction
			{
				get
				{
					return Infragistics.Shared.SR.GetString("AppointmentAccessibleObject_DefaultAction");
				}
			}
			#endregion //DefaultAction

			#region DoDefaultAction

			/// <summary>
			/// Performs the default action associated with the accessible object
			/// </summary>
			public override void DoDefaultAction()
			{
				UltraTimelineView control = (this.element.Control as UltraTimelineView);
				Appointment appt = this.Appointment;

				if (control != null && appt != null)
					control.CalendarInfo.DisplayAppointmentDialog(appt);
			}
			#endregion //DoDefaultAction

			#region Name 

			/// <summary>
			/// Gets or sets the object name
			/// </summary>
			public override string Name
			{
				get
				{
					return this.Appointment == null ? null : this.Appointment.Subject;
				}
				set
				{
					base.Name = value;
				}
			}
			#endregion //Name 

			#region Description

			/// <summary>
			/// Gets the object description
			/// </summary>
			public override string Description
			{
				get
				{
					return this.Appointment == null ? null : this.Appointment.Description;
				}
			}
			#endregion //Description 

			#region Value

			/// <summary>
			/// Gets or sets the value of an object
			/// </summary>
			public override string Value
			{
				get
				{
					return this.Name;
				}
				set
				{
					// Value mirrors Name, so setting it goes through the Name setter to the base
					// name. Reading it still returns the subject.
					this.Name = value;
				}
			}
			#endregion //Value

			#region GetChild
			/// <summary>
			/// Gets an accessibility object that is a child of the current accessibility object and is identified by a specified index.
			/// </summary>
			/// <param name="index">The zero-based identifier of the child accessibility object.</param>
			/// <returns>An accessibility object that represents a child accessibility object.</returns>
			public override System.Windows.Forms.AccessibleObject GetChild(int index)
			{
				return base.GetChild(index);
			}
			#endregion //GetChild

			#region GetChildCount 
			/// <summary>
			/// Gets the number of children belonging to an accessible object.
			/// </summary>
			/// <returns>The number of child accessible objects.</returns>
			public override int GetChildCount()
			{
				return base.GetChildCount();
			}
			#endregion //GetChildCount

			#region State

			/// <summary>
			/// Gets the state of the accessible object.
			/// </summary>
			public override System.Windows.Forms.AccessibleStates State
			{
				get
				{
					UltraTimelineView tl = this.element.TimelineView;
					if (tl == null)
						return base.State;

					System.Windows.Forms.AccessibleStates states = base.State;
					Appointment appt = this.element.Activity as Appointment;
					if (appt == null)
						return base.State;

					// Locked appointments are only ReadOnly. Selectable, Sizeable and Moveable are
					// added only to unlocked ones, following the control's resize and drag
					// settings.
					if (appt.LockedResolved)
						states |= System.Windows.Forms.AccessibleStates.ReadOnly;
					else
					{
						states |= System.Windows.Forms.AccessibleStates.Selectable;

						if (tl.AllowAppointmentResize)
							states |= System.Windows.Forms.AccessibleStates.Sizeable;

						if (tl.AppointmentDragModeResolved != TimelineViewAppointmentDragMode.NotAllowed)
							states |= System.Windows.Forms.AccessibleStates.Moveable;
					}

					if (appt.Selected)
						states |= System.Windows.Forms.AccessibleStates.Selected;

					return states;
				}
			}

			#endregion //State

			#endregion //AppointmentAccessibleObject		
		}
	}

	#endregion AppointmentUIElement Class
}
