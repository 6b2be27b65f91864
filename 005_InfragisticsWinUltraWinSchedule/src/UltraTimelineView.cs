using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Runtime.InteropServices;
using System.Security.Permissions;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinSchedule.Design;
using Infragistics.Win.UIElementDrawing;
using Infragistics.Win.UltraWinSchedule.TimelineView;
using Infragistics.Win.UltraWinSchedule.TimelineView.UIActionNotification;
using Infragistics.Win.UIActionNotification;
using Infragistics.Win.EmbeddableElements.PrintManager;
using AssertUtility = Infragistics.Shared.AssertUtility;
using Infragistics.Win.UltraWinSchedule.Timeline;
using RectDelegate = Infragistics.Win.UltraWinSchedule.TimelineView.RectDelegate;

namespace Infragistics.Win.UltraWinSchedule
{
    public partial class UltraTimelineView : ControlWithActivityBase, ITimelineControl, ISelectionManager
    {
        #region Properties

        #region Public properties

        #region AppearanceManager
        internal TimelineViewAppearanceManager AppearanceManager
        {
            get
            {
                if (null == this.appearanceManager)
                    this.appearanceManager = new TimelineViewAppearanceManager(this);

                return this.appearanceManager;
            }
        }
        #endregion //AppearanceManager

        #region Metrics
        internal TimelineViewMetrics Metrics
        {
            get
            {
                if (null == this.metrics)
                    this.metrics = new TimelineViewMetrics(this);

                return this.metrics;
            }
        }
        #endregion //Metrics

		#region Text
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override string Text
		{
			get { return base.Text; }
			set { base.Text = value; }
		}
		#endregion //Text

		#region DefaultSize
		/// <summary>
		/// Returns the default size of the control.
		/// </summary>
		protected override Size DefaultSize
		{
			get { return DefaultControlSize; }
		}
		#endregion //DefaultSize

		#region VisibleIntervals
		/// <summary>
		/// Returns a read-only collection of the item ordered collection of <see cref="DateTimeInterval"/>s that are visible in the view.
		/// </summary>
		/// <seealso cref="DateTimeInterval.TimeIntervalContainer"/>
		/// <seealso cref="DateTimeInterval.DayIntervalContainer"/>
		/// <seealso cref="DateTimeIntervalsCollectionBase.TimeIntervalContainer"/>
		/// <seealso cref="DateTimeIntervalsCollectionBase.DayIntervalContainer"/>
		/// <seealso cref="DateTimeIntervalsCollectionContainerType"/>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public DateTimeIntervalsCollectionBase VisibleIntervals
		{
			// Built lazily. The collection is rebuilt whenever it is empty, so
			// ResetVisibleIntervals clearing it forces a rebuild on next access.
			get
			{
				if (this.visibleIntervals == null || this.visibleIntervals.Count == 0)
				{
					if (this.visibleIntervals == null)
						this.visibleIntervals = new DateTimeIntervalsCollectionBase(this);

					DateTimeInterval primaryInterval = this.PrimaryInterval;

					foreach (DateTimeInterval interval in this.AdditionalIntervals)
					{
						// The primary interval is skipped here because it is always added last.
						// Hidden intervals, and intervals shorter than the primary, are never
						// included.
						if (interval == primaryInterval || interval.Visible == false)
							continue;

						// Only add this interval if its normal span is greater then the
						// that of the pirmary interval
						// we also need to exclude the primary interval since it will be re-added below
						if (interval.NormalSpan.CompareTo(primaryInterval.NormalSpan) >= 0)
							this.visibleIntervals.InternalAdd(interval);
					}

					// The primary interval always ends up last in the collection.
					this.visibleIntervals.InternalAdd(primaryInterval);
				}

				return this.visibleIntervals;
			}
		}

		internal void ResetVisibleIntervals()
		{
			if (this.visibleIntervals != null)
				this.visibleIntervals.ClearCollection();
		}
		#endregion // VisibleIntervals

		#endregion //Public properties

        #region BorderStyleResolved

