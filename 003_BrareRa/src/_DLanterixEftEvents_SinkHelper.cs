/*
 * Receives notifications through the _DLanterixEftEvents interface and relays each one to a
 * matching delegate field of this class. Each event method checks its own delegate and, when one
 * is set, calls it with the event's arguments unchanged; when none is set, the notification is
 * dropped and the method returns normally. The constructor clears the cookie field and every
 * delegate, so a new instance ignores every event until code assigns the delegates it needs.
 * ClassInterfaceType.None means COM gets no generated class interface, so callers reach the object
 * only through the event interface it implements.
 */
using System.Runtime.InteropServices;

namespace BrareRa
{
    [ClassInterface(ClassInterfaceType.None)]
    public sealed partial class _DLanterixEftEvents_SinkHelper : _DLanterixEftEvents
    {
        /// <summary>
        /// Being internal, this constructor can be called only from inside this assembly, so
        /// outside code cannot build a sink and set its own delegates through this path.
        /// </summary>
        internal _DLanterixEftEvents_SinkHelper()
        {
            // The cookie starts at zero. Nothing in these methods reads it; dispatching an event
            // depends only on which delegates are set.
            m_dwCookie = 0;
            // Setting every delegate to null means a freshly built sink treats every incoming
            // event as a no-op. For example, a CardSwipeEvent arriving before its delegate is
            // assigned fails the null check and returns without doing anything. The list must keep
            // one entry per event method if new events are added, so each starts out unhandled.
            m_GetPendingEventDelegate = null;
            m_TestCommsEventDelegate = null;
            m_CommsTestEventDelegate = null;
            m_SetAutoLogonTimeEventDelegate = null;
            m_SetFocusEventDelegate = null;
            m_CentralSettlementEventDelegate = null;
            m_LicenseEventDelegate = null;
            m_DisplayEventDelegate = null;
            m_LanterixReserved7Delegate = null;
            m_LanterixReserved6Delegate = null;
            m_SettlementEventDelegate = null;
            m_ShowDialogEventDelegate = null;
            m_KeyDownEventDelegate = null;
            m_SetupPinPadEventDelegate = null;
            m_JournalViewerEventDelegate = null;
            m_PrintReceiptEventDelegate = null;
            m_LanterixReserved5Delegate = null;
            m_SoftwareActivateEventDelegate = null;
            m_SoftwareDownloadEventDelegate = null;
            m_LanterixReserved4Delegate = null;
            m_SettlementReconcileEventDelegate = null;
            m_RequestCommsEventDelegate = null;
            m_InvokeAppletEventDelegate = null;
            m_GetLastReceiptEventDelegate = null;
            m_ControlPanelEventDelegate = null;
            m_LanterixReserved3Delegate = null;
            m_LanterixReserved2Delegate = null;
            m_LanterixReserved1Delegate = null;
            m_InProgressDelegate = null;
            m_DisplaySettlementEventDelegate = null;
            m_CardSwipeEventDelegate = null;
            m_TransactionEventDelegate = null;
            m_ReprintReceiptEventDelegate = null;
            m_QueryCardEventDelegate = null;
            m_LogonEventDelegate = null;
            m_DisplayStatusEventDelegate = null;
            m_ConfigMerchantEventDelegate = null;
            m_ChequeVerifyEventDelegate = null;
            m_GetLastTransactionEventDelegate = null;
            m_StatusEventDelegate = null;
            m_SettlementEnquiryEventDelegate = null;
            m_SettlementCutoverEventDelegate = null;
            m_SelfTestEventDelegate = null;
        }

        /// <summary>
        /// This method shows the pattern that every other event method in the class copies: test
        /// one delegate field, call it if present, and otherwise return silently.
        /// </summary>
        public void GetPendingEvent()
        {
            // The null check is what makes an unassigned event harmless. Without it, calling a
            // null delegate would throw a NullReferenceException back to the code that raised the
            // notification.
            if (m_GetPendingEventDelegate != null)
            {
                m_GetPendingEventDelegate();
                // Returning here ends the method right after the handler runs. Any exception
                // thrown by the handler is not caught in this method and passes straight back to
                // the caller.
                return;
            }
        }

        public void TestCommsEvent()
        {
            if (m_TestCommsEventDelegate != null)
            {
                m_TestCommsEventDelegate();
                return;
            }
        }

        public void CommsTestEvent()
        {
            if (m_CommsTestEventDelegate != null)
            {
                m_CommsTestEventDelegate();
                return;
            }
        }

