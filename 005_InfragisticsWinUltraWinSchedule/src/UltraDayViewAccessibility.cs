/*
 * Supplies the day view control's accessibility data and the lookups its child accessible objects
 * rely on. Name falls back to the control's name, Role defaults to Table, and State is built from
 * the control's Enabled, Visible and Focused flags. The static helpers and element properties
 * search the UI element tree under ControlUIElement by element type or scroll bar orientation, or
 * for the focused day. ProcessSelection turns an AccessibleSelection flag set into pivot, select
 * and unselect calls on a selection manager.
 */
using System;
using System.Collections;
namespace Infragistics.Win.UltraWinSchedule
{
    using System.Windows.Forms;

    using Infragistics.Shared;
    using Infragistics.Win;
    using Infragistics.Win.UltraWinScrollBar;

    public partial class UltraDayView
    {
        internal partial class DayViewAccessibleObject : UltraControlBase.UltraControlAccessibleObject
        {
            public override string Name
            {
                get
                {
                    // A non-empty name from the base object wins; a null or empty one falls
                    // through to the control's Name.
                    string name = base.Name;

                    if (name != null && name.Length > 0)
                        return name;

                    return this.dayView.Name;
                }
                set
                {
                    base.Name = value;
                }
            }

            public override AccessibleObject Navigate(AccessibleNavigation navdir)
            {
                switch (navdir)
                {
                    case AccessibleNavigation.FirstChild:
                        return this.GetChild(1);

                    case AccessibleNavigation.LastChild:
                        int childCount = this.GetChildCount();
                        return this.GetChild(childCount - 1);

                    default:
                        return base.Navigate(navdir);
                }
            }

            public override AccessibleRole Role
            {
                get
                {
                    // Table is reported only while the control's AccessibleRole is left at
                    // Default; any explicit role defers to the base implementation.
                    if (this.dayView.AccessibleRole != AccessibleRole.Default)
                        return base.Role;

                    return AccessibleRole.Table;
                }
            }

            public override AccessibleStates State
            {
                get
                {
                    // Disabled takes precedence: a disabled control reports Unavailable alone,
                    // whether visible or not. Only an enabled, visible control is Focusable, and
                    // only then is Focused checked.
                    AccessibleStates state = AccessibleStates.None;

                    if (!this.dayView.Enabled)
                    {
                        state |= AccessibleStates.Unavailable;
                    }
                    else if (this.dayView.Visible)
                    {
                        state |= AccessibleStates.Focusable;

                        if (this.dayView.Focused)
                            state |= AccessibleStates.Focused;
                    }
                    else
                    {
                        state |= AccessibleStates.Invisible;
                    }

                    // Offscreen is added in every branch when Bounds is empty, so it can combine
                    // with Unavailable, Focusable or Invisible.
                    if (this.Bounds.IsEmpty)
                        state |= AccessibleStates.Offscreen;

                    return state;
                }
            }

            public override string Description
            {
                get
                {
                    string displayName = SR.GetString("DayViewAccessibleObject_DisplayName");
                    // Uses the Name property above, so the control-name fallback carries into the
                    // description, giving text of the form "display name (control name)".
                    return string.Format("{0} ({1})", displayName, this.Name);
                }
            }

            /// <summary>
            /// Returns null unless the control contains the focus and an active day, the control
            /// element and a matching DayUIElement all exist.
            /// </summary>
            private AccessibleObject ActiveDayAccessibleInstance
            {
                get
                {
                    if (!this.dayView.ContainsFocus)
                        return null;

                    UltraCalendarInfo calendarInfo = this.dayView.CalendarInfo;
                    Day activeDay = calendarInfo.ActiveDay;

                    if (activeDay == null)
                        return null;

                    UIElement controlElement = this.dayView.ControlUIElement;

                    if (controlElement == null)
                        return null;

                    // Only the two owner grouping styles count as grouping; with any other style
                    // the active owner is ignored.
                    bool isGrouping = this.dayView.GroupingStyle == DayViewGroupingStyle.DateWithinOwner ||
                        this.dayView.GroupingStyle == DayViewGroupingStyle.OwnerWithinDate;

                    Owner activeOwner = isGrouping ? this.dayView.ActiveOwner : null;

                    object[] contexts;
                    // Without grouping, or with no active owner, the day element is matched by
                    // date alone; with grouping the owner is added so the element in the active
                    // owner's column is picked.
                    if (!isGrouping || activeOwner == null)
                        contexts = new object[] { activeDay.Date };
                    else
                        contexts = new object[] { activeDay.Date, activeOwner };

                    Infragistics.Win.UltraWinSchedule.DayView.DayUIElement dayElement =
                        controlElement.GetDescendant(typeof(Infragistics.Win.UltraWinSchedule.DayView.DayUIElement), contexts) as Infragistics.Win.UltraWinSchedule.DayView.DayUIElement;

                    if (dayElement == null)
                        return null;

                    return dayElement.AccessibilityInstance;
                }
            }