        internal UIElementBorderStyle BorderStyle
		{
			get
			{
				// The fallback border is Solid for Office2007 and Inset otherwise. An explicit
				// control border style takes precedence over it.
				bool is2007 = (ViewStyle.Office2007 == this.ViewStyleResolved);

				UIElementBorderStyle defaultBoderStyle = is2007 ? UIElementBorderStyle.Solid : UIElementBorderStyle.Inset;

				return this.GetResolvedControlBorderStyle(UIElementBorderStyle.Default, defaultBoderStyle);
			}
		}
        #endregion //BorderStyleResolved	
                
        #region TabNavigation

		/// <summary>
		/// Gets or sets how the TAB and arrow keys navigate between and within activities and calendars.
		/// </summary>
		[LocalizedCategory("LC_UserInteraction")]
		[LocalizedDescription("LD_UltraTimelineView_TabNavigation")]
		public TabNavigation TabNavigation
		{
			get
			{
				return this.tabNavigation;
			}

			set
			{
				if ( value != this.tabNavigation )
				{
					this.tabNavigation = value;

					this.NotifyPropChange( PropertyIds.TabNavigation );
				}
			}
		}

		/// <summary>
		/// Returns true if the property has been modified
		/// </summary>
		/// <returns>True if the property differs from its default value.</returns>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		protected bool ShouldSerializeTabNavigation()
		{
			return ( this.tabNavigation != TabNavigation.Default );
		}

		/// <summary>
		/// Resets the property to its default value
		/// </summary>
		[ EditorBrowsable(EditorBrowsableState.Advanced) ]
		public void ResetTabNavigation()
		{
			this.TabNavigation = TabNavigation.Default;
		}

		/// <summary>
		/// Returns the <see cref="TabNavigation"/> that will be used when navigating via the keyboard
		/// </summary>
		[Browsable( false )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		public TabNavigation TabNavigationResolved
		{
			get
			{
				TabNavigation tabNavigation = this.TabNavigation;
					
				// if the tab navigation is still Default then use a 
				// reasonable default based on this controls attributes
				//
				if ( tabNavigation == TabNavigation.Default )
					return TabNavigation.NextControlOnLastActivity;
				else
					return tabNavigation;
			}
		}
		#endregion // TabNavigation 

        #region BackColor (Hide)
        /// <summary>
        /// Returns or sets the background color
        /// </summary>
        /// <remarks>In all the <see cref="UltraTimelineView"/> exposes <see cref="Appearance"/> and other appearance objects which should be used to specify colors and other appearance options for portions of the control. For example, to specify the background color setting the <see cref="AppearanceBase.BackColor"/> of the <see cref="Appearance"/> object or to specify the color of the date header text setting the <see cref="AppearanceBase.ForeColor"/> of the appropriate appearance object such as <see cref="OwnerHeaderAppearance"/>.</remarks>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)]
        public override Color BackColor
        {
            get
            {
                return base.BackColor;
            }
            set
            {
                base.BackColor = value;
            }
        }
        #endregion //BackColor

        #region ForeColor (Hide)
        /// <summary>
        /// Returns or sets the foreground color
        /// </summary>
        /// <remarks>In all the <see cref="UltraTimelineView"/> exposes <see cref="Appearance"/> and other appearance objects which should be used to specify colors and other appearance options for portions of the control. For example, to specify the background color setting the <see cref="AppearanceBase.BackColor"/> of the <see cref="Appearance"/> object or to specify the color of the date header text setting the <see cref="AppearanceBase.ForeColor"/> of the appropriate appearance object such as <see cref="OwnerHeaderAppearance"/>.</remarks>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)]
        public override Color ForeColor
        {
            get { return base.ForeColor; }
            set { base.ForeColor = value; }
        }
        #endregion //ForeColor

        #region RightToLeft (Hide)
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)]
        public override RightToLeft RightToLeft
        {
            get
            {
                return base.RightToLeft;
            }
            set
            {
                base.RightToLeft = value;
            }
        }
        #endregion //RightToLeft

        #endregion //Properties	

		#region Methods

		#region Appearances

