/*
 * Declares the two IDispatch interfaces through which managed code talks to a COM component:
 * _DLanterixEft carries the requests the program sends, and _DLanterixEftEvents is the callback
 * set that a managed sink implements to receive the component's replies. Both are ComImport, so
 * the runtime builds no COM type of its own and depends on the GUIDs matching the component's
 * registration. Every call crosses IDispatch::Invoke keyed by its DispId attribute, so only the
 * DispId values and parameter types matter, not member order or names. Nothing here holds state;
 * the interfaces are contracts only.
 */
namespace BrareRa
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The GUID names the outgoing interface the component fires on. A managed class that
    /// implements it can be connected as a sink, and the component then calls its members by
    /// DispId. This GUID differs from the one on _DLanterixEft only in the first group (…63 against
    /// …62), so check which one is used when wiring a connection point.
    /// </summary>
    [ComImport, Guid("D548A363-6579-11D0-913C-444553540000"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _DLanterixEftEvents
    {
        /// <summary>
        /// Event DispIds run without a gap from 1 to 0x2b (43), written partly in hex and partly in
        /// decimal. DispId(20) is 0x14, 30 is 0x1e and 40 is 0x28, so each decimal value falls
        /// exactly between its hex neighbours. Most events take no arguments; only InProgress,
        /// RequestCommsEvent, PrintReceiptEvent and KeyDownEvent pass values to the sink.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SelfTestEvent();
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SettlementCutoverEvent();
        [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SettlementEnquiryEvent();
        [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void StatusEvent();
        [DispId(5), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void GetLastTransactionEvent();
        [DispId(6), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ChequeVerifyEvent();
        [DispId(7), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ConfigMerchantEvent();
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DisplayStatusEvent();
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LogonEvent();
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void QueryCardEvent();
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ReprintReceiptEvent();
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void TransactionEvent();
        [DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void CardSwipeEvent();
        [DispId(14), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DisplaySettlementEvent();
        /// <summary>
        /// The bool arrives inside the Invoke argument list as a VARIANT_BOOL and is converted to
        /// true or false before the sink method runs.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void InProgress(bool InProgress);
        [DispId(0x10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReserved1();
        [DispId(0x11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReserved2();
        [DispId(0x12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReserved3();
        [DispId(0x13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ControlPanelEvent();
        [DispId(20), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void GetLastReceiptEvent();
        [DispId(0x15), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void InvokeAppletEvent();
        /// <summary>
        /// Port is a BSTR converted to a managed string, and a null BSTR becomes null. A sink
        /// should therefore check Port before using it. Requested is converted from VARIANT_BOOL in
        /// the same way as the InProgress flag.
        /// </summary>
        [DispId(0x16), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void RequestCommsEvent([MarshalAs(UnmanagedType.BStr)] string Port, bool Requested);
        [DispId(0x17), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SettlementReconcileEvent();
        [DispId(0x18), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReserved4();
        [DispId(0x19), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SoftwareDownloadEvent();
        [DispId(0x1a), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SoftwareActivateEvent();
        [DispId(0x1b), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReserved5();
        /// <summary>
        /// ReceiptType is marshalled like Port in RequestCommsEvent. The declaration sets no limit
        /// on which strings can arrive, so a sink has to cope with values it does not recognise.
        /// </summary>
        [DispId(0x1c), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void PrintReceiptEvent([MarshalAs(UnmanagedType.BStr)] string ReceiptType);
        [DispId(0x1d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void JournalViewerEvent();
        [DispId(30), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetupPinPadEvent();
        /// <summary>
        /// Both values arrive as 32-bit signed integers. The interface gives them no meaning beyond
        /// their names.
        /// </summary>
        [DispId(0x1f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void KeyDownEvent(int KeyCode, int KeyData);
        [DispId(0x20), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ShowDialogEvent();
        [DispId(0x21), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SettlementEvent();
        [DispId(0x22), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReserved6();
        [DispId(0x23), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReserved7();
        [DispId(0x24), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DisplayEvent();
        [DispId(0x25), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LicenseEvent();
        [DispId(0x26), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void CentralSettlementEvent();
        [DispId(0x27), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetFocusEvent();
        [DispId(40), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void SetAutoLogonTimeEvent();
        [DispId(0x29), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void CommsTestEvent();
        /// <summary>
        /// This event is kept apart from CommsTestEvent at 0x29 only by its DispId. Renaming either
        /// member would not change which one the component calls, because dispatch goes by the
        /// number.
        /// </summary>
        [DispId(0x2a), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void TestCommsEvent();
        [DispId(0x2b), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void GetPendingEvent();
    }

    /// <summary>
    /// FHidden hides the interface in type-library browsers. FDispatchable together with
    /// InterfaceIsIDispatch means every call goes through IDispatch::Invoke using the DispIds
    /// below, not through vtable slots. Deleting or reordering members therefore leaves the other
    /// calls unchanged, while changing any DispId value routes that call to a different member of
    /// the component.
    /// </summary>
    [Guid("D548A362-6579-11D0-913C-444553540000"), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
    public interface _DLanterixEft
    {
        /// <summary>
        /// The Do methods return nothing. The result of each operation comes back through the
        /// matching event on _DLanterixEftEvents. For example, DoTransaction is answered by
        /// TransactionEvent.
        /// </summary>
        [DispId(0x79), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoReset();
        /// <summary>
        /// Method DispIds start at 0x79 (121) and end at 0x9f (159), with 130, 140 and 150 written
        /// in decimal. No member uses 0x99 (153). That causes no trouble, because each call is
        /// routed by its own DispId.
        /// </summary>
        [DispId(0x7a), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoCardSwipe();
        [DispId(0x7b), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoChequeVerify();
        [DispId(0x7c), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoControlPanel();
        [DispId(0x7d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoDisplayStatus();
        [DispId(0x7e), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoGetLastReceipt();
        [DispId(0x7f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoGetLastTransaction();
        /// <summary>
        /// The reserved members keep their DispIds like any other member. Because binding is by
        /// DispId, keeping them declared or removing them changes no other call.
        /// </summary>
        [DispId(0x80), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReservedMethod1();
        [DispId(0x81), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReservedMethod2();
        /// <summary>
        /// Applet crosses as a BSTR, and a null managed string is sent as a null BSTR. This is one
        /// of three Do methods that take an argument; DoShowDialog and DoSetFocus are the other
        /// two.
        /// </summary>
        [DispId(130), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoInvokeApplet([MarshalAs(UnmanagedType.BStr)] string Applet);
        [DispId(0x83), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoLogon();
        [DispId(0x84), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoQueryCard();
        [DispId(0x85), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoReprintReceipt();
        [DispId(0x86), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReservedMethod3();
        [DispId(0x87), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReservedMethod4();
        [DispId(0x88), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoSelfTest();
        [DispId(0x89), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoSettlementCutover();
        /// <summary>
        /// Some members list MethodImpl before DispId. Attribute order has no effect, so these bind
        /// exactly like the others.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x8a)]
        void DoSettlementEnquiry();
        [DispId(0x8b), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoSettlementReconcile();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(140)]
        void DoStatus();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x8d)]
        void DoTransaction();
        [DispId(0x8e), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReservedMethod5();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x8f)]
        void LanterixReservedMethod6();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x90)]
        void DoSoftwareDownload();
        [DispId(0x91), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoSoftwareActivate();
        [DispId(0x92), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoJournalViewer();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x93)]
        void DoSetupPinPad();
        /// <summary>
        /// Show is marshalled as a VARIANT_BOOL inside the Invoke arguments. DoSetFocus passes
        /// EnableFocus the same way.
        /// </summary>
        [DispId(0x94), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoShowDialog(bool Show);
        [DispId(0x95), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoSettlement();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(150)]
        void DoDisplaySettlement();
        [DispId(0x97), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReservedMethod7();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x98)]
        void LanterixReservedMethod8();
        [DispId(0x9a), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void LanterixReservedMethod9();
        [DispId(0x9b), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoConfigMerchant();
        [DispId(0x9c), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoSetFocus(bool EnableFocus);
        [DispId(0x9d), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoSetAutoLogonTime();
        [DispId(0x9e), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoTestComms();
        /// <summary>
        /// This is the last method DispId before AboutBox. Its reply, GetPendingEvent, has the
        /// highest event DispId (0x2b).
        /// </summary>
        [DispId(0x9f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoGetPending();
        /// <summary>
        /// -552 is the standard OLE DISPID_ABOUTBOX, so a host that offers an About box for
        /// controls can call this member without knowing its name. No event on _DLanterixEftEvents
        /// answers it.
        /// </summary>
        [DispId(-552), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AboutBox();
    }
}