            /// <summary>
            /// Searches direct children only. The index counts just the children whose type is
            /// typeofChild or a subclass, starting at zero. For children [A, T, B, T] and index 1
            /// the fourth child is returned. A null parent, no children or too few matches give
            /// null.
            /// </summary>
            internal static UIElement GetChildUIElement(UIElement parentElement, Type typeofChild, int index)
            {
                if (parentElement == null)
                    return null;

                UIElementsCollection children = parentElement.ChildElements;
                int count = children != null ? children.Count : 0;
                int matchIndex = -1;

                for (int i = 0; i < count; i++)
                {
                    UIElement child = children[i];

                    if (child.GetType() == typeofChild || child.GetType().IsSubclassOf(typeofChild))
                    {
                        matchIndex++;

                        if (matchIndex == index)
                            return child;
                    }
                }

                return null;
            }

            /// <summary>
            /// Never returns null: a null parent or type yields an empty list. Only direct children
            /// are collected, since recursion is off.
            /// </summary>
            internal static ArrayList GetChildUIElements(UIElement parentElement, Type typeofChild)
            {
                ArrayList list = new ArrayList();
                GetDescendantUIElements(parentElement, typeofChild, ref list, false);
                return list;
            }

            /// <summary>
            /// With recursive set, the walk is depth first and a child is added before its own
            /// descendants. A child's descendants are searched even when the child itself does not
            /// match.
            /// </summary>
            internal static void GetDescendantUIElements(UIElement parentElement, Type typeofDescendant, ref ArrayList list, bool recursive)
            {
                if (parentElement == null || typeofDescendant == null)
                    return;

                UIElementsCollection children = parentElement.ChildElements;
                int count = children != null ? children.Count : 0;

                for (int i = 0; i < count; i++)
                {
                    UIElement child = children[i];

                    if (child.GetType() == typeofDescendant || child.GetType().IsSubclassOf(typeofDescendant))
                        list.Add(child);

                    if (recursive)
                        GetDescendantUIElements(child, typeofDescendant, ref list, true);
                }
            }

            internal ScrollBarUIElement GetScrollBarUIElement(System.Windows.Forms.Orientation orientation)
            {
                UIElement parentElement = null;

                // The vertical scroll bar is looked for among the control element's direct
                // children, the horizontal one among the main element's direct children.
                if (orientation == System.Windows.Forms.Orientation.Vertical)
                    parentElement = this.dayView.ControlUIElement;
                else
                    parentElement = this.MainElement;

                if (parentElement == null)
                    return null;

                UIElementsCollection children = parentElement.ChildElements;
                int count = children != null ? children.Count : 0;

                // The first child with the requested orientation is returned; null when none
                // matches or the parent element is missing.
                for (int i = 0; i < count; i++)
                {
                    ScrollBarUIElement scrollBarElement = children[i] as ScrollBarUIElement;

                    if (scrollBarElement != null && scrollBarElement.Orientation == orientation)
                        return scrollBarElement;
                }

                return null;
            }

            /// <summary>
            /// Yields the MainUIElement that GetDescendant finds under the control element, or null
            /// when none is found. The heading and day area properties below work the same way for
            /// their types.
            /// </summary>
            internal Infragistics.Win.UltraWinSchedule.DayView.MainUIElement MainElement
            {
                get
                {
                    return this.dayView.ControlUIElement.GetDescendant(typeof(Infragistics.Win.UltraWinSchedule.DayView.MainUIElement)) as Infragistics.Win.UltraWinSchedule.DayView.MainUIElement;
                }
            }

            internal Infragistics.Win.UltraWinSchedule.DayView.HeadingAreaUIElement HeadingAreaElement
            {
                get
                {
                    return this.dayView.ControlUIElement.GetDescendant(typeof(Infragistics.Win.UltraWinSchedule.DayView.HeadingAreaUIElement)) as Infragistics.Win.UltraWinSchedule.DayView.HeadingAreaUIElement;
                }
            }