		/// <summary>
		/// Gets the appearance stored in the appearance holder with the specified the index
		/// </summary>
		/// <param name="index">Identifies the appearance holder</param>
		/// <returns>The appearance which is stored in the specified appearance holder</returns>
		internal AppearanceBase GetAppearance( int index )
		{
			// Seven appearance holders exist, one for each index mapped in
			// PropIdFromAppearanceIndex. An index outside 0 to 6 returns null and nothing is
			// allocated.
			int length = 7;

			if ( index < 0 || index >= length )
				return null;

			// create the holder array if it hasn't already been created
			//
			this.CreateAppearanceHolderArray( length );

			// Holders are created on demand and subscribed once. DisposeAppearances unsubscribes
			// them with a matching handler.
			if ( null == this.appearanceHolders[index] )
			{
				// create the holder if it hasn't already been created
				//
				this.appearanceHolders[index] = new AppearanceHolder();

				// add a listener so we can be notified when it changes
				//
				this.appearanceHolders[index].SubObjectPropChanged += new PropChangeEventHandler(this.SubObjectPropChangeHandler);
			}

			// The holder is attached to the Appearances collection only if it has none yet. An
			// existing association is never replaced.
			this.SetCollection( this.appearanceHolders[index] );

			return this.appearanceHolders[index].Appearance;
		}

		internal bool SetAppearance( int index, AppearanceBase value)
		{
			int length = 7;

			if ( index < 0 || index >= length )
				return false;

			// create the holder array if it hasn't already been created
			//
			this.CreateAppearanceHolderArray( length );

			if ( null == this.appearanceHolders[index] )
			{
				// create the holder if it hasn't already been created
				//
				this.appearanceHolders[index] = new AppearanceHolder();

				// add a listener so we can be notified when it changes
				//
				this.appearanceHolders[index].SubObjectPropChanged += new PropChangeEventHandler(this.SubObjectPropChangeHandler);
			}

			this.SetCollection( this.appearanceHolders[index] );

			// Returns true only when the stored appearance actually changed. This method does not
			// raise a property change itself.
			if (value != this.appearanceHolders[index].Appearance )
			{
				this.appearanceHolders[index].Appearance = value;
				return true;
			}

			return false;
		}

		internal void CreateAppearanceHolderArray( int propertyCount )
		{
			if ( null == this.appearanceHolders )
				this.appearanceHolders = new AppearanceHolder[ propertyCount ];
		}

		internal bool GetHasAppearance( int index )
		{
			int length = 7;

			// check for out of range index
			//
			if ( index < 0 || index >= length )
				return false;
			
			return this.appearanceHolders != null && this.appearanceHolders[index] != null && this.appearanceHolders[index].HasAppearance;
		}

		internal bool GetShouldSerializeAppearance( int index )
		{
			int length = 7;

			// check for out of range index
			//
			if ( index < 0 || index >= length )
				return false;

			// the holder may not have an appearance
			//
			return this.GetHasAppearance(index) && this.appearanceHolders[index].ShouldSerialize();
		}

		internal void ResetAppearance( int index )
		{
			int length = 7;

			// check for out of range index
			//
			if ( index < 0 || index >= length )
				return;

			// only reset if the there is an appearance
			//
			if ( this.GetHasAppearance( index ) )
			{
				this.appearanceHolders[index].Reset();

				// notify the property change
				//
				this.NotifyPropChange( PropIdFromAppearanceIndex(index) );
			}
		}

		private void SetCollection( AppearanceHolder appearanceHolder )
		{
			if ( null != appearanceHolder && null == appearanceHolder.Collection )
			{
				appearanceHolder.Collection = this.Appearances;
			}
		}

		internal void DisposeAppearances()
		{

			if ( this.appearanceHolders != null )
			{
				int length = 7;

				for ( int i = 0; i < length; i++ )
				{
					if ( null != this.appearanceHolders[i] )
					{
						this.appearanceHolders[i].SubObjectPropChanged -= new PropChangeEventHandler(this.SubObjectPropChangeHandler);

						// Only appearances that exist are disposed. The holder is dropped, so the
						// next GetAppearance creates a fresh one.
						if ( this.appearanceHolders[i].HasAppearance )
							this.appearanceHolders[i].Appearance.Dispose();

						this.appearanceHolders[i] = null;
					}
				}
			}
		}
  
		private static TimelineViewPropertyIds PropIdFromAppearanceIndex( int index )
		{
			switch( index )
			{					
				case 0:
					return TimelineViewPropertyIds.Appearance;
				
				case 1:
					return TimelineViewPropertyIds.ColumnHeaderAppearance;
				
				case 2:
					return TimelineViewPropertyIds.OwnerHeaderAppearance;
				
				case 3:
					return TimelineViewPropertyIds.NonWorkingHourAppearance;
				
				case 4:
					return TimelineViewPropertyIds.SelectedDateTimeRangeAppearance;

				case 5:
					return TimelineViewPropertyIds.WorkingHourAppearance;

				case 6:
					return TimelineViewPropertyIds.ActiveOwnerHeaderAppearance;

				default:
					return TimelineViewPropertyIds.None;
			}
		}
		#endregion // Appearances

