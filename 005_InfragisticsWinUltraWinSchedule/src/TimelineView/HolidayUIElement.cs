using System;
using System.Drawing;
using System.Text;
using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.UltraWinSchedule.Timeline;
using Infragistics.Win.UltraWinSchedule.Timeline.ComponentRoles;
using Infragistics.Win.UIActionNotification;

namespace Infragistics.Win.UltraWinSchedule.TimelineView
{
	#region HolidayUIElement Class

	/// <summary>
	/// A ui element object representing a holiday in the ultra timeline view control.
	/// </summary>
	public class HolidayUIElement : ActivityUIElementBase, IToolTipItem
	{
		#region Constructor

		/// <summary>
		/// Initializes a new instance of <see cref="HolidayUIElement"/>.
		/// </summary>
		/// <param name="parent">The parent UIElement.</param>
		/// <param name="holiday">The holiday instance for which to create the ui element.</param>
		/// <param name="startTimeVisible">Whether to display the start time of the feature.</param>
		/// <param name="endTimeVisible">Whether to display the end time of the feature.</param>
		public HolidayUIElement(ActivityAreaUIElement parent, Holiday holiday, bool startTimeVisible, bool endTimeVisible): 
			base(parent, holiday, startTimeVisible, endTimeVisible)
		{
			// Initialize is virtual, so this call runs the override before any constructor body in
			// a derived class has run.
			this.Initialize(holiday, startTimeVisible, endTimeVisible);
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
			// GetToolTipInfo below supplies holiday tooltips.
			this.ToolTipItem = this;

			base.Initialize(activity, startTimeVisible, endTimeVisible);
		}
		#endregion Initialize

		#endregion Base class overrides

		#region Public Properties

		#region Holiday
		/// <summary>
		/// Returns the holiday.
		/// </summary>
		public Holiday Holiday
		{
			get
			{
				return this.PrimaryContext as Holiday;
			}
		}
		#endregion Holiday

		#region IsSelected

		/// <summary>
		/// Overridden. Returns whether the feature is currently selected.
		/// </summary>
		public override bool IsSelected
		{
			get
			{
				// This assumes PrimaryContext is a Holiday; a null holiday throws here.
				return this.Holiday.Selected;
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
				return this.Holiday;
			}
		}
		#endregion SelectableItem

		#endregion Public Properties

		#region Internal methods

		#region PositionChildElements

		/// <summary>
		/// Overrriden virtual positioning function.
		/// </summary>
		/// <param name="control">Timeline view control.</param>
		/// <param name="metrics">A TimelineViewMetrics object.</param>
		/// <param name="oldElements">Collection of elements that this element has now.</param>
		/// <param name="rectInsideBorders">The position where child elements must be positioned.</param>
		internal override void PositionChildElements( 
			UltraTimelineView control, 
			TimelineViewMetrics metrics, 
			UIElementsCollection oldElements,
			Rectangle rectInsideBorders)
		{
			bool startTimeVisible = this.StartTimeVisible,
				endTimeVisible   = this.EndTimeVisible;

			AppearanceData appearance = new AppearanceData();
			AppearancePropFlags requestedProps =
				TimelineMetricsBase.MeasurementProps | AppearancePropFlags.FontData;
			this.InitAppearance(ref appearance, ref requestedProps);

			// Position holiday and its child elements.

			ElementUtilities.HolidayElementPositioningHelper(
				control,
				oldElements,
				this,
				startTimeVisible,
				endTimeVisible,
				ref appearance);
		}
		#endregion PositionChildElements

		#region InitAppearance

