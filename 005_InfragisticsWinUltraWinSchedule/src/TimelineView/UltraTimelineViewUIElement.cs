using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.AppStyling;
using Infragistics.Win.UIActionNotification;
using Infragistics.Win.UltraWinScrollBar;
using ContentAlignment = System.Drawing.ContentAlignment;
using Orientation = System.Windows.Forms.Orientation;
using Infragistics.Win.UltraWinSchedule.Timeline;
using Infragistics.Win.UltraWinSchedule.TimelineView.Internal;

namespace Infragistics.Win.UltraWinSchedule.TimelineView
{
	#region UltraTimelineViewUIElement Class

	/// <summary>
	/// UIElement representing the UltraTimelineView Control.
	/// </summary>
	public class UltraTimelineViewUIElement : ControlUIElementBase
	{
		#region Constructor

        /// <summary>
        /// Initializes a new <see cref="UltraTimelineViewUIElement"/>
        /// </summary>
        /// <param name="timeLineView"></param>
		public UltraTimelineViewUIElement(UltraTimelineView timeLineView)
			: base(timeLineView, timeLineView)
		{
		}
		#endregion //Constructor

		#region DrawImageBackground

		/// <summary>
		/// Draws the background image
		/// </summary>
		protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
		{
			// No background image is drawn for this element.
			return;
		} 
		#endregion //DrawImageBackground	
    
		#region BorderStyle

		/// <summary>
		/// Returns the border style for this UI Element.
		/// </summary>
		public override UIElementBorderStyle BorderStyle
		{
			get
			{
				return this.TimelineView.BorderStyle;
			}
		}
		#endregion // BorderStyle

		#region BorderSides

		/// <summary>
		/// Returns the border sides for this UI Element.
		/// </summary>
		public override Border3DSide BorderSides
		{
			get
			{
				// The border is always drawn on all four sides; only its style comes from the
				// view.
				return Border3DSide.All;
			}
		}
		#endregion // BorderSides

		#region ChildElementArrayCapacity

		/// <summary>
		/// The initial capacity of the child elements array.
		/// </summary>
		protected override int ChildElementArrayCapacity
		{
			get
			{
                return 6; //two for each of the scrollbars and the ClientAreaUIElement
			}
		}
		#endregion // ChildElementArrayCapacity

		#region InitAppearance

		/// <summary>
		/// Initializes the appearance based on properties of the Control.
		/// </summary>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			// Only the properties that apply to the control element are resolved here. Other
			// requested flags are left for other resolution steps.
			AppearancePropFlags controlProps = requestedProps & TimelineControlAppearanceManagerBase.ControlElementProperties;
			this.TimelineView.AppearanceManager.ResolveControlAppearanceHelper( ref appearance,
				ref controlProps );
		} 
		#endregion //InitAppearance

		#region OnPreMouseDown

		/// <summary>
		/// Invoked during the pre-process phase of the standard mouse processing to check right clicks. In the
		/// post-process phase raises the MouseDown event, performs associated actions, and starts/ends drag operations.
		/// </summary>
		protected override bool OnPreMouseDown(ref MouseMessageInfo msgInfo)
		{
            UltraTimelineView timelineView = this.Control as UltraTimelineView;

            // Focus is moved only when the control can take it and does not already hold it.
            if ( timelineView.Enabled && !timelineView.ContainsFocus )
                ScheduleUtilities.FocusIGControl( timelineView );

			// Returning false lets the standard mouse processing continue after the focus change.
			return false;
		} 
		#endregion // OnPreMouseDown

		#region CurrentState

		/// <summary>
		/// Returns the current state for the UI Element.
		/// </summary>
		protected override long CurrentState
		{
			get
			{
				// The view's state value is passed through as an int and widened to long.
				return (int)this.TimelineView.CurrentState;
			}
		}
		#endregion //CurrentState

		#region KeyActionMappings

		/// <summary>
		/// Returns the key action mappings of the control.
		/// </summary>
		protected override KeyActionMappingsBase KeyActionMappings
		{
			get
			{
				return this.TimelineView.KeyActionMappings;
			}
		} 