		#region DateTimeElementFromPoint
		internal override UIElement DateElementFromPoint( Point point )
		{
			UIElement viewElement = this.UIElement;

			UIElement element = viewElement != null ? viewElement.ElementFromPoint( point ): null;

			// get the activity area element from the point
			ActivityAreaUIElement activityElement = element != null ? element.GetAncestor(typeof(ActivityAreaUIElement)) as ActivityAreaUIElement: null ;

			// return null if the activity area was not found
			if ( activityElement == null )
                return null;

            // The second argument is passed as true. The result can be null when the point is
            // outside any activity area.
            return activityElement.GetNearestTimeSlotElement(point, true);	
		}
		#endregion // DateTimeElementFromPoint 	
		
		#region UIActionNotifier

		internal TimelineViewUIActionNotifier UIActionNotifier
		{
			get
			{
				if(this.uIActionNotifier == null)
					this.uIActionNotifier = new TimelineViewUIActionNotifier( this );

				return this.uIActionNotifier;
			}
		}
		#endregion UIActionNotifier

        
        #region ScrollManager

		internal TimelineViewScrollManager ScrollManager
		{
			get
			{
				if(this.scrollManager == null)
					this.scrollManager = new TimelineViewScrollManager( this );

				return this.scrollManager;
			}
		}
		#endregion //ScrollManager 

