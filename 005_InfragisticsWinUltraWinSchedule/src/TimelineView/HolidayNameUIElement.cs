using System;
using Infragistics.Win;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinSchedule.Timeline;
using Infragistics.Win.UltraWinSchedule.Timeline.ComponentRoles;

namespace Infragistics.Win.UltraWinSchedule.TimelineView
{
	#region ActivityTextUIElementBase Class

	/// <summary>
	/// Base class for all timeline view ui elements which display text.
	/// </summary>
	public class ActivityTextUIElementBase : TextUIElement
	{
		#region Constructor

		/// <summary>
		/// Initializes a new instance of <see cref="ActivityTextUIElementBase"/>.
		/// </summary>
		/// <param name="parent">The parent UIElement.</param>
		/// <param name="text">The text for the UIElement to display.</param>
		public ActivityTextUIElementBase( ActivityUIElementBase parent,
			string text ) : base( parent, text )
		{
			// Text is assigned again after the base constructor, so a subclass that calls
			// Initialize later uses the same path.
			this.Initialize( text );
		}
		#endregion Constructor
		
		#region Public Methods

		#region Initialize

		/// <summary>
		/// Intializes the ui element.
		/// </summary>
		/// <param name="text">The text for the UIElement to display.</param>
		public void Initialize( string text )		
		{
			this.Text = text;
		}
		#endregion Initialize

		#endregion Public Methods
	}
	#endregion ActivityTextUIElementBase Class

	/// <summary>
	/// UIElement to display holiday name.
	/// </summary>
	public class HolidayNameUIElement : ActivityTextUIElementBase
	{		
		#region Constructor

		/// <summary>
		/// Initializes a new instance of <see cref="HolidayNameUIElement"/>.
		/// </summary>
		/// <param name="parent">The parent UIElement.</param>
		/// <param name="text">The text for the UIElement to display.</param>
		public HolidayNameUIElement( HolidayUIElement parent, string text ) : base( parent, text ) 
		{
		}
		#endregion Constructor

		#region Base class overrides

		#region InitAppearance

		/// <summary>
		/// Initializes the appearance object for this element.
		/// </summary>
		/// <param name="appearance">The AppearanceData object to initialize with property values that this element currently resolves.</param>
		/// <param name="requestedProps">Flags specifying which appearance properties should be resolved.</param>
		protected override void InitAppearance( ref AppearanceData appearance,
			ref AppearancePropFlags requestedProps )
		{
			UltraTimelineView control = this.Control as UltraTimelineView;
			// The holiday is found through the context chain from the parent HolidayUIElement.
			// This assumes one is always present, since Selected is read without a null check.
			Holiday holiday = this.GetContext(typeof(Holiday)) as Holiday;
			
			// Selection is the only state that affects the name's appearance, matching the state
			// used for the holiday element itself.
			AppStyling.RoleState state = AppStyling.RoleState.Normal;
			if (holiday.Selected)
				state |= AppStyling.RoleState.Selected;

			control.AppearanceManager.ResolveHolidayAppearance(holiday, state,
				HolidayAppearanceResolutionContext.Name, ref appearance, ref requestedProps);
		}
		#endregion InitAppearance

		#endregion Base class overrides
	}
}
