using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSchedule.TimelineView.Section508
{
    /// <summary>
    /// Lists interval labels and column headers in display order, each label just before the first
    /// header of its interval.
    /// </summary>
    internal class IntervalList : AccessibleElementListBase
    {
        #region Constructor

        internal IntervalList(UltraTimelineView control)
            : base(control) { }

        #endregion // Constructor

        #region GetNavigationTarget

        internal UIElement GetNavigationTarget( 
            UIElement item, 
            AccessibleNavigation direction ) 
        {            
            // Get the index of the initial item
            int startIndex = this.flatList.IndexOf(item);

            // if the item is not contained by the current list, then return
            if( startIndex < 0 ) 
                return null;

            switch( direction ) 
            {
                // Left, previous vertically
                case AccessibleNavigation.Left:
                // Right, next vertically
                case AccessibleNavigation.Right:
                // Next, next vertically
                case AccessibleNavigation.Next:
                // Previous, previous vertically
                case AccessibleNavigation.Previous: 
                {
                    // Right and Next move forward; Left and Previous move backward.
                    bool next = direction == AccessibleNavigation.Right || direction == AccessibleNavigation.Next;

                    // Null means the item is not in this list or the step would go past an end.
                    UIElement nextOrPrevious = this.GetNextOrPreviousItem(item, next);

                    // Moving forward past the last header continues into the owner list; moving
                    // backward past the first item yields null.
                    if (null != nextOrPrevious)
                        return nextOrPrevious;

                    // Navigating case
                    return next
                        ? this.control.AccessibleObjectManager.Owners.First
                        : null;
                }
                // Up, previous OM instance vertically
                case AccessibleNavigation.Up:
                // Down, next OM instance vertically
                case AccessibleNavigation.Down: 
                {
                    // Get whether the target is to the 
                    // previous instance in the OM list
                    bool previous = direction == AccessibleNavigation.Up;

                    // Get the bounds for the item
                    System.Drawing.Rectangle rect = item.Rect;

                    // Abort iteration when we reach the end of the
                    // list in the direction of navigation
                    int abortIteration = previous ? -1 : this.flatList.Count;
                    // The search starts at the item itself, which is skipped, and moves toward the
                    // list end in the navigation direction.
                    int iterationStep = previous ? -1 : 1;

                    // Iterate all the items in the list, starting with the 
                    // item itself, in the direction of navigation
                    for (int i = startIndex; i != abortIteration; i += iterationStep )
                    {
                        // Get the current element based on the enumeration index
                        UIElement element = this.flatList[i];

                        // We should continue iteration only if these aren't the same
                        if (element == item)
                            continue;

                        // Get the bounds of the element
                        System.Drawing.Rectangle rectElement = element.Rect;

                        // Set its top to the top of the element being evaluated
                        rectElement.Y = rect.Top;

                        // Set its height to the height of the element being evaluated
                        rectElement.Height = rect.Height;

                        // If the element intersects our element rectangle, it's a match
                        if (rectElement.IntersectsWith(rect))
                            // Return the match
                            return element;
                    }

                    // Without a match, Up and Down yield null here.
                    break;
                }
            }

            // Reached by Up, Down and every direction not handled above.
            return null;
        }

        #endregion // GetNavigationTarget

        #region Overrides

        #region Populate

        internal override void Populate(UltraTimelineView control)
        {
            // The list is reused across repopulations, so stale elements are cleared first.
            if (null == this.flatList)
                this.flatList = new List<UIElement>( 10);
            else
                this.flatList.Clear();

            // Get the visible intervals and its parent UIElement
            DateTimeIntervalsCollectionBase visibleIntervals = control.VisibleIntervals;
            UIElement root = control.UIElement;

            // Declare variables for the element collection and its dictionary
            Infragistics.Win.UIElementsCollection elements = null;
            // Maps each interval to its label element so a column header can find its label in
            // constant time.
            Dictionary<DateTimeInterval, DateTimeIntervalLabelUIElement> intervalLabelUIElementsDictionary = null;

            // Try to get the date time interval label area element
            DateTimeIntervalLabelAreaUIElement intervalLabelArea =
                root.GetDescendant(typeof(DateTimeIntervalLabelAreaUIElement)) as DateTimeIntervalLabelAreaUIElement;

            // Without a label area, only column headers are added.
            if (null != intervalLabelArea)
            {
                // Pre-initialize the dictionary with the number of visible intervals
                intervalLabelUIElementsDictionary = new Dictionary<DateTimeInterval, DateTimeIntervalLabelUIElement>(visibleIntervals.Count);

                elements = intervalLabelArea.ChildElements;

                foreach (UIElement element in elements)
                {
                    DateTimeIntervalLabelUIElement elementConverted = element as DateTimeIntervalLabelUIElement;

                    // Dictionary.Add throws if two label elements share the same interval.
                    if (null != elementConverted)
                        // Add the element to the dictionary, all we'll need is to
                        // get the text of the interval and we'll be done
                        intervalLabelUIElementsDictionary.Add(elementConverted.DateTimeInterval, elementConverted);
                }
            }

            // Try to get the column header area element
            ColumnHeaderAreaUIElement colHeaderAreaElement =
                root.GetDescendant(typeof(ColumnHeaderAreaUIElement)) as ColumnHeaderAreaUIElement;

            // Without a column header area the list stays empty, even when labels were found.
            if (null == colHeaderAreaElement)
                return;

            // Get the children elements to iterate 
            // the column header elements collection
            elements = colHeaderAreaElement.ChildElements;

            // Initialize the last DT Interval to null - we're going to use it compare
            // against and determine whether we should include the current element at the
            // collection element or its DT Interval label element
            DateTimeInterval lastDTInterval = null;

            // Consecutive headers with the same interval share one label, added only before the
            // first of them. This relies on same-interval headers being adjacent, because the
            // comparison is by reference to the last interval only.
            foreach( UIElement element in elements ) 
            {
                // Get a column header element
                ColumnHeaderUIElement columnHeaderUIElement = element as ColumnHeaderUIElement;

                // This should not happen, but play safe
                if (null == columnHeaderUIElement)
                    continue;

                // Get the DT interval
                DateTimeInterval columnHeaderDateTimeInterval = columnHeaderUIElement.DateTimeInterval;

                // If the current element's DT Interval is not the same as the previous one, we might
                // need to add the DT element's label UIElement. At the end, we'll be adding the
                // collection UIElement, but before, let's see if we can include its DT label UIElement.
                if (columnHeaderDateTimeInterval != lastDTInterval)
                {
                    // Update the last DT Interval
                    lastDTInterval = columnHeaderDateTimeInterval;

                    // Only look up the label element if we have a valid interval
                    // elements dictionary and the DT interval has a LabelText
                    if (  null != intervalLabelUIElementsDictionary &&
                        !(string.IsNullOrEmpty(columnHeaderDateTimeInterval.LabelText)))
                    {
                        // Intialize the date time interval element to null
                        DateTimeIntervalLabelUIElement dtElement = null;

                        // Get the label element of the interval
                        if (intervalLabelUIElementsDictionary.TryGetValue(columnHeaderDateTimeInterval, out dtElement))
                        {
                            // If we were able to get it, add it, 
                            // but don't add its children elements
                            this.flatList.Add(dtElement);
                        }
                    }
                }

                // Add the current element
                this.flatList.Add(columnHeaderUIElement);
            }
        }

        #endregion // Populate

        #endregion // Overrides
    }
}