		/// <summary>
		/// Initializes the appearance object for this element.
		/// </summary>
		/// <param name="appearance">The AppearanceData object to initialize with property values that this element currently resolves.</param>
		/// <param name="requestedProps">Flags specifying which appearance properties should be resolved.</param>
		protected override void InitAppearance(ref AppearanceData appearance,
			ref AppearancePropFlags requestedProps)
		{
			UltraTimelineView control = this.TimelineView;
			CalendarInfo calInfo      = control.CalendarInfo;
			Holiday holiday           = this.Holiday;
			
			// Holidays have no edit mode, so the role state is only Normal or Selected.
			AppStyling.RoleState state = AppStyling.RoleState.Normal;
			if (holiday.Selected) 
				state |= AppStyling.RoleState.Selected;

			control.AppearanceManager.ResolveHolidayAppearance(holiday, state, 
				HolidayAppearanceResolutionContext.Holiday, ref appearance, ref requestedProps);
		}
		#endregion InitAppearance

		#region HitTest

		/// <summary>
		/// Determines if the specified point intersects this element.
		/// </summary>
		/// <param name="point">Point to test.</param>
		/// <returns>Instance of the hit test area which was hit.</returns>
		public HolidayHitTestArea HitTest(Point point)
		{
			UIElement retElement = null;
			return this.HitTest(point, out retElement);
		}

		/// <summary>
		/// Returns None outside this element, or else the deepest hit-test context, with Holiday as
		/// the default. elementAtPoint becomes the nearest date, name or continuation ancestor, or
		/// this element.
		/// </summary>
		internal HolidayHitTestArea HitTest(Point point, out UIElement elementAtPoint)
		{
			elementAtPoint = null;

			if (!this.Rect.Contains(point))
				return HolidayHitTestArea.None;

			elementAtPoint = this;

			// Check if it hit a child element that has its own HitTestArea.
			UIElement elem            = this.ElementFromPoint(point);
			// The area is read from the innermost element before the loop walks up to its parents.
			object context            = elem != null ? elem.GetContext(typeof(HolidayHitTestArea)) : null;

			while (elem != null)
			{
				elem = elem.Parent;

				if (elem is HolidayDateUIElement || elem is HolidayNameUIElement
					|| elem is DateTimeContinuationUIElement)
				{
					elementAtPoint = elem;
					break;
				}
			}

			return (context != null && context is HolidayHitTestArea)
				? (HolidayHitTestArea)context
				: HolidayHitTestArea.Holiday;
		}
		#endregion HitTest

		#region GetToolTipInfo

		// Implemented following interface to provide tooltips.
		// 
		#region IToolTipItem.GetToolTipInfo

