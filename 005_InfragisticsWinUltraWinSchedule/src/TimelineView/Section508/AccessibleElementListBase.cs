/*
 * Keeps an ordered flat list of UI elements of a timeline view control so accessibility navigation
 * can step through them. The constructor stores the control and then calls the abstract Populate,
 * so each derived list is filled as soon as it is built. Position lookups return null instead of
 * throwing when the list is empty or an index is out of range, and GetNextOrPreviousItem moves one
 * step along the list order.
 */
using System;
using System.Collections.Generic;
using Infragistics.Win.UltraWinSchedule.TimelineView.Section508;
using Infragistics.Shared;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSchedule.TimelineView.Section508
{
    internal abstract class AccessibleElementListBase
    {
        #region Fields

        /// <summary>
        /// List order is the navigation order; each derived Populate creates this list or clears
        /// it, then refills it.
        /// </summary>
        internal List<UIElement> flatList;

        internal UltraTimelineView control;

        #endregion // Fields

        #region Methods

        #region Abstract Methods

        /// <summary>
        /// Called from the base constructor, so it runs before the body of any derived constructor.
        /// </summary>
        internal abstract void Populate(UltraTimelineView control);

        #endregion // Abstract Methods

        #region Constructor

        internal AccessibleElementListBase(UltraTimelineView control)
        {
            this.control = control;
            this.Populate(control);
        }

        #endregion // Constructor

        #region GetNextOrPreviousItem

        internal UIElement GetNextOrPreviousItem(UIElement item, bool next)
        {
            int index = -1;

            // Get the index of the initial item
            int startIndex = this.flatList.IndexOf(item);

            // An item that is not in the list has no neighbour.
            if (startIndex < 0)
                return null;

            bool previous = !next;

            // Get the new index of the item one previous or next the item by index
            index = previous ? startIndex - 1 : startIndex + 1;
            // Clamping keeps the index inside the list. With three items, previous from index 0
            // gives -1, which clamps to 0, the item itself, so null is returned below; next from
            // index 2 clamps back to 2 in the same way.
            index = Math.Max(0, index);
            index = Math.Min(index, this.flatList.Count - 1);

            UIElement element = index == -1 ? null : this.flatList[index];
            

            // Don't return any element if we're going off bounds
            return element == item ? null : element;

        }

        #endregion // GetNextOrPreviousItem

        #endregion // Methods

        #region Properties

        #region Public

        #region Count

        internal int Count
        {
            get { return this.flatList.Count; }
        }

        #endregion // Count

        #region Indexer

        internal UIElement this[int index]
        {
            get
            {
                if (index < 0 || index >= this.flatList.Count)
                    return null;

                return this.flatList[index];
            }
        }

        #endregion // Indexer

        #region First

        internal UIElement First
        {
            get
            {
                return 0 != this.flatList.Count
                    ? this.flatList[0]
                    : null;
            }
        }

        #endregion // First

        #region Last

        internal UIElement Last
        {
            get
            {
                return 0 != this.flatList.Count
                    ? this.flatList[this.flatList.Count-1]
                    : null;
            }
        }

        #endregion // Last

        #endregion // Public

        #endregion // Properties
    }
}
