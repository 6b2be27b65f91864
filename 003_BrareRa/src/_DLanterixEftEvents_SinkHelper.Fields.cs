/*
 * Declares the delegate types for the control object's _DLanterixEftEvents callbacks, and the data
 * half of the partial class _DLanterixEftEvents_SinkHelper. That half holds an int connection
 * cookie and one public handler field for each delegate, declared in the same order as the
 * delegates. Most callbacks take no arguments. Four carry data: KeyDownEvent (a key code and a
 * shift state), PrintReceiptEvent (a receipt type), RequestCommsEvent (a port and a flag) and
 * InProgress (a flag). The fields start null and zero, and invoking a null delegate throws
 * NullReferenceException, so any code that dispatches through a field has to check it first.
 */
using System.Runtime.InteropServices;

namespace BrareRa
{
    // Delegates of the component's outgoing events, one per _DLanterixEftEvents callback.
    public delegate void _DLanterixEftEvents_GetPendingEventEventHandler();
    /// <summary>
    /// Parameterless callbacks like this one pass no data. Any detail about the event then has to
    /// be read from the control object's properties.
    /// </summary>
    public delegate void _DLanterixEftEvents_TestCommsEventEventHandler();
    public delegate void _DLanterixEftEvents_CommsTestEventEventHandler();
    public delegate void _DLanterixEftEvents_SetAutoLogonTimeEventEventHandler();
    public delegate void _DLanterixEftEvents_SetFocusEventEventHandler();
    public delegate void _DLanterixEftEvents_CentralSettlementEventEventHandler();
    public delegate void _DLanterixEftEvents_LicenseEventEventHandler();
    public delegate void _DLanterixEftEvents_DisplayEventEventHandler();
    public delegate void _DLanterixEftEvents_LanterixReserved7EventHandler();
    public delegate void _DLanterixEftEvents_LanterixReserved6EventHandler();
    public delegate void _DLanterixEftEvents_SettlementEventEventHandler();
    public delegate void _DLanterixEftEvents_ShowDialogEventEventHandler();
    /// <summary>
    /// Both values arrive as int, with no conversion to Windows Forms key types. A handler receives
    /// exactly what the caller passes.
    /// </summary>
    public delegate void _DLanterixEftEvents_KeyDownEventEventHandler(int keyCode, int shiftState);
    public delegate void _DLanterixEftEvents_SetupPinPadEventEventHandler();
    public delegate void _DLanterixEftEvents_JournalViewerEventEventHandler();
    /// <summary>
    /// The receipt type is a plain string with no checking here, so an empty or null value reaches
    /// handlers unchanged.
    /// </summary>
    public delegate void _DLanterixEftEvents_PrintReceiptEventEventHandler(string receiptType);
    public delegate void _DLanterixEftEvents_LanterixReserved5EventHandler();
    public delegate void _DLanterixEftEvents_SoftwareActivateEventEventHandler();
    public delegate void _DLanterixEftEvents_SoftwareDownloadEventEventHandler();
    public delegate void _DLanterixEftEvents_LanterixReserved4EventHandler();
    public delegate void _DLanterixEftEvents_SettlementReconcileEventEventHandler();
    /// <summary>
    /// The only callback with two parameters of different types: the port as a string and the
    /// requested flag as a bool, in that order.
    /// </summary>
    public delegate void _DLanterixEftEvents_RequestCommsEventEventHandler(string port, bool requested);
    public delegate void _DLanterixEftEvents_InvokeAppletEventEventHandler();
    public delegate void _DLanterixEftEvents_GetLastReceiptEventEventHandler();
    public delegate void _DLanterixEftEvents_ControlPanelEventEventHandler();
    public delegate void _DLanterixEftEvents_LanterixReserved3EventHandler();
    public delegate void _DLanterixEftEvents_LanterixReserved2EventHandler();
    public delegate void _DLanterixEftEvents_LanterixReserved1EventHandler();
    /// <summary>
    /// Named without the Event suffix, matching InProgress on AxLanterixEft. The single bool is the
    /// callback's only data.
    /// </summary>
    public delegate void _DLanterixEftEvents_InProgressEventHandler(bool inProgress);
    public delegate void _DLanterixEftEvents_DisplaySettlementEventEventHandler();
    public delegate void _DLanterixEftEvents_CardSwipeEventEventHandler();
    public delegate void _DLanterixEftEvents_TransactionEventEventHandler();
    public delegate void _DLanterixEftEvents_ReprintReceiptEventEventHandler();
    public delegate void _DLanterixEftEvents_QueryCardEventEventHandler();
    public delegate void _DLanterixEftEvents_LogonEventEventHandler();
    public delegate void _DLanterixEftEvents_DisplayStatusEventEventHandler();
    public delegate void _DLanterixEftEvents_ConfigMerchantEventEventHandler();
    public delegate void _DLanterixEftEvents_ChequeVerifyEventEventHandler();
    public delegate void _DLanterixEftEvents_GetLastTransactionEventEventHandler();
    public delegate void _DLanterixEftEvents_StatusEventEventHandler();
    public delegate void _DLanterixEftEvents_SettlementEnquiryEventEventHandler();
    public delegate void _DLanterixEftEvents_SettlementCutoverEventEventHandler();
    /// <summary>
    /// Last of the 43 delegate types; each is used by exactly one handler field below.
    /// </summary>
    public delegate void _DLanterixEftEvents_SelfTestEventEventHandler();