        public void SetAutoLogonTimeEvent()
        {
            if (m_SetAutoLogonTimeEventDelegate != null)
            {
                m_SetAutoLogonTimeEventDelegate();
                return;
            }
        }

        public void SetFocusEvent()
        {
            if (m_SetFocusEventDelegate != null)
            {
                m_SetFocusEventDelegate();
                return;
            }
        }

        public void CentralSettlementEvent()
        {
            if (m_CentralSettlementEventDelegate != null)
            {
                m_CentralSettlementEventDelegate();
                return;
            }
        }

        public void LicenseEvent()
        {
            if (m_LicenseEventDelegate != null)
            {
                m_LicenseEventDelegate();
                return;
            }
        }

        public void DisplayEvent()
        {
            if (m_DisplayEventDelegate != null)
            {
                m_DisplayEventDelegate();
                return;
            }
        }

        /// <summary>
        /// The reserved notifications are handled like every other event. If a delegate is
        /// assigned, it is called with no arguments, and otherwise the call is ignored.
        /// </summary>
        public void LanterixReserved7()
        {
            if (m_LanterixReserved7Delegate != null)
            {
                m_LanterixReserved7Delegate();
                return;
            }
        }

        public void LanterixReserved6()
        {
            if (m_LanterixReserved6Delegate != null)
            {
                m_LanterixReserved6Delegate();
                return;
            }
        }

        public void SettlementEvent()
        {
            if (m_SettlementEventDelegate != null)
            {
                m_SettlementEventDelegate();
                return;
            }
        }

        public void ShowDialogEvent()
        {
            if (m_ShowDialogEventDelegate != null)
            {
                m_ShowDialogEventDelegate();
                return;
            }
        }

        /// <summary>
        /// Key presses are forwarded as two integers exactly as received. This method does not
        /// check or translate them, so keyCode and shiftState mean whatever the event source put in
        /// them.
        /// </summary>
        public void KeyDownEvent(int keyCode, int shiftState)
        {
            if (m_KeyDownEventDelegate != null)
            {
                // The two values are passed in the same order they arrived, keyCode first and
                // shiftState second. A handler that swapped its parameters would misread every key
                // press.
                m_KeyDownEventDelegate(keyCode, shiftState);
                return;
            }
        }

        public void SetupPinPadEvent()
        {
            if (m_SetupPinPadEventDelegate != null)
            {
                m_SetupPinPadEventDelegate();
                return;
            }
        }

        public void JournalViewerEvent()
        {
            if (m_JournalViewerEventDelegate != null)
            {
                m_JournalViewerEventDelegate();
                return;
            }
        }

        /// <summary>
        /// The receipt type string goes to the handler unchanged. It is not checked for null or
        /// empty, so a handler must deal with either case itself.
        /// </summary>
        public void PrintReceiptEvent(string receiptType)
        {
            if (m_PrintReceiptEventDelegate != null)
            {
                // Only one delegate field is called here, so one receipt notification runs one
                // handler call. Any further handling, such as printing, happens inside that
                // handler.
                m_PrintReceiptEventDelegate(receiptType);
                return;
            }
        }

        public void LanterixReserved5()
        {
            if (m_LanterixReserved5Delegate != null)
            {
                m_LanterixReserved5Delegate();
                return;
            }
        }

        public void SoftwareActivateEvent()
        {
            if (m_SoftwareActivateEventDelegate != null)
            {
                m_SoftwareActivateEventDelegate();
                return;
            }
        }

        public void SoftwareDownloadEvent()
        {
            if (m_SoftwareDownloadEventDelegate != null)
            {
                m_SoftwareDownloadEventDelegate();
                return;
            }
        }

        public void LanterixReserved4()
        {
            if (m_LanterixReserved4Delegate != null)
            {
                m_LanterixReserved4Delegate();
                return;
            }
        }

        public void SettlementReconcileEvent()
        {
            if (m_SettlementReconcileEventDelegate != null)
            {
                m_SettlementReconcileEventDelegate();
                return;
            }
        }

        /// <summary>
        /// The port and the requested flag are passed on together in one call, so the handler sees
        /// both values from the same notification.
        /// </summary>
        public void RequestCommsEvent(string port, bool requested)
        {
            // If no handler is set, both the port and the requested flag are dropped together. The
            // event source gets no sign that the request went unhandled.
            if (m_RequestCommsEventDelegate != null)
            {
                m_RequestCommsEventDelegate(port, requested);
                return;
            }
        }