		/// <summary>
		/// Performs the key action associated with the specified action code.
		/// </summary>
		/// <param name="actionCode">Action code.</param>
		/// <param name="shift">Whether the shift key was pressed.</param>
		/// <param name="control">Whether the control key was pressed.</param>
		/// <returns>True if successfully performed key action. False otherwise.</returns>
		protected override bool PerformKeyAction( Enum actionCode, bool shift, bool control )
		{
			// The action code must be an UltraTimelineViewAction, or the cast throws. The action
			// is reported as coming from the keyboard.
			return this.TimelineView.PerformActionHelper( 
				(UltraTimelineViewAction)actionCode, shift, control, UIAction.Keyboard );
		}
		#endregion //KeyActionMappings

		#region IsPrint

		/// <summary>
		/// Indicates whether the UI element is in the context of a print or print
		/// preview.
		/// </summary>
		public override bool IsPrint
		{
			get
			{
				return this.TimelineView.IsPrint;
			}
		}
		#endregion // IsPrint

		#region PrintColorMode

		/// <summary>
		/// Indicates how the background colors of elements are adjusted when they are printed.
		/// </summary>
		public override ColorRenderMode PrintColorMode
		{
			get
			{
				// The print document's color style applies only when one is set; otherwise the
				// base behavior is used.
				if ( this.TimelineView.PrintDocument != null )
					return this.TimelineView.PrintDocument.PrintColorStyle;
				else
					return base.PrintColorMode;
			}
		}
		#endregion // PrintColorMode

		#region UIRole

		/// <summary>
		/// Indicates the role currently being applied.
		/// </summary>
		public override UIRole UIRole
		{
			get
			{
				UltraTimelineViewRole role = this.TimelineView.ComponentRole as UltraTimelineViewRole;

				// Without an UltraTimelineViewRole, no styling role is applied to this element.
				if (role == null)
					return null;

				// The control area role is used for this element's styling.
				return role.GetRole(TimelineViewApplicationStylingRole.TimelineViewControlArea);
			}
		}
		#endregion // UIRole

		#region PositionChildElements

