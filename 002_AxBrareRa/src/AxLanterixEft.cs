/*
 * Wraps a control object that is created at run time into a Windows Forms Control, so a form can
 * host it like any other control. EndInit creates the object from ProgId with
 * Microsoft.VisualBasic.Interaction.CreateObject and passes a new AxLanterixEftEventMulticaster to
 * the object's Advise method. Properties are read and written by name through CallByName in
 * GetProperty and SetProperty. The Do methods call the object through the BrareRa._DLanterixEft
 * interface. All of these go through the ocx field, which the Ocx getter fills on first use if
 * EndInit has not run yet. The 43 public events are raised only through their internal Raise
 * methods.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace AxBrareRa
{
    /// <summary>
    /// Windows Forms wrapper of the EFTPOS control: it creates the control object by its ProgId, connects
    /// AxLanterixEftEventMulticaster to the object's events and exposes the properties, methods and events
    /// the hosting form uses. It is a plain Control rather than an AxHost because Mono implements no
    /// ActiveX hosting; the control object is therefore reached the way CreateObject finds a class by its
    /// ProgId, without COM.
    /// </summary>
    public class AxLanterixEft : Control, ISupportInitialize
    {
        /// <summary>
        /// The only value EndInit uses to find the class it creates, so changing it changes which
        /// object every property and method below talks to.
        /// </summary>
        public const string ProgId = "BrareRa.LanterixEft";

        /// <summary>
        /// Held as object because CreateObject returns object. It stays null until EndInit succeeds
        /// in creating the object, and nothing here resets it afterwards.
        /// </summary>
        private object ocx;
        /// <summary>
        /// Built by EndInit with a reference to this control and handed to Advise. The field keeps
        /// that same instance reachable from the control.
        /// </summary>
        private AxLanterixEftEventMulticaster eventMulticaster;

        /// <summary>Persisted state of the control from the form's resources; the control object keeps none.</summary>
        public AxHost.State OcxState { get; set; }

        /// <summary>
        /// Empty, so all setup waits for EndInit. If a property is set between BeginInit and
        /// EndInit, the Ocx getter creates the object early. The later EndInit then returns at its
        /// null check, so it neither creates a second object nor calls Advise a second time.
        /// </summary>
        public void BeginInit() { }

        /// <summary>Creates the control object and connects the event sink once the designer has set the control up.</summary>
        public void EndInit()
        {
            // Makes repeated calls harmless: once ocx is set, neither the designer's call nor the
            // Ocx getter's call creates another object or advises another sink.
            if (ocx != null) return;
            // The empty second argument is the server name, which tells CreateObject to create the
            // object locally. If this call throws, ocx stays null and the next access through Ocx
            // tries again.
            ocx = Microsoft.VisualBasic.Interaction.CreateObject(ProgId, "");
            // ocx is already assigned at this point. If this constructor or the Advise call below
            // throws, later calls return at the guard above, and the object is left with no sink.
            eventMulticaster = new AxLanterixEftEventMulticaster(this);
            // Advise is looked up by name with CallType.Method, not through the _DLanterixEft
            // interface, and receives the multicaster as its single argument.
            Microsoft.VisualBasic.Interaction.CallByName(ocx, "Advise", Microsoft.VisualBasic.CallType.Method, eventMulticaster);
        }

        /// <summary>
        /// Typed view of ocx used by GetProperty, SetProperty and every Do method. The cast is
        /// direct, so an object that does not implement _DLanterixEft makes each access throw
        /// InvalidCastException.
        /// </summary>
        private BrareRa._DLanterixEft Ocx
        {
            get
            {
                // Lazy creation: code that touches the control before the designer calls EndInit
                // still reaches a live object.
                if (ocx == null) EndInit();
                return (BrareRa._DLanterixEft)ocx;
            }
        }

        /// <summary>
        /// Reads the value boxed. Each typed property then unboxes it with a direct cast. An int
        /// returned where decimal is expected throws InvalidCastException. A null returned for a
        /// decimal or bool property throws NullReferenceException, while a null for a string
        /// property simply comes back as null.
        /// </summary>
        private object GetProperty(string name) { return Microsoft.VisualBasic.Interaction.CallByName(Ocx, name, Microsoft.VisualBasic.CallType.Get); }
        /// <summary>
        /// Uses CallType.Let, the assignment form for value properties. The name must match the
        /// object's member as spelled in the property that calls this.
        /// </summary>
        private void SetProperty(string name, object value) { Microsoft.VisualBasic.Interaction.CallByName(Ocx, name, Microsoft.VisualBasic.CallType.Let, value); }

        /// <summary>
        /// Pure pass-through: nothing is cached, so every get or set makes a fresh call by name to
        /// the object. Browsable(false) keeps these properties out of the designer's property grid.
        /// </summary>
        [Browsable(false)] public virtual string TxnType { get { return (string)GetProperty("TxnType"); } set { SetProperty("TxnType", value); } }
        [Browsable(false)] public virtual string TxnRef { get { return (string)GetProperty("TxnRef"); } set { SetProperty("TxnRef", value); } }
        /// <summary>
        /// Amounts travel as decimal both ways. A get works only if the object hands back a boxed
        /// decimal; a boxed double such as 12.5 fails the unboxing cast.
        /// </summary>
        [Browsable(false)] public virtual decimal AmtPurchase { get { return (decimal)GetProperty("AmtPurchase"); } set { SetProperty("AmtPurchase", value); } }
        [Browsable(false)] public virtual decimal AmtCash { get { return (decimal)GetProperty("AmtCash"); } set { SetProperty("AmtCash", value); } }
        [Browsable(false)] public virtual string DialogType { get { return (string)GetProperty("DialogType"); } set { SetProperty("DialogType", value); } }
        [Browsable(false)] public virtual string DialogTitle { get { return (string)GetProperty("DialogTitle"); } set { SetProperty("DialogTitle", value); } }
        [Browsable(false)] public virtual string PrinterName { get { return (string)GetProperty("PrinterName"); } set { SetProperty("PrinterName", value); } }
        [Browsable(false)] public virtual bool ReceiptAutoPrint { get { return (bool)GetProperty("ReceiptAutoPrint"); } set { SetProperty("ReceiptAutoPrint", value); } }
        [Browsable(false)] public virtual bool EnableErrorDialog { get { return (bool)GetProperty("EnableErrorDialog"); } set { SetProperty("EnableErrorDialog", value); } }
        [Browsable(false)] public virtual bool EnableTopmost { get { return (bool)GetProperty("EnableTopmost"); } set { SetProperty("EnableTopmost", value); } }
        [Browsable(false)] public virtual string DataField { get { return (string)GetProperty("DataField"); } set { SetProperty("DataField", value); } }
        /// <summary>
        /// Unboxed straight to int, so the object must return a boxed Int32 and not a wider or
        /// narrower integer type.
        /// </summary>
        [Browsable(false)] public virtual int MessageType { get { return (int)GetProperty("MessageType"); } set { SetProperty("MessageType", value); } }
        [Browsable(false)] public virtual string LanterixReservedString1 { get { return (string)GetProperty("LanterixReservedString1"); } set { SetProperty("LanterixReservedString1", value); } }
        [Browsable(false)] public virtual bool Success { get { return (bool)GetProperty("Success"); } set { SetProperty("Success", value); } }
        [Browsable(false)] public virtual bool LastTxnSuccess { get { return (bool)GetProperty("LastTxnSuccess"); } set { SetProperty("LastTxnSuccess", value); } }
        [Browsable(false)] public virtual string ResponseText { get { return (string)GetProperty("ResponseText"); } set { SetProperty("ResponseText", value); } }
        [Browsable(false)] public virtual string AuthCode { get { return (string)GetProperty("AuthCode"); } set { SetProperty("AuthCode", value); } }
        [Browsable(false)] public virtual string Receipt { get { return (string)GetProperty("Receipt"); } set { SetProperty("Receipt", value); } }

        /// <summary>
        /// Called through the interface rather than by name. Like the other Do methods it returns
        /// nothing, so anything it produces has to be read afterwards from the properties or
        /// received through the events.
        /// </summary>
        public virtual void DoTransaction() { Ocx.DoTransaction(); }
        public virtual void DoSettlement() { Ocx.DoSettlement(); }
        public virtual void DoSelfTest() { Ocx.DoSelfTest(); }
        public virtual void DoGetLastTransaction() { Ocx.DoGetLastTransaction(); }
        public virtual void DoGetLastReceipt() { Ocx.DoGetLastReceipt(); }
        public virtual void DoControlPanel() { Ocx.DoControlPanel(); }
        public virtual void LanterixReservedMethod1() { Ocx.LanterixReservedMethod1(); }
        /// <summary>
        /// The flag is passed to the object unchanged; this control adds no logic of its own.
        /// </summary>
        public virtual void DoShowDialog(bool show) { Ocx.DoShowDialog(show); }

        /// <summary>
        /// Each event has one Raise method built the same way. Handlers run synchronously on the
        /// thread that calls the Raise method and get whatever sender that caller passes, not
        /// necessarily this control. With no subscribers, the call does nothing.
        /// </summary>
        public event EventHandler GetPendingEvent;
        internal void RaiseOnGetPendingEvent(object sender, EventArgs e) { if (GetPendingEvent != null) GetPendingEvent(sender, e); }
        public event EventHandler TestCommsEvent;
        internal void RaiseOnTestCommsEvent(object sender, EventArgs e) { if (TestCommsEvent != null) TestCommsEvent(sender, e); }
        public event EventHandler CommsTestEvent;
        internal void RaiseOnCommsTestEvent(object sender, EventArgs e) { if (CommsTestEvent != null) CommsTestEvent(sender, e); }
        public event EventHandler SetAutoLogonTimeEvent;
        internal void RaiseOnSetAutoLogonTimeEvent(object sender, EventArgs e) { if (SetAutoLogonTimeEvent != null) SetAutoLogonTimeEvent(sender, e); }
        public event EventHandler SetFocusEvent;
        internal void RaiseOnSetFocusEvent(object sender, EventArgs e) { if (SetFocusEvent != null) SetFocusEvent(sender, e); }
        public event EventHandler CentralSettlementEvent;
        internal void RaiseOnCentralSettlementEvent(object sender, EventArgs e) { if (CentralSettlementEvent != null) CentralSettlementEvent(sender, e); }
        public event EventHandler LicenseEvent;
        internal void RaiseOnLicenseEvent(object sender, EventArgs e) { if (LicenseEvent != null) LicenseEvent(sender, e); }
        public event EventHandler DisplayEvent;
        internal void RaiseOnDisplayEvent(object sender, EventArgs e) { if (DisplayEvent != null) DisplayEvent(sender, e); }
        public event EventHandler LanterixReserved7;
        internal void RaiseOnLanterixReserved7(object sender, EventArgs e) { if (LanterixReserved7 != null) LanterixReserved7(sender, e); }
        public event EventHandler LanterixReserved6;
        internal void RaiseOnLanterixReserved6(object sender, EventArgs e) { if (LanterixReserved6 != null) LanterixReserved6(sender, e); }
        public event EventHandler SettlementEvent;
        internal void RaiseOnSettlementEvent(object sender, EventArgs e) { if (SettlementEvent != null) SettlementEvent(sender, e); }
        public event EventHandler ShowDialogEvent;
        internal void RaiseOnShowDialogEvent(object sender, EventArgs e) { if (ShowDialogEvent != null) ShowDialogEvent(sender, e); }
        /// <summary>
        /// KeyDownEvent, PrintReceiptEvent, RequestCommsEvent and InProgress use their own argument
        /// types instead of EventArgs. They match the four BrareRa callback delegates that carry
        /// parameters.
        /// </summary>
        public event _DLanterixEftEvents_KeyDownEventEventHandler KeyDownEvent;
        internal void RaiseOnKeyDownEvent(object sender, _DLanterixEftEvents_KeyDownEventEvent e) { if (KeyDownEvent != null) KeyDownEvent(sender, e); }
        public event EventHandler SetupPinPadEvent;
        internal void RaiseOnSetupPinPadEvent(object sender, EventArgs e) { if (SetupPinPadEvent != null) SetupPinPadEvent(sender, e); }
        public event EventHandler JournalViewerEvent;
        internal void RaiseOnJournalViewerEvent(object sender, EventArgs e) { if (JournalViewerEvent != null) JournalViewerEvent(sender, e); }
        public event _DLanterixEftEvents_PrintReceiptEventEventHandler PrintReceiptEvent;
        internal void RaiseOnPrintReceiptEvent(object sender, _DLanterixEftEvents_PrintReceiptEventEvent e) { if (PrintReceiptEvent != null) PrintReceiptEvent(sender, e); }
        public event EventHandler LanterixReserved5;
        internal void RaiseOnLanterixReserved5(object sender, EventArgs e) { if (LanterixReserved5 != null) LanterixReserved5(sender, e); }
        public event EventHandler SoftwareActivateEvent;
        internal void RaiseOnSoftwareActivateEvent(object sender, EventArgs e) { if (SoftwareActivateEvent != null) SoftwareActivateEvent(sender, e); }
        public event EventHandler SoftwareDownloadEvent;
        internal void RaiseOnSoftwareDownloadEvent(object sender, EventArgs e) { if (SoftwareDownloadEvent != null) SoftwareDownloadEvent(sender, e); }
        public event EventHandler LanterixReserved4;
        internal void RaiseOnLanterixReserved4(object sender, EventArgs e) { if (LanterixReserved4 != null) LanterixReserved4(sender, e); }
        public event EventHandler SettlementReconcileEvent;
        internal void RaiseOnSettlementReconcileEvent(object sender, EventArgs e) { if (SettlementReconcileEvent != null) SettlementReconcileEvent(sender, e); }
        public event _DLanterixEftEvents_RequestCommsEventEventHandler RequestCommsEvent;
        internal void RaiseOnRequestCommsEvent(object sender, _DLanterixEftEvents_RequestCommsEventEvent e) { if (RequestCommsEvent != null) RequestCommsEvent(sender, e); }
        public event EventHandler InvokeAppletEvent;
        internal void RaiseOnInvokeAppletEvent(object sender, EventArgs e) { if (InvokeAppletEvent != null) InvokeAppletEvent(sender, e); }
        public event EventHandler GetLastReceiptEvent;
        internal void RaiseOnGetLastReceiptEvent(object sender, EventArgs e) { if (GetLastReceiptEvent != null) GetLastReceiptEvent(sender, e); }
        public event EventHandler ControlPanelEvent;
        internal void RaiseOnControlPanelEvent(object sender, EventArgs e) { if (ControlPanelEvent != null) ControlPanelEvent(sender, e); }
        public event EventHandler LanterixReserved3;
        internal void RaiseOnLanterixReserved3(object sender, EventArgs e) { if (LanterixReserved3 != null) LanterixReserved3(sender, e); }
        public event EventHandler LanterixReserved2;
        internal void RaiseOnLanterixReserved2(object sender, EventArgs e) { if (LanterixReserved2 != null) LanterixReserved2(sender, e); }
        public event EventHandler LanterixReserved1;
        internal void RaiseOnLanterixReserved1(object sender, EventArgs e) { if (LanterixReserved1 != null) LanterixReserved1(sender, e); }
        /// <summary>
        /// Named InProgress with no Event suffix, following the callback name rather than the
        /// pattern of the other events.
        /// </summary>
        public event _DLanterixEftEvents_InProgressEventHandler InProgress;
        internal void RaiseOnInProgress(object sender, _DLanterixEftEvents_InProgressEvent e) { if (InProgress != null) InProgress(sender, e); }
        public event EventHandler DisplaySettlementEvent;
        internal void RaiseOnDisplaySettlementEvent(object sender, EventArgs e) { if (DisplaySettlementEvent != null) DisplaySettlementEvent(sender, e); }
        public event EventHandler CardSwipeEvent;
        internal void RaiseOnCardSwipeEvent(object sender, EventArgs e) { if (CardSwipeEvent != null) CardSwipeEvent(sender, e); }
        public event EventHandler TransactionEvent;
        internal void RaiseOnTransactionEvent(object sender, EventArgs e) { if (TransactionEvent != null) TransactionEvent(sender, e); }
        public event EventHandler ReprintReceiptEvent;
        internal void RaiseOnReprintReceiptEvent(object sender, EventArgs e) { if (ReprintReceiptEvent != null) ReprintReceiptEvent(sender, e); }
        public event EventHandler QueryCardEvent;
        internal void RaiseOnQueryCardEvent(object sender, EventArgs e) { if (QueryCardEvent != null) QueryCardEvent(sender, e); }
        public event EventHandler LogonEvent;
        internal void RaiseOnLogonEvent(object sender, EventArgs e) { if (LogonEvent != null) LogonEvent(sender, e); }
        public event EventHandler DisplayStatusEvent;
        internal void RaiseOnDisplayStatusEvent(object sender, EventArgs e) { if (DisplayStatusEvent != null) DisplayStatusEvent(sender, e); }
        public event EventHandler ConfigMerchantEvent;
        internal void RaiseOnConfigMerchantEvent(object sender, EventArgs e) { if (ConfigMerchantEvent != null) ConfigMerchantEvent(sender, e); }
        public event EventHandler ChequeVerifyEvent;
        internal void RaiseOnChequeVerifyEvent(object sender, EventArgs e) { if (ChequeVerifyEvent != null) ChequeVerifyEvent(sender, e); }
        public event EventHandler GetLastTransactionEvent;
        internal void RaiseOnGetLastTransactionEvent(object sender, EventArgs e) { if (GetLastTransactionEvent != null) GetLastTransactionEvent(sender, e); }
        public event EventHandler StatusEvent;
        internal void RaiseOnStatusEvent(object sender, EventArgs e) { if (StatusEvent != null) StatusEvent(sender, e); }
        public event EventHandler SettlementEnquiryEvent;
        internal void RaiseOnSettlementEnquiryEvent(object sender, EventArgs e) { if (SettlementEnquiryEvent != null) SettlementEnquiryEvent(sender, e); }
        public event EventHandler SettlementCutoverEvent;
        internal void RaiseOnSettlementCutoverEvent(object sender, EventArgs e) { if (SettlementCutoverEvent != null) SettlementCutoverEvent(sender, e); }
        public event EventHandler SelfTestEvent;
        /// <summary>
        /// The events follow the same order as the BrareRa delegates, with one event for each
        /// delegate.
        /// </summary>
        internal void RaiseOnSelfTestEvent(object sender, EventArgs e) { if (SelfTestEvent != null) SelfTestEvent(sender, e); }
    }
}