            internal Infragistics.Win.UltraWinSchedule.DayView.DayAreaUIElement DayAreaElement
            {
                get
                {
                    return this.dayView.ControlUIElement.GetDescendant(typeof(Infragistics.Win.UltraWinSchedule.DayView.DayAreaUIElement)) as Infragistics.Win.UltraWinSchedule.DayView.DayAreaUIElement;
                }
            }

            internal ScrollBarUIElement VerticalScrollBarElement
            {
                get { return this.GetScrollBarUIElement(System.Windows.Forms.Orientation.Vertical); }
            }

            internal ScrollBarUIElement HorizontalScrollBarElement
            {
                get { return this.GetScrollBarUIElement(System.Windows.Forms.Orientation.Horizontal); }
            }

            internal static void ProcessSelection(ISelectionManager selectionManager, ISelectableItem selectableItem, AccessibleSelection flags)
            {
                if (selectionManager == null || selectableItem == null)
                    return;

                // A None flag set changes nothing, not even the pivot.
                if (flags == AccessibleSelection.None)
                    return;

                bool extendSelection = (flags & AccessibleSelection.ExtendSelection) == AccessibleSelection.ExtendSelection;

                // Time slots and days treat adding to the selection as extending it.
                if (selectableItem is SelectableTimeSlot || selectableItem is VisibleDay)
                    extendSelection = extendSelection || (flags & AccessibleSelection.AddSelection) == AccessibleSelection.AddSelection;

                bool takeSelection = (flags & AccessibleSelection.TakeSelection) == AccessibleSelection.TakeSelection;
                bool takeFocus = (flags & AccessibleSelection.TakeFocus) == AccessibleSelection.TakeFocus;
                bool removeSelection = (flags & AccessibleSelection.RemoveSelection) == AccessibleSelection.RemoveSelection;

                // TakeSelection overrides any extend request, so only this single item is selected
                // or unselected below.
                if (takeSelection)
                    extendSelection = false;

                // The pivot is moved before any selection change and is told whether the selection
                // is being extended. For TakeSelection plus TakeFocus the pivot is set with extend
                // false and then the item is selected.
                if (takeFocus)
                    selectionManager.SetPivotItem(selectableItem, extendSelection);

                if (takeSelection)
                {
                    // RemoveSelection combined with TakeSelection unselects the item instead of
                    // selecting it; both calls pass true.
                    if (removeSelection)
                    {
                        selectionManager.UnselectItem(selectableItem, true);
                        return;
                    }

                    selectionManager.SelectItem(selectableItem, true);
                    return;
                }

                // Without TakeSelection or an extend request, nothing more happens. For example,
                // AddSelection alone on an appointment changes no selection, because only time
                // slots and days turn AddSelection into an extend.
                if (extendSelection)
                {
                    if (removeSelection)
                    {
                        // Extending with RemoveSelection unselects the range up to this item;
                        // otherwise the range is selected. Both range calls pass false.
                        selectionManager.UnselectRange(selectableItem, false);
                        return;
                    }

                    selectionManager.SelectRange(selectableItem, false);
                }
            }

            /// <summary>
            /// Roles given to the child element accessible objects: time slots and appointments
            /// report Cell, day and group containers report Grouping, group headers report
            /// ColumnHeader and the more items indicator reports Indicator.
            /// </summary>
            internal static readonly AccessibleRole AccessibleRole_TimeSlotUIElement = AccessibleRole.Cell;
            internal static readonly AccessibleRole AccessibleRole_AppointmentUIElement = AccessibleRole.Cell;
            internal static readonly AccessibleRole AccessibleRole_AllDayEventAreaDayUIElement = AccessibleRole.Grouping;
            internal static readonly AccessibleRole AccessibleRole_DayUIElement = AccessibleRole.Grouping;
            internal static readonly AccessibleRole AccessibleRole_GroupColumnHeaderUIElementBase = AccessibleRole.ColumnHeader;
            internal static readonly AccessibleRole AccessibleRole_GroupUIElement = AccessibleRole.Grouping;
            internal static readonly AccessibleRole AccessibleRole_Office2007MoreItemsIndicatorUIElement = AccessibleRole.Indicator;
        }
    }
}