    /// <summary>
    /// The sink helper's state: the connection cookie and one handler per callback.
    /// </summary>
    public sealed partial class _DLanterixEftEvents_SinkHelper
    {
        /// <summary>
        /// Connection cookie. It is 0 until assigned, and no code shown here gives it a value.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Each handler field holds one delegate reference and starts null. Because the fields are
        /// public, using += combines handlers into a multicast delegate, while = replaces any
        /// handlers already stored.
        /// </summary>
        public _DLanterixEftEvents_GetPendingEventEventHandler m_GetPendingEventDelegate;
        public _DLanterixEftEvents_TestCommsEventEventHandler m_TestCommsEventDelegate;
        public _DLanterixEftEvents_CommsTestEventEventHandler m_CommsTestEventDelegate;
        public _DLanterixEftEvents_SetAutoLogonTimeEventEventHandler m_SetAutoLogonTimeEventDelegate;
        public _DLanterixEftEvents_SetFocusEventEventHandler m_SetFocusEventDelegate;
        public _DLanterixEftEvents_CentralSettlementEventEventHandler m_CentralSettlementEventDelegate;
        public _DLanterixEftEvents_LicenseEventEventHandler m_LicenseEventDelegate;
        public _DLanterixEftEvents_DisplayEventEventHandler m_DisplayEventDelegate;
        public _DLanterixEftEvents_LanterixReserved7EventHandler m_LanterixReserved7Delegate;
        public _DLanterixEftEvents_LanterixReserved6EventHandler m_LanterixReserved6Delegate;
        public _DLanterixEftEvents_SettlementEventEventHandler m_SettlementEventDelegate;
        public _DLanterixEftEvents_ShowDialogEventEventHandler m_ShowDialogEventDelegate;
        /// <summary>
        /// Typed to the two-int delegate, so assigning a handler with a different parameter list
        /// fails at compile time.
        /// </summary>
        public _DLanterixEftEvents_KeyDownEventEventHandler m_KeyDownEventDelegate;
        public _DLanterixEftEvents_SetupPinPadEventEventHandler m_SetupPinPadEventDelegate;
        public _DLanterixEftEvents_JournalViewerEventEventHandler m_JournalViewerEventDelegate;
        public _DLanterixEftEvents_PrintReceiptEventEventHandler m_PrintReceiptEventDelegate;
        public _DLanterixEftEvents_LanterixReserved5EventHandler m_LanterixReserved5Delegate;
        public _DLanterixEftEvents_SoftwareActivateEventEventHandler m_SoftwareActivateEventDelegate;
        public _DLanterixEftEvents_SoftwareDownloadEventEventHandler m_SoftwareDownloadEventDelegate;
        public _DLanterixEftEvents_LanterixReserved4EventHandler m_LanterixReserved4Delegate;
        public _DLanterixEftEvents_SettlementReconcileEventEventHandler m_SettlementReconcileEventDelegate;
        /// <summary>
        /// Expects the port string first, then the bool, as declared by its delegate.
        /// </summary>
        public _DLanterixEftEvents_RequestCommsEventEventHandler m_RequestCommsEventDelegate;
        public _DLanterixEftEvents_InvokeAppletEventEventHandler m_InvokeAppletEventDelegate;
        public _DLanterixEftEvents_GetLastReceiptEventEventHandler m_GetLastReceiptEventDelegate;
        public _DLanterixEftEvents_ControlPanelEventEventHandler m_ControlPanelEventDelegate;
        public _DLanterixEftEvents_LanterixReserved3EventHandler m_LanterixReserved3Delegate;
        public _DLanterixEftEvents_LanterixReserved2EventHandler m_LanterixReserved2Delegate;
        public _DLanterixEftEvents_LanterixReserved1EventHandler m_LanterixReserved1Delegate;
        /// <summary>
        /// Follows the shorter InProgress naming, so code that looks up these fields by a name
        /// pattern must handle this one separately.
        /// </summary>
        public _DLanterixEftEvents_InProgressEventHandler m_InProgressDelegate;
        public _DLanterixEftEvents_DisplaySettlementEventEventHandler m_DisplaySettlementEventDelegate;
        public _DLanterixEftEvents_CardSwipeEventEventHandler m_CardSwipeEventDelegate;
        public _DLanterixEftEvents_TransactionEventEventHandler m_TransactionEventDelegate;
        public _DLanterixEftEvents_ReprintReceiptEventEventHandler m_ReprintReceiptEventDelegate;
        public _DLanterixEftEvents_QueryCardEventEventHandler m_QueryCardEventDelegate;
        public _DLanterixEftEvents_LogonEventEventHandler m_LogonEventDelegate;
        public _DLanterixEftEvents_DisplayStatusEventEventHandler m_DisplayStatusEventDelegate;
        public _DLanterixEftEvents_ConfigMerchantEventEventHandler m_ConfigMerchantEventDelegate;
        public _DLanterixEftEvents_ChequeVerifyEventEventHandler m_ChequeVerifyEventDelegate;
        public _DLanterixEftEvents_GetLastTransactionEventEventHandler m_GetLastTransactionEventDelegate;
        public _DLanterixEftEvents_StatusEventEventHandler m_StatusEventDelegate;
        public _DLanterixEftEvents_SettlementEnquiryEventEventHandler m_SettlementEnquiryEventDelegate;
        public _DLanterixEftEvents_SettlementCutoverEventEventHandler m_SettlementCutoverEventDelegate;
        /// <summary>
        /// Last field, for the self-test callback. Like the other 42 handler fields, it stays null
        /// until something assigns it.
        /// </summary>
        public _DLanterixEftEvents_SelfTestEventEventHandler m_SelfTestEventDelegate;
    }
}
