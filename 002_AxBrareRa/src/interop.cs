/*
 * Turns callbacks on the BrareRa._DLanterixEftEvents interface into calls on an AxLanterixEft
 * control, which raises them to its own subscribers. AxLanterixEftEventMulticaster keeps the
 * control it was built with and implements each interface method the same way: it builds an
 * argument object, then calls the matching RaiseOn method with that control as both target and
 * sender. Callbacks with no parameters get a new System.EventArgs, and the four with parameters
 * get one of the small carrier classes declared here. The four delegates at the end give the
 * signatures for handlers of those carriers. The multicaster holds no state besides its parent
 * reference, so nothing here depends on the order in which callbacks arrive.
 */
using System;
using System.Windows.Forms;
namespace AxBrareRa
{
	/// <summary>
	/// Carries the two integers of a key-down callback to handlers of the matching delegate. The
	/// fields are public and writable, but the multicaster builds a fresh instance for each
	/// callback and does not read it after raising.
	/// </summary>
	public class _DLanterixEftEvents_KeyDownEventEvent
	{
		///<summary>
		///Constructs a _DLanterixEftEvents_KeyDownEventEvent object.
		///<summary>
		
		public int       
		keyCode ;
		
		public int       
		keyData ;

		public _DLanterixEftEvents_KeyDownEventEvent(int keyCode,
		int keyData)
		{
				this.keyCode = keyCode;
				this.keyData = keyData;
		}
	}

	/// <summary>
	/// Holds the receipt type string exactly as the callback passed it. The constructor does no
	/// check, so a null from the caller reaches handlers as null.
	/// </summary>
	public class _DLanterixEftEvents_PrintReceiptEventEvent
	{
		///<summary>
		///Constructs a _DLanterixEftEvents_PrintReceiptEventEvent object.
		///<summary>
		
		public string       
		receiptType ;

		public _DLanterixEftEvents_PrintReceiptEventEvent(string receiptType)
		{
				this.receiptType = receiptType;
		}
	}

	/// <summary>
	/// Pairs the port string with the requested flag from a comms request. For example,
	/// RequestCommsEvent("A", true) gives handlers e.port "A" and e.requested true.
	/// </summary>
	public class _DLanterixEftEvents_RequestCommsEventEvent
	{
		///<summary>
		///Constructs a _DLanterixEftEvents_RequestCommsEventEvent object.
		///<summary>
		
		public string       
		port ;
		
		public bool       
		requested ;

		public _DLanterixEftEvents_RequestCommsEventEvent(string port,
		bool requested)
		{
				this.port = port;
				this.requested = requested;
		}
	}

	/// <summary>
	/// Wraps the single flag from the InProgress callback so handlers receive it through the typed
	/// delegate declared below.
	/// </summary>
	public class _DLanterixEftEvents_InProgressEvent
	{
		///<summary>
		///Constructs a _DLanterixEftEvents_InProgressEvent object.
		///<summary>
		
		public bool       
		inProgress ;

		public _DLanterixEftEvents_InProgressEvent(bool inProgress)
		{
				this.inProgress = inProgress;
		}
	}
		///<summary>
		///Event multicaster class.  
		///<summary>
	
		public class AxLanterixEftEventMulticaster : BrareRa._DLanterixEftEvents
		{
			/// <summary>
			/// Set once by the constructor and never reassigned. Every callback dereferences it, so
			/// a null parent makes the first callback throw a NullReferenceException.
			/// </summary>
			AxLanterixEft parent;
			public AxLanterixEftEventMulticaster(AxLanterixEft parent)
			{
				this.parent = parent;
			}

			
			/// <summary>
			/// Each no-argument callback creates its own EventArgs, so handlers never share an
			/// argument instance across callbacks. The result is passed straight to the parent's
			/// matching RaiseOn method.
			/// </summary>
			public virtual void GetPendingEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnGetPendingEvent(parent, e);	
			}
			
