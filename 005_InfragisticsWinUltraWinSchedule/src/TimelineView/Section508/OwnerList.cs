/*
 * Collects the navigable parts of every owner shown in a timeline view and steps between them for
 * accessibility. Populate walks the owner elements under the client area and, for each one, adds
 * its header when owner headers are shown, then its activity elements, then its activity scroll
 * buttons. GetNavigationTarget moves along that order for Left, Right, Next and Previous. Past the
 * last element it hands off to a scroll bar element, and before the first it goes to the last
 * element of the interval list; both come from the control's accessible object manager. Other
 * directions return null.
 */
using System.Collections.Generic;
using Infragistics.Win.UltraWinSchedule.TimelineView.Section508;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinSchedule.TimelineView.Section508
{
    internal class OwnerList : AccessibleElementListBase
    {
        #region Constructor

        internal OwnerList(UltraTimelineView control)
            : base(control) { }

        #endregion // Constructor

        #region GetNavigationTarget

        internal UIElement GetNavigationTarget(
            UIElement item,
            AccessibleNavigation direction)
        {
            switch( direction ) 
            {
                // Right, next vertically
                case AccessibleNavigation.Right:
                // Left, previous vertically
                case AccessibleNavigation.Left:
                // Next, next vertically
                case AccessibleNavigation.Next:
                // Previous, previous vertically
                case AccessibleNavigation.Previous: 
                {
                    // Right and Next move forward; Left and Previous move back.
                    bool next = direction == AccessibleNavigation.Right || direction == AccessibleNavigation.Next;

                    UIElement nextOrPrevious = this.GetNextOrPreviousItem(item, next);

                    if (null != nextOrPrevious)
                        return nextOrPrevious;

                    // Reached at either end of the list, and also when the item is not in the
                    // list, since GetNextOrPreviousItem returns null in both cases.
                    return next
                        ? this.control.AccessibleObjectManager.GetScrollBarElement(true)
                        : this.control.AccessibleObjectManager.Intervals.Last;
                }
            }
            return null;
        }

        #endregion // GetNavigationTarget

        #region Overrides

        #region Populate

        internal override void Populate(UltraTimelineView control)
        {
            if (null == this.flatList)
                this.flatList = new List<UIElement>(10);
            else
                this.flatList.Clear();
            
            UIElement root = control.UIElement;
            List<OwnerUIElement> ownerUIElementList;

            // Get the owners, both visible and in view and pre-initialize
            // the collection to not exceed its limit
            _ = control.VisibleOwners;

            // This sets only the initial capacity: merged grouping is sized for one owner element,
            // otherwise for the owners in view, and the list still grows if more are found.
            int ownersInViewCount = control.OwnerGroupingStyleResolved == TimelineViewOwnerGroupingStyle.Merged
                ? 1
                : control.OwnersInView;

            ownerUIElementList = new List<OwnerUIElement>(ownersInViewCount);

            ClientAreaUIElement clientAreaElement =
                root.GetDescendant(typeof(ClientAreaUIElement)) as ClientAreaUIElement;

            if (null != clientAreaElement)
            {
                foreach ( UIElement element in clientAreaElement.ChildElements )
                {
                    if (element is OwnerUIElement)
                        ownerUIElementList.Add(element as OwnerUIElement);
                }
            }

            // With no owner elements the list stays empty after the clear above.
            if (ownerUIElementList.Count == 0)
                return;
            
            bool showHeaders = control.OwnerHeadersVisibleResolved;

            foreach (OwnerUIElement element in ownerUIElementList)
            {
                if (showHeaders)
                {
                    OwnerHeaderUIElement ownerHeaderUIElement =
                        element.GetDescendant(typeof(OwnerHeaderUIElement)) as OwnerHeaderUIElement;

                    if (null != ownerHeaderUIElement)
                        this.flatList.Add(ownerHeaderUIElement);
                }

                ActivityAreaUIElement activityAreaUIElement =
                    element.GetDescendant(typeof(ActivityAreaUIElement)) as ActivityAreaUIElement;

                if (null != activityAreaUIElement)
                {
                    // Scroll buttons are held back and appended after all activities of this area,
                    // so they come last for the owner whatever their position among the child
                    // elements.
                    List<ActivityScrollButtonUIElement> buttons =
                        new List<ActivityScrollButtonUIElement>(2);

                    foreach (UIElement areaElement in activityAreaUIElement.ChildElements)
                    {
                        ActivityUIElementBase activityUIElement = areaElement as ActivityUIElementBase;

                        if (null != activityUIElement)
                            this.flatList.Add(activityUIElement);

                        if (areaElement is ActivityScrollButtonUIElement)
                            buttons.Add(areaElement as ActivityScrollButtonUIElement);
                    }

                    foreach (ActivityScrollButtonUIElement button in buttons)
                        this.flatList.Add(button);
                }
            }
        }

        #endregion // Populate

        #endregion // Overrides
    }
}