        public void InvokeAppletEvent()
        {
            if (m_InvokeAppletEventDelegate != null)
            {
                m_InvokeAppletEventDelegate();
                return;
            }
        }

        public void GetLastReceiptEvent()
        {
            if (m_GetLastReceiptEventDelegate != null)
            {
                m_GetLastReceiptEventDelegate();
                return;
            }
        }

        public void ControlPanelEvent()
        {
            if (m_ControlPanelEventDelegate != null)
            {
                m_ControlPanelEventDelegate();
                return;
            }
        }

        public void LanterixReserved3()
        {
            if (m_LanterixReserved3Delegate != null)
            {
                m_LanterixReserved3Delegate();
                return;
            }
        }

        public void LanterixReserved2()
        {
            if (m_LanterixReserved2Delegate != null)
            {
                m_LanterixReserved2Delegate();
                return;
            }
        }

        public void LanterixReserved1()
        {
            if (m_LanterixReserved1Delegate != null)
            {
                m_LanterixReserved1Delegate();
                return;
            }
        }

        /// <summary>
        /// The progress flag is passed through as received. A handler that tracks busy state must
        /// rely on the event source to send both true and false, because this method keeps no state
        /// of its own.
        /// </summary>
        public void InProgress(bool inProgress)
        {
            if (m_InProgressDelegate != null)
            {
                // This method remembers nothing between calls. Two true notifications in a row
                // reach the handler twice, and no false is ever made up by this code.
                m_InProgressDelegate(inProgress);
                return;
            }
        }

        public void DisplaySettlementEvent()
        {
            if (m_DisplaySettlementEventDelegate != null)
            {
                m_DisplaySettlementEventDelegate();
                return;
            }
        }

        public void CardSwipeEvent()
        {
            if (m_CardSwipeEventDelegate != null)
            {
                m_CardSwipeEventDelegate();
                return;
            }
        }

        /// <summary>
        /// Like the other events without arguments, this method carries no data. A handler must get
        /// any transaction details by other means after this call tells it the event happened.
        /// </summary>
        public void TransactionEvent()
        {
            if (m_TransactionEventDelegate != null)
            {
                m_TransactionEventDelegate();
                return;
            }
        }

        public void ReprintReceiptEvent()
        {
            if (m_ReprintReceiptEventDelegate != null)
            {
                m_ReprintReceiptEventDelegate();
                return;
            }
        }

        public void QueryCardEvent()
        {
            if (m_QueryCardEventDelegate != null)
            {
                m_QueryCardEventDelegate();
                return;
            }
        }

        public void LogonEvent()
        {
            if (m_LogonEventDelegate != null)
            {
                m_LogonEventDelegate();
                return;
            }
        }

        public void DisplayStatusEvent()
        {
            if (m_DisplayStatusEventDelegate != null)
            {
                m_DisplayStatusEventDelegate();
                return;
            }
        }

        public void ConfigMerchantEvent()
        {
            if (m_ConfigMerchantEventDelegate != null)
            {
                m_ConfigMerchantEventDelegate();
                return;
            }
        }

        public void ChequeVerifyEvent()
        {
            if (m_ChequeVerifyEventDelegate != null)
            {
                m_ChequeVerifyEventDelegate();
                return;
            }
        }

        public void GetLastTransactionEvent()
        {
            if (m_GetLastTransactionEventDelegate != null)
            {
                m_GetLastTransactionEventDelegate();
                return;
            }
        }

        /// <summary>
        /// Status notifications pass through the same null-checked forwarding as the rest. Whether
        /// a handler runs depends only on whether this delegate field is set.
        /// </summary>
        public void StatusEvent()
        {
            if (m_StatusEventDelegate != null)
            {
                m_StatusEventDelegate();
                return;
            }
        }

        public void SettlementEnquiryEvent()
        {
            if (m_SettlementEnquiryEventDelegate != null)
            {
                m_SettlementEnquiryEventDelegate();
                return;
            }
        }

        public void SettlementCutoverEvent()
        {
            if (m_SettlementCutoverEventDelegate != null)
            {
                m_SettlementCutoverEventDelegate();
                return;
            }
        }

        /// <summary>
        /// Self-test is the last event method. Like the others, it has no fallback behaviour, so
        /// leaving its delegate null silently ignores every self-test notification.
        /// </summary>
        public void SelfTestEvent()
        {
            if (m_SelfTestEventDelegate != null)
            {
                m_SelfTestEventDelegate();
                return;
            }
        }
    }
}
