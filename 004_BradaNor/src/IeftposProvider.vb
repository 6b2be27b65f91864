''' <summary>
''' Declares the contract a payment-terminal provider fulfils. Each transaction method takes a
''' parent window, plus amounts where relevant, and returns a TransactionResult. Four events report
''' a transaction's start, completion, error and receipt printing. The properties set amount limits,
''' cash-out limits and a prompt, and read back the last transaction's amounts, reference,
''' authorisation and type.
''' </summary>
Public Interface IEftposProvider
    Event TransactionBegin As TransactionBeginEventHandler
    Event TransactionComplete As TransactionCompleteEventHandler
    Event TransactionError As TransactionErrorEventHandler
    Event PrintReceipt As PrintReceiptEventHandler

    ''' <summary>
    ''' A sale pairs the purchase amount with a cash-out amount, and a refund pairs its amount with
    ''' a cash-in amount.
    ''' </summary>
    Function PerformSale(ByVal owner As System.Windows.Forms.IWin32Window, ByVal decSaleAmount As Decimal, ByVal decCashOut As Decimal) As TransactionResult
    Function PerformRefund(ByVal owner As System.Windows.Forms.IWin32Window, ByVal decRefundAmount As Decimal, ByVal decCashIn As Decimal) As TransactionResult
    Function PerformSettlement(ByVal owner As System.Windows.Forms.IWin32Window) As TransactionResult
    Function PerformPowerFail(ByVal owner As System.Windows.Forms.IWin32Window, ByVal strLastTransactionRef As String) As TransactionResult

    Sub ShowControlPanel(ByVal owner As System.Windows.Forms.IWin32Window)

    Property AllowAmount() As Boolean
    Property MaxAmount() As Decimal
    ReadOnly Property Amount() As Decimal
    Property AllowCashOut() As Boolean
    Property MaxCashOut() As Decimal
    ReadOnly Property CashOut() As Decimal
    Property Prompt() As String
    ReadOnly Property TransactionReference() As String
    ReadOnly Property TransactionAuth() As String
    ReadOnly Property LastTransactionType() As TransactionType

    Delegate Sub TransactionBeginEventHandler(ByVal sender As Object, ByVal e As TransactionBeginEventArgs)
    Delegate Sub TransactionCompleteEventHandler(ByVal sender As Object, ByVal e As TransactionCompleteEventArgs)
    Delegate Sub TransactionErrorEventHandler(ByVal sender As Object, ByVal e As TransactionErrorEventArgs)
    Delegate Sub PrintReceiptEventHandler(ByVal sender As Object, ByVal e As PrintReceiptEventArgs)

End Interface

Public Enum TransactionType
    ''' <summary>
    ''' Only NotApplicable has an explicit value; the rest count up from it, so Sale is 0 and
    ''' TestTerminal is 4.
    ''' </summary>
    NotApplicable = -1
    Sale
    Refund
    Settlement
    PowerFail
    TestTerminal
End Enum

Public Enum TransactionStatus
    ''' <summary>
    ''' Zero is the default value of an unset TransactionStatus, so an untouched status reads as
    ''' TransactionError.
    ''' </summary>
    TransactionError = 0
    Approved = 1
    Declined = 2
    Cancelled = 3
End Enum

Public Enum ReceiptType As Integer
    CustomerCopy = 0
    MerchantCopy = 1
    Settlement = 2
    Logon = 3
    Audit = 4
End Enum

''' <summary>
''' Friend keeps this enum inside the assembly, unlike the public enums above.
''' </summary>
Friend Enum StatusType As Integer
    Normal = 0
    Success = 1
    Fail = 2
End Enum