		#region ITimelineControl Members
        internal bool OwnerResizingHelper( AdjustableUIElement element, RectDelegate invertRectImpl, _OwnerResizeInfo resizeInfo, TimelineViewAdjustableElementResizingPhase phase, UIAction action )
        {
            return this.OwnerResizingHelper( element, invertRectImpl, resizeInfo, phase, action, null );
        }
        /// <summary>
        /// Handles each phase of an owner row drag. Row height is expressed as how many owners fit
        /// in view, and the value committed is MaximumOwnersInView. A null delta during Continuing
        /// returns false.
        /// </summary>
        internal bool OwnerResizingHelper( AdjustableUIElement element, RectDelegate invertRectImpl, _OwnerResizeInfo resizeInfo, TimelineViewAdjustableElementResizingPhase phase, UIAction action, int? delta )
		{
			TimelineViewUIActionNotifier notifier = this.UIActionNotifier;

			switch ( phase )
			{
				case TimelineViewAdjustableElementResizingPhase.Beginning:
				{
					RowResizingEventArgs e = new RowResizingEventArgs(action, element, phase, this.MaximumOwnersInView);

					notifier.FireEvent(TimelineViewUINotification.RowResizing, e);

					// see if the event was cancelled
					//
					if (e.Cancel)
						return false;

					resizeInfo.Start( invertRectImpl );
					break;
				}

				case TimelineViewAdjustableElementResizingPhase.Continuing:
				{
					if ( null == delta )
						return false;
					
					TimelineViewMetrics metrics = this.Metrics;

					Rectangle ownersArea = Rectangle.Empty;
int ownersInView = 0;
                    // GetOwnerWidth is named for width, but its value is compared with the row height
                    // minimum and divided into the area height, so it is the row height.
                    int ownerHeight = metrics.GetOwnerWidth(out ownersArea, out ownersInView);

					ownerHeight = ownerHeight + delta.Value;
					if ( ownerHeight < this.MinimumRowResizeHeightResolved )
						return true;

					// Integer division turns the dragged height into a whole owner count. For
					// example, a 300-pixel area with 70-pixel rows gives 4 owners in view. A
					// height under the minimum has already returned, so the divisor is positive as
					// long as that minimum is positive.
					int ownersInViewResized = Math.Max(ownersArea.Height / ownerHeight, 1);

					// compare against the last resized count if there is one
					int lastOwnersInView = resizeInfo.LastOwnersInView != null ? resizeInfo.LastOwnersInView.Value : ownersInView;

					int numVisibleOwners = this.CalendarInfo.VisibleOwners.Count;

					// A count greater than the number of visible owners is ignored, and the drag
					// continues.
					if (ownersInViewResized > numVisibleOwners)
						return true;

					if( ownersInViewResized != lastOwnersInView)
					{
						RowResizingEventArgs e = new RowResizingEventArgs(action, element, phase, ownersInViewResized);

						notifier.FireEvent(TimelineViewUINotification.RowResizing, e);

						// see if the event was cancelled
						//
						if (e.Cancel)
						return false;

						// Rows are snapped to equal heights for the new count, e.g. 300 / 4 = 75,
						// so the guide lines fill the area evenly.
						ownerHeight = ownersArea.Height / ownersInViewResized;

						resizeInfo.LastOwnersInView = ownersInViewResized;

						// The old guide lines are inverted again to erase them before the new set
						// is built, and the new set is inverted to show it.
						resizeInfo.InvertRects( invertRectImpl, true );

						int lineTop = ownersArea.Top;

						// The loop is inclusive, so count + 1 two-pixel lines are drawn, covering
						// both the top and bottom edges of every row.
						for(int i=0; i <= ownersInViewResized; i++)
						{
							Rectangle rect = new Rectangle(ownersArea.Left, lineTop, ownersArea.Width, 2);

							lineTop += ownerHeight;

							resizeInfo.InvertedRects.Add(rect);
						}

						resizeInfo.InvertRects( invertRectImpl, false );
					}

					break;
				}

				case TimelineViewAdjustableElementResizingPhase.Canceling:
				{
					// notify the app that the item is canceling
					//
					RowResizingEventArgs e = new RowResizingEventArgs(action, element, phase, this.MaximumOwnersInView);

					notifier.FireEvent(TimelineViewUINotification.RowResizing, e);

					resizeInfo.End( invertRectImpl );
					break;
				}

				case TimelineViewAdjustableElementResizingPhase.Ending:
				{
					// Nothing is committed unless a resize is in progress and the count changed at
					// least once during the drag. The committed value is at least 1.
					if ( resizeInfo.InProgress && resizeInfo.LastOwnersInView != null)
					{
						int maxOwnersInView = Math.Max( resizeInfo.LastOwnersInView.Value, 1 );
						RowResizingEventArgs args2 = new RowResizingEventArgs( action, element, phase, maxOwnersInView );

						notifier.FireEvent( TimelineViewUINotification.RowResizing, args2 );

						// see if the event was cancelled
						//
						if ( args2.Cancel )
							return false;
						
						this.MaximumOwnersInView = maxOwnersInView;

						// notify the app about the resize
						//
						RowResizedEventArgs args = new RowResizedEventArgs( 
							action, element, maxOwnersInView );

						notifier.FireEvent( TimelineViewUINotification.RowResized, args );
					}
					break;
				}
			}//end switch

			return true;
		}

		internal bool ColumnResizingHelper( AdjustableUIElement element, RectDelegate invertRectImpl, TimelineViewAdjustableElementResizingPhase phase, UIAction action, int? lastWidth, int? newWidth )
		{
			return UltraTimelineView.ColumnResizingHelper( this, element, invertRectImpl, phase, action, lastWidth, newWidth );
		}