		Infragistics.Win.ToolTipInfo IToolTipItem.GetToolTipInfo(Point mousePosition, UIElement element, UIElement previousToolTipElement, ToolTipInfo toolTipInfoDefault)
		{
			Holiday holiday = this.Holiday;
			// Points on a resize border get no tooltip text here. Holidays are never adjustable,
			// though, so this check has no effect for them.
			if (holiday != null && !this.PointInAdjustableArea(mousePosition))
			{
				UltraTimelineView tl = this.Control as UltraTimelineView;

				string toolTip = string.Empty;

				// Check to see if the activity isn't drawn completely. If so, display tool tip.
				// 
				bool showDefaultToolTip = false;
				TimelineViewActivityToolTipVisibility toolTipVisibility = tl.HolidayToolTipVisibilityResolved;
				// mousePosition is in screen coordinates and HitTest uses control client
				// coordinates.
				Point point = tl.PointToClient(mousePosition);

				switch (toolTipVisibility)
				{
					case TimelineViewActivityToolTipVisibility.OnlyWhenNeeded:
					case TimelineViewActivityToolTipVisibility.Always:

						bool isAlwaysToolTipVisibility = toolTipVisibility == TimelineViewActivityToolTipVisibility.Always;

						// Only concerned with showing tool tip when mouse is over this holiday. However even
						// if mouse is not over this holiday, we still need to check if we need to show
						// tooltip because GetToolTipInfo method gets called when the mouse is over the
						// element's surrounding area and not necessarily over this holiday.
						HolidayHitTestArea hitTest = this.HitTest(point);
						
						switch (hitTest)
						{
							case HolidayHitTestArea.DateTimeContinuationIndicatorFrom:
								toolTip = DateTimeContinuationUIElement.ToString(holiday, true);
								break;
							case HolidayHitTestArea.DateTimeContinuationIndicatorTo:
								toolTip = DateTimeContinuationUIElement.ToString(holiday, false);
								break;
							default:
								// Always mode forces the default tooltip. Otherwise it shows only
								// when the name text is clipped or the start or end is cut off.
								showDefaultToolTip = isAlwaysToolTipVisibility;
								if (!showDefaultToolTip)
								{
									if (!(showDefaultToolTip))
									{
										// Now check whether holiday name is not partially visible
										// 
										HolidayNameUIElement eHoliday = this.GetDescendant(typeof(HolidayNameUIElement)) as HolidayNameUIElement;
										if (eHoliday != null && !eHoliday.IsTextFullyVisible)
											showDefaultToolTip = true;
									}
									if (!showDefaultToolTip)
									{
										// If the start or end time is not visible, show the tooltip
										if (!this.StartTimeVisible || !this.EndTimeVisible)
											showDefaultToolTip = true;
									}
								}
								break;
						}

						// Continuation text takes priority. The default of range and name is built
						// only when no text exists yet.
						if (showDefaultToolTip && string.IsNullOrEmpty(toolTip))
						{
							// Default tooltip is the date time range and the holiday name
							// 
							StringBuilder defaultToolTip = new StringBuilder();
							defaultToolTip.AppendLine(GetFormattedDateTimeRange(holiday));
							defaultToolTip.AppendLine(holiday.Name);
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
				// Holidays can never be resized from the UI.
				return false;
			}
		}
		#endregion Adjustable	

		#endregion Internal methods

		#region Role

		/// <summary>
		/// Returns the application styling role of this element.
		/// </summary>
		public override AppStyling.UIRole UIRole
		{
			get
			{
				UltraTimelineView tv = this.Control as UltraTimelineView;
				if (tv != null)
				{
					UltraTimelineViewRole timelineViewRole = tv.ComponentRole as UltraTimelineViewRole;
					if (timelineViewRole == null)
						return null;

					return timelineViewRole.GetRole(ScheduleControlBaseApplicationStylingRole.ScheduleHoliday);
				}

				return null;
			}
		}
		#endregion Role 

		internal override System.Windows.Forms.AccessibleObject CreateAccessibleObjectInstance()
		{
			AccessibleObjectWrapper retValue = new HolidayAccessibleObject(this);
			return retValue == null ? null : retValue.AccessibleObject;
		}

		/// <summary>
		/// Accessible object for the <see cref="HolidayUIElement"/>
		/// </summary>
		public class HolidayAccessibleObject : ActivityAccessibleObjectBase
		{
			#region Ctor

			/// <summary>
			/// Constructor
			/// </summary>
			/// <param name="element">UIElement for which to create accessible object</param>
			public HolidayAccessibleObject(HolidayUIElement element) : base(element)
			{

			}
			#endregion //Ctor

			#region Private properities

			private Holiday Holiday
			{
				get
				{
					return this.element.Activity as Holiday;
				}
			}
			#endregion //Private properities

			#region HolidayAccessibleObject

			#region DefaultAction

			/// <summary>
			/// Gets the default action.
			/// </summary>
			public override string DefaultAction
			{
				get
				{
					return null;
				}
			}
			#endregion //DefaultAction

			#region DoDefaultAction

			/// <summary>
			/// Performs the default action associated with the accessible object
			/// </summary>
			public override void DoDefaultAction()
			{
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
					return this.Holiday == null ? null : this.Holiday.Name;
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
					return null;
				}
			}
			#endregion //Description 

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
					Holiday holiday = this.element.Activity as Holiday;
					if (holiday == null)
						return base.State;

					// Holidays are always reported ReadOnly, and never Selectable, Sizeable or
					// Moveable.
					states |= System.Windows.Forms.AccessibleStates.ReadOnly;

					return states;
				}
			}

			#endregion //State

			#endregion //HolidayAccessibleObject		
		}
	}

	#endregion HolidayUIElement Class
}