		/// <summary>
		/// Initializes the position of the child elements..
		/// </summary>
		protected override void PositionChildElements()
		{
			UltraTimelineView view = this.TimelineView;
			UIElementsCollection childElements = this.ChildElements;

			//cache the current collection so we can retrieve elements
			//that we add back to the element.
			this.childElementsCollection = null;

			Rectangle inner = this.RectInsideBorders;
			
			TimelineViewMetrics metrics = view.Metrics;

			TimelineViewScrollManager scrollManager = view.ScrollManager;
			// Any setting other than Hide reserves room for the horizontal bar.
			bool allocateHorizScroll = view.ColumnScrollBarVisibility != TimelineViewColumnScrollBarVisibility.Hide;

			bool needsVertScroll;
			// The return value says whether space is reserved for the bar; needsVertScroll says
			// whether there is anything to scroll. The bar can be laid out but disabled.
			bool allocateVertScroll = metrics.HasVerticalScrollBar(out needsVertScroll);

			int hscrollbarHeight;
			int vscrollbarWidth;
			if ( null != view )
			{
				ScrollBarLook sbLook = view.HasCalendarLook ? view.CalendarLook.GetScrollBarLookIfAllocated( ) : null;
				// Sizes are resolved from the calendar look's scroll bar settings when one is
				// allocated, and from the component role otherwise.
				hscrollbarHeight = ScrollBarLook.GetHorizontalScrollBarHeightResolved( sbLook, view.ComponentRole );
				vscrollbarWidth = ScrollBarLook.GetVerticalScrollBarWidthResolved( sbLook, view.ComponentRole );
			}
			else
			{
				hscrollbarHeight = 0;
				vscrollbarWidth = 0;
			}

			// first position the client area element.
			ClientAreaUIElement clientAreaElem = UIElement.ExtractExistingElement( childElements, typeof( ClientAreaUIElement ), true ) as ClientAreaUIElement;
			if ( null == clientAreaElem )
				clientAreaElem = new ClientAreaUIElement( this );

			// The client area's bounds come from the view's metrics rather than from inner, so the
			// scroll bar rectangles below are assumed to fit beside it.
			clientAreaElem.Rect = metrics.ClientArea;
			this.ChildElements.Add( clientAreaElem );

			if ( allocateHorizScroll )
			{
				ScrollBarInfo horzSBInfo = scrollManager.HScrollBarInfo;
				// Both scroll bars share one element type, so the extracted element is reused only
				// when its orientation matches; otherwise a new element is built on the same
				// side's ScrollBarInfo.
				ScrollBarUIElement scrollElem = UIElement.ExtractExistingElement( childElements, typeof( ScrollBarUIElement ), true ) as ScrollBarUIElement;

				if ( null == scrollElem || scrollElem.Orientation != Orientation.Horizontal )
					scrollElem = new ScrollBarUIElement( this, horzSBInfo );

				// create a rect for the horizontal scroll bar
				Rectangle outer = inner;
				// The horizontal bar sits along the bottom edge. For example, with inner 300x200
				// at (0,0) and both sizes 17, it gets Y = 183, height 17 and width 283.
				outer.Height = hscrollbarHeight;
				outer.Y = inner.Bottom - hscrollbarHeight;

				// Leaves the bottom-right corner free so the two bars do not overlap.
				if ( allocateVertScroll )
					outer.Width = outer.Width - vscrollbarWidth;

				scrollElem.Rect = outer;
				this.ChildElements.Add( scrollElem );
			}

			if ( allocateVertScroll )
			{
				ScrollBarInfo vertSBInfo = scrollManager.VScrollBarInfo;
				// The horizontal bar may already have taken the first ScrollBarUIElement, so this
				// extraction gets whichever one is left.
				ScrollBarUIElement scrollElem = UIElement.ExtractExistingElement( childElements, typeof( ScrollBarUIElement ), true ) as ScrollBarUIElement;

				if ( null == scrollElem || scrollElem.Orientation != Orientation.Vertical )
					scrollElem = new ScrollBarUIElement( this, vertSBInfo );

				// position the scroll bar element
				Rectangle outer = inner;
				// The vertical bar sits along the right edge. With the same numbers it gets X =
				// 283, width 17 and height 183.
				outer.Width = vscrollbarWidth;
				outer.X = inner.Right - vscrollbarWidth;

				if ( allocateHorizScroll )
					outer.Height = outer.Height - hscrollbarHeight;

				scrollElem.Rect = outer;
				// A reserved but unneeded vertical bar stays visible and disabled, so the layout
				// does not shift when scrolling becomes needed.
				scrollElem.Enabled = needsVertScroll;
				this.ChildElements.Add( scrollElem );
			}
		}
		#endregion // PositionChildElements

		#region OnBeforeDisplayToolTip

		/// <summary>
		/// Prepares the Tooltip that will be displayed.
		/// </summary>
		/// <param name="ultraControl">IUltraControl instance whose CreateToolTipInfo is invoked that in turn calls this method.</param>
		/// <param name="element">The UIElement over which the tooltip is being displayed.</param>
		/// <param name="toolTipInfo">ToolTipInfo of the current tooltip that will be displayed. Use this object to set custom tooltips.</param>
		/// <param name="trigger">Indicates what triggered the tooltip display</param>
		/// <returns>True if the tooltip should be cancelled. False otherwise.</returns>
		protected override bool OnBeforeDisplayToolTip( IUltraControl ultraControl, UIElement element, ref ToolTipInfo toolTipInfo, ToolTipTrigger trigger )
		{
			// The view decides whether the tooltip is cancelled; the control and trigger are not
			// used here.
			return this.TimelineView.DisplayToolTipHelper( element, ref toolTipInfo );
		}
		#endregion // OnBeforeDisplayToolTip

		#region TimelineView

		/// <summary>
		/// Returns the UltraTimelineView.
		/// </summary>
		public UltraTimelineView TimelineView
		{
			get
			{
				return this.Control as UltraTimelineView;
			}
		}
		#endregion // TimelineView
	}
	#endregion // UltraTimelineViewUIElement Class
}