		/// <summary>
		/// Static so that any ITimelineControl can share the column resize logic. It returns false
		/// when a phase cannot proceed or its event is cancelled; otherwise it returns true,
		/// including when a too-narrow width is ignored.
		/// </summary>
		internal static bool ColumnResizingHelper( ITimelineControl timelineControl,
			AdjustableUIElement element, RectDelegate invertRectImpl,
			TimelineViewAdjustableElementResizingPhase phase, UIAction action,
			int? lastWidth, int? newWidth )
		{
			Rectangle columnHeaderResizeArea = timelineControl.Metrics.TimelineColumnHeaderResizeArea;
			Rectangle resizeLayout = Rectangle.Empty;

			switch ( phase )
			{
				case TimelineViewAdjustableElementResizingPhase.Beginning:
				{
					ColumnResizingEventArgs e = new ColumnResizingEventArgs( 
						action, element, phase, timelineControl.ColumnWidthResolved );

					timelineControl.UIActionNotifier.FireEvent( TimelineViewUINotification.ColumnResizing, e );

					// see if the event was cancelled
					//
					if ( e.Cancel )
						return false;

					Rectangle clientRect = element.Rect;
					// The resize indicator is a 1-pixel-wide vertical strip at the element's left
					// edge plus the width, spanning the column header resize area. lastWidth must
					// be non-null here, or the cast throws.
					resizeLayout = new Rectangle( clientRect.X + (int)lastWidth, columnHeaderResizeArea.Top, 1, columnHeaderResizeArea.Height );

					invertRectImpl( resizeLayout );
					break;
				}

				case TimelineViewAdjustableElementResizingPhase.Continuing:
				{
					if ( null == newWidth || null == lastWidth )
						return false;

                    // A width below the minimum is ignored rather than rejected: returning true
                    // keeps the drag going without moving the indicator.
                    if (newWidth.Value < timelineControl.MinimumColumnResizeWidthResolved && newWidth != null)
						return true;

					// don't fire resizing events if resizing dimension didn't change
					//
					if (newWidth.Value != lastWidth)
					{
						// notify the app that the item is resizing
						ColumnResizingEventArgs e = new ColumnResizingEventArgs(
							action, element, phase, newWidth.Value );

						timelineControl.UIActionNotifier.FireEvent( TimelineViewUINotification.ColumnResizing, e );

						// see if the event was cancelled
						if ( e.Cancel )
							return false;
					}

					// Use some simple inverted rects to
					// indicate the resized cell
					//

					// First remove the dotted line at its current location.
					Rectangle clientRect = element.Rect;
					resizeLayout = new Rectangle(
						clientRect.X + (int)lastWidth, 
						columnHeaderResizeArea.Top, 1, 
						columnHeaderResizeArea.Height );

					invertRectImpl( resizeLayout );

					// Then show the dotted line at its new location.
					resizeLayout = new Rectangle(
						element.Rect.X + (int)newWidth, 
						columnHeaderResizeArea.Top, 1, 
						columnHeaderResizeArea.Height );

					invertRectImpl( resizeLayout );
					break;
				}

				case TimelineViewAdjustableElementResizingPhase.Canceling:
				{
					// notify the app that the item is canceling
					//
					ColumnResizingEventArgs e = new ColumnResizingEventArgs(
						action, element, phase, timelineControl.ColumnWidthResolved );	

					// Canceling only notifies and does not erase the indicator. Its Cancel flag is
					// not checked.
					timelineControl.UIActionNotifier.FireEvent( TimelineViewUINotification.ColumnResizing, e );
					break;
				}

				case TimelineViewAdjustableElementResizingPhase.Ending:
				{
					// perform system action if appropriate 
					if ( null == newWidth || null == lastWidth )
						return false;

					// The width is clamped to at least 1 pixel before it is reported and applied.
					int columnWidth = System.Math.Max((int)newWidth, 1);

					ColumnResizingEventArgs args1 = new ColumnResizingEventArgs( 
						action, element, phase, columnWidth );

					timelineControl.UIActionNotifier.FireEvent( TimelineViewUINotification.ColumnResizing, args1 );

					// see if the event was cancelled
					//
					if ( args1.Cancel )
						return false;

					TimelineScrollManagerBase scrollManager = timelineControl.ScrollManager;

					// The visible range is captured before the width changes.
					// VisibleDateTimeRangeChanged is raised afterwards only if the start or end
					// actually moved.
					DateTimeRange visibleDateTimeRange = scrollManager.GetVisibleDateTimeRange();
					DateTime originalDateTimeRangeStart = visibleDateTimeRange.StartDateTime;
					DateTime originalDateTimeRangeEnd = visibleDateTimeRange.EndDateTime;

					// now update the size
					timelineControl.ColumnWidth = columnWidth;

					// notify the app about the resize
					ColumnResizedEventArgs args = new ColumnResizedEventArgs( 
						action, element, columnWidth );

					timelineControl.UIActionNotifier.FireEvent( TimelineViewUINotification.ColumnResized, args );

					visibleDateTimeRange = scrollManager.GetVisibleDateTimeRange();

					if ( visibleDateTimeRange.StartDateTime != originalDateTimeRangeStart ||
						visibleDateTimeRange.EndDateTime != originalDateTimeRangeEnd )
					{
						scrollManager.RaiseVisibleDateTimeRangeChanged( VisibleDateTimeRangeChangedReason.ColumnWidth, action );
					}

					break;
				}
			}

			return true;
		}