			public virtual void TestCommsEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnTestCommsEvent(parent, e);	
			}
			
			public virtual void CommsTestEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnCommsTestEvent(parent, e);	
			}
			
			public virtual void SetAutoLogonTimeEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnSetAutoLogonTimeEvent(parent, e);	
			}
			
			public virtual void SetFocusEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnSetFocusEvent(parent, e);	
			}
			
			public virtual void CentralSettlementEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnCentralSettlementEvent(parent, e);	
			}
			
			public virtual void LicenseEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnLicenseEvent(parent, e);	
			}
			
			public virtual void DisplayEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnDisplayEvent(parent, e);	
			}
			
			/// <summary>
			/// Reserved callbacks are forwarded exactly like the named ones, so a subscriber on the
			/// parent control receives them too.
			/// </summary>
			public virtual void LanterixReserved7()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnLanterixReserved7(parent, e);	
			}
			
			public virtual void LanterixReserved6()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnLanterixReserved6(parent, e);	
			}
			
			public virtual void SettlementEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnSettlementEvent(parent, e);	
			}
			
			public virtual void ShowDialogEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnShowDialogEvent(parent, e);	
			}
			
			/// <summary>
			/// Copies both integers into a new carrier before raising. Because e is not read again
			/// afterwards, a handler that changes keyCode or keyData does not affect the caller of
			/// this method.
			/// </summary>
			public virtual void KeyDownEvent(int keyCode,int keyData)
			{
				AxBrareRa._DLanterixEftEvents_KeyDownEventEvent e = new AxBrareRa._DLanterixEftEvents_KeyDownEventEvent(
							keyCode, 
					keyData);
				
				parent.RaiseOnKeyDownEvent(parent, e);	
			}
			
			public virtual void SetupPinPadEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnSetupPinPadEvent(parent, e);	
			}
			
			public virtual void JournalViewerEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnJournalViewerEvent(parent, e);	
			}
			
			/// <summary>
			/// The receipt type goes through unchanged; any choice based on it is left to the
			/// parent's handlers.
			/// </summary>
			public virtual void PrintReceiptEvent(string receiptType)
			{
				AxBrareRa._DLanterixEftEvents_PrintReceiptEventEvent e = new AxBrareRa._DLanterixEftEvents_PrintReceiptEventEvent(
							receiptType);
				
				parent.RaiseOnPrintReceiptEvent(parent, e);	
			}
			
			public virtual void LanterixReserved5()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnLanterixReserved5(parent, e);	
			}
			
			public virtual void SoftwareActivateEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnSoftwareActivateEvent(parent, e);	
			}
			
			public virtual void SoftwareDownloadEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnSoftwareDownloadEvent(parent, e);	
			}
			
			public virtual void LanterixReserved4()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnLanterixReserved4(parent, e);	
			}
			
			public virtual void SettlementReconcileEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnSettlementReconcileEvent(parent, e);	
			}
			
			/// <summary>
			/// The requested flag travels in the carrier by value. The method returns nothing and
			/// never reads e.requested back, so a handler's change to it stays inside the carrier.
			/// </summary>
			public virtual void RequestCommsEvent(string port,bool requested)
			{
				AxBrareRa._DLanterixEftEvents_RequestCommsEventEvent e = new AxBrareRa._DLanterixEftEvents_RequestCommsEventEvent(
							port, 
					requested);
				
				parent.RaiseOnRequestCommsEvent(parent, e);	
			}
			
			public virtual void InvokeAppletEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnInvokeAppletEvent(parent, e);	
			}
			
			public virtual void GetLastReceiptEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnGetLastReceiptEvent(parent, e);	
			}
			
			public virtual void ControlPanelEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnControlPanelEvent(parent, e);	
			}
			
			public virtual void LanterixReserved3()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnLanterixReserved3(parent, e);	
			}
			
			public virtual void LanterixReserved2()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnLanterixReserved2(parent, e);	
			}
			
			public virtual void LanterixReserved1()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnLanterixReserved1(parent, e);	
			}
			
			/// <summary>
			/// Unlike most methods here, the name has no Event suffix, but the forwarding is the
			/// same: the flag is wrapped and passed to RaiseOnInProgress.
			/// </summary>
			public virtual void InProgress(bool inProgress)
			{
				AxBrareRa._DLanterixEftEvents_InProgressEvent e = new AxBrareRa._DLanterixEftEvents_InProgressEvent(
							inProgress);
				
				parent.RaiseOnInProgress(parent, e);	
			}
			
			public virtual void DisplaySettlementEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnDisplaySettlementEvent(parent, e);	
			}
			
			public virtual void CardSwipeEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnCardSwipeEvent(parent, e);	
			}
			
			public virtual void TransactionEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnTransactionEvent(parent, e);	
			}
			
			public virtual void ReprintReceiptEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnReprintReceiptEvent(parent, e);	
			}
			
			public virtual void QueryCardEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnQueryCardEvent(parent, e);	
			}
			
			public virtual void LogonEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnLogonEvent(parent, e);	
			}
			
			public virtual void DisplayStatusEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnDisplayStatusEvent(parent, e);	
			}
			
			public virtual void ConfigMerchantEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnConfigMerchantEvent(parent, e);	
			}
			
			public virtual void ChequeVerifyEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnChequeVerifyEvent(parent, e);	
			}
			
			public virtual void GetLastTransactionEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnGetLastTransactionEvent(parent, e);	
			}
			
			public virtual void StatusEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnStatusEvent(parent, e);	
			}
			
			public virtual void SettlementEnquiryEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnSettlementEnquiryEvent(parent, e);	
			}
			
			public virtual void SettlementCutoverEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnSettlementCutoverEvent(parent, e);	
			}
			
			public virtual void SelfTestEvent()
			{
				System.EventArgs e = new System.EventArgs();
			
				parent.RaiseOnSelfTestEvent(parent, e);	
			}
		}


	/// <summary>
	/// The delegates take object as sender. The multicaster always passes its parent control there,
	/// so a handler can cast sender back to AxLanterixEft.
	/// </summary>
	public delegate void _DLanterixEftEvents_InProgressEventHandler(object sender, _DLanterixEftEvents_InProgressEvent e);
	public delegate void _DLanterixEftEvents_KeyDownEventEventHandler(object sender, _DLanterixEftEvents_KeyDownEventEvent e);
	public delegate void _DLanterixEftEvents_PrintReceiptEventEventHandler(object sender, _DLanterixEftEvents_PrintReceiptEventEvent e);
	public delegate void _DLanterixEftEvents_RequestCommsEventEventHandler(object sender, _DLanterixEftEvents_RequestCommsEventEvent e);
}