		internal bool ColumnAutoSizingHelper( ColumnHeaderUIElement element, TimelineViewColumnAutoSizing columnAutoSizing, UIAction action )
		{
			return UltraTimelineView.ColumnAutoSizingHelper( this, element, columnAutoSizing, action );
		}

		/// <summary>
		/// Computes the column width that fits the headers, raises the cancellable ColumnAutoSizing
		/// event, applies the width, then raises ColumnAutoSized. The events fire only when action
		/// is not None, so programmatic sizing applies the width silently. Returns false only when
		/// the event is cancelled.
		/// </summary>
		internal static bool ColumnAutoSizingHelper( ITimelineControl timelineControl,
			ColumnHeaderUIElement element, TimelineViewColumnAutoSizing columnAutoSizing,
			UIAction action )
		{
			TimelineMetricsBase drawInfo = timelineControl.Metrics;
			DateTimeInterval primaryInterval = timelineControl.PrimaryInterval;

			// The starting value is the primary interval's ideal header width. With
			// ColumnAutoSizing other than AllVisibleIntervals, this is the final width.
			int idealWidth = drawInfo.ColumnMetrics[primaryInterval].IdealHeaderWidth;

			int newWidth = idealWidth;

			if (columnAutoSizing == TimelineViewColumnAutoSizing.AllVisibleIntervals)
			{
				// Get the number of minutes of the primary interval for calculations.
				int primaryIntervalMinutes = (int)primaryInterval.NormalSpan.TotalMinutes;
				int timeSlotAreaWidth = drawInfo.TimeSlotAreaWidth;

				DateTimeIntervalsCollectionBase visibleIntervals = timelineControl.VisibleIntervals;

				foreach (DateTimeInterval visibleInterval in visibleIntervals)
				{
					// the column width will be based on the primary interval - ignore that
					if (visibleInterval == primaryInterval)
						continue;

					// to avoid differences in rounding, use the metrics class' methods to figure out what
					// the width is
					int visibleColumnWidth = drawInfo.ColumnMetrics[visibleInterval].IdealHeaderWidth;

					// the ratio of this interval's span to that of the primary interval
					int visibleIntervalMinutes = (int)visibleInterval.NormalSpan.TotalMinutes;
					// This is the number of primary columns one header of this interval spans,
					// e.g. 1440 / 60 = 24 for days over hours. The division relies on the primary
					// span being at least one minute, so primaryIntervalMinutes is never zero.
					double spanRatio = (double)visibleIntervalMinutes / (double)primaryIntervalMinutes;

					// make room for the navigation buttons on the headers that display them
					int navigationButtonWidth = DateNavigationButtonUIElement.ElementSize.Width + DateNavigationButtonUIElement.ElementPadding.Width * 2;

					switch (visibleInterval.DateNavigationButtonVisibilityResolved)
					{
						case TimelineViewDateNavigationButtonVisibility.ShowOnAllHeaders:
							visibleColumnWidth += navigationButtonWidth;
							break;

						case TimelineViewDateNavigationButtonVisibility.ShowOnFirstAndLastHeader:
							// This estimates the header width at the ideal primary column width.
							// If it exceeds the time slot area minus one button width, the header
							// is treated as showing both its first and last buttons, so room for a
							// second button is added.
							int headerWidth = (int)(spanRatio * idealWidth);
							bool showsBothButtons = headerWidth > timeSlotAreaWidth - navigationButtonWidth;

							visibleColumnWidth += navigationButtonWidth;
							if (showsBothButtons)
								visibleColumnWidth += navigationButtonWidth;
							break;
					}

					// Dividing by spanRatio turns a header width into a primary column width. For
					// example, a day header over hourly columns has a ratio of 24; if it needs 240
					// pixels, each hourly column needs Ceiling(240 / 24) = 10. Math.Max keeps the
					// widest requirement over all visible intervals.
					int columnWidth = (int)Math.Ceiling(visibleColumnWidth / spanRatio);
                    newWidth = Math.Max(newWidth, columnWidth);
				}
			}

			// The event args carry newWidth, and the width applied below is newWidth, not a value
			// read back from the args.
			if ( action != UIAction.None )
			{
				// Fire the ColumnAutoSizing event
				//
				ColumnAutoSizingEventArgs args = new ColumnAutoSizingEventArgs( action, element, newWidth );

				timelineControl.UIActionNotifier.FireEvent( TimelineViewUINotification.ColumnAutoSizing, args );

				// see if the event was cancelled
				//
				if ( args.Cancel )
					return false;
			}

			// update the column width
			timelineControl.ColumnWidth = newWidth;
            
			if ( action != UIAction.None )
			{
				// Fire the ColumnAutoSized event
				//
				timelineControl.UIActionNotifier.FireEvent( 
					TimelineViewUINotification.ColumnAutoSized, 
					new ColumnAutoSizedEventArgs( action, element, timelineControl.ColumnWidth ) );
			}

			return true;
		}

		#endregion //ITimelineViewControl Members

		#region ITimelineViewCOntrol methods

		internal bool NavigationButtonClickHelper( DateTimeInterval interval, DateTime startTime, DateTime endTime, DateNavigationDirection navigationDirection, UIAction uiAction )
		{
			return UltraTimelineView.NavigationButtonClickHelper( this, interval, startTime, endTime, navigationDirection, uiAction );
		}

		#region NavigationButtonClickHelper

		internal static bool NavigationButtonClickHelper( ITimelineControl timelineControl,
			DateTimeInterval interval, DateTime startTime, DateTime endTime,
			DateNavigationDirection navigationDirection, UIAction uiAction )
		{
			TimelineViewDateNavigationButtonAction action = interval.DateNavigationButtonActionResolved;

			DateNavigationButtonClickedEventArgs args = new DateNavigationButtonClickedEventArgs( 
				interval, startTime, endTime, action, navigationDirection, uiAction );

			// Handlers may change ButtonAction. The value from the args, not the resolved interval
			// setting, decides what happens next, and None stops navigation.
			timelineControl.RaiseDateNavigationButtonClicked( args );

			// get the action from the args - the user could have overridden it
			action = args.ButtonAction;

			// if they set the value to none return from here
			if ( action == TimelineViewDateNavigationButtonAction.None )
				return false;

			DateTime? nextTimeSlotDate = GetNavigationButtonClickDate( timelineControl, interval, startTime, endTime, navigationDirection, action );

			// Pass in false for closestColumn since this api still needs only the column since it is setting a date.
			//
            return nextTimeSlotDate != null && timelineControl.ScrollManager.EnsureDateTimeVisibleHelper(nextTimeSlotDate.Value, true, false, uiAction);
        }
        #endregion //NavigationButtonClickHelper

		internal DateTime? GetNextDate( DateNavigationDirection navigationDirection )
		{
			return GetNextDate( this, navigationDirection );
		}

		/// <summary>
		/// This navigation has no interval or header range and always scrolls by page, so it serves
		/// as a keyboard or API equivalent of a page button.
		/// </summary>
		internal static DateTime? GetNextDate( ITimelineControl timelineControl, DateNavigationDirection navigationDirection )
		{
			return GetNavigationButtonClickDate( timelineControl,
				null, null, null, navigationDirection, 
				TimelineViewDateNavigationButtonAction.ScrollByPage );
		}
		#endregion //ITimelineViewCOntrol methods

		#region GetNavigationButtonClickDate
		/// <summary>
		/// Returns the date that should be navigated to when a date navigation button is clicked.
		/// </summary>
		/// <param name="interval">The interval whose navigation button was clicked.</param>
		/// <param name="startTime">The start of the range represented by the header.</param>
		/// <param name="endTime">The end of the range represented by the header.</param>
		/// <param name="navigationDirection">The direction to navigate in.</param>
		/// <param name="buttonAction">The action performed by the navigation button.</param>
		/// <returns>The date to navigate to, or null if there is none.</returns>
		internal DateTime? GetNavigationButtonClickDate( DateTimeInterval interval,
			DateTime? startTime, DateTime? endTime, DateNavigationDirection navigationDirection,
			TimelineViewDateNavigationButtonAction buttonAction )
		{
			return GetNavigationButtonClickDate( this,
				interval, startTime, endTime, navigationDirection, buttonAction );
		}
		#endregion //GetNavigationButtonClickDate

		#endregion //Methods
	}
}
