''' <summary>
''' Contract for a staff session with the loyalty service. The Begin methods each return a pending
''' Transaction. CancelTransaction takes that transaction's ID, while GetTransactionStaus takes the
''' Transaction object itself. The PIN passed to OpenSession is optional and defaults to Nothing.
''' GetTransactions without a filter and with a filter both cover only the current day.
''' </summary>
Public Interface ILoyaltyApi

#Region "Properties"

    ''' <summary>
    ''' Is there an open session with the API?
    ''' </summary>
    ''' <remarks></remarks>
    ReadOnly Property IsSessionOpen As Boolean

    ''' <summary>
    ''' Fingerprint of the device used to log into the Loyalty App API
    ''' </summary>
    ''' <value>Device UID</value>
    ''' <remarks></remarks>
    Property DeviceUid As Guid

    ''' <summary>
    ''' The loyalty multiplier being used by our store
    ''' </summary>
    ''' <value>The percentage multiplier for cash discount of our store</value>
    ''' <remarks></remarks>
    ReadOnly Property StoreMultiplier As Decimal

    ''' <summary>
    ''' The loyalty point balance of our store
    ''' </summary>
    ''' <value>Store's balance in points</value>
    ''' <remarks></remarks>
    ReadOnly Property StoreBalance As Decimal

#End Region

#Region "Methods"

    ''' <summary>
    ''' Opens a session with the API and retrieves all neccessary store information
    ''' </summary>
    ''' <param name="strEmail">Staff member's email address</param>
    ''' <param name="strPassword">Staff member's password</param>
    ''' <param name="strPinCode">Staff member's PIN</param>
    ''' <remarks></remarks>
    Sub OpenSession(ByVal strEmail As String, ByVal strPassword As String, Optional ByVal strPinCode As String = Nothing)

    ''' <summary>
    ''' Closes session with the API
    ''' </summary>
    ''' <remarks></remarks>
    Sub CloseSession()

    ''' <summary>
    ''' Refreshes the loyalty point balance of our store
    ''' </summary>
    ''' <remarks></remarks>
    Sub UpdateStoreBalance()

    ''' <summary>
    ''' Creates a request for a new "Pay With Cash" transaction
    ''' </summary>
    ''' <param name="decAmount">Total amount of to be paid with cash</param>
    ''' <returns>Pending Transaction object</returns>
    ''' <remarks></remarks>
    Function BeginPayWithCash(ByVal decAmount As Decimal) As Transaction

    ''' <summary>
    ''' Creates a request for a new "Pay With Points" transaction
    ''' </summary>
    ''' <param name="decAmount">Total amount to be paid with points</param>
    ''' <returns>Pending Transaction object</returns>
    ''' <remarks></remarks>
    Function BeginPayWithPoints(ByVal decAmount As Decimal) As Transaction

    ''' <summary>
    ''' Creates a request for a new "Refund" transaction
    ''' </summary>
    ''' <param name="decAmount">Amount of points to be refunded</param>
    ''' <param name="intTransactionID">ID of the original transaction</param>
    ''' <returns>Pending Transaction object</returns>
    ''' <remarks>Transaction poitns will be deducted if the provided transaction exists, is marked as "complete", and is for "at least" the amount provided</remarks>
    Function BeginRefund(ByVal decAmount As Decimal, ByVal intTransactionID As Integer) As Transaction

    ''' <summary>
    ''' Cancels a pending transaction
    ''' </summary>
    ''' <param name="intTransactionID">ID of the pending transaction</param>
    ''' <remarks></remarks>
    Sub CancelTransaction(ByVal intTransactionID As Integer)

    ''' <summary>
    ''' Returns a list of transactions for today
    ''' </summary>
    ''' <returns>List of transactions</returns>
    ''' <remarks></remarks>
    Function GetTransactions() As List(Of Transaction)

    ''' <summary>
    ''' Returns a list of transactions for today
    ''' and matching any provided filters
    ''' </summary>
    ''' <param name="fFilter">Transaction filter object</param>
    ''' <returns>List of transactions</returns>
    ''' <remarks></remarks>
    Function GetTransactions(ByVal fFilter As Filter) As List(Of Transaction)

    ''' <summary>
    ''' Returns the status of a transaction
    ''' </summary>
    ''' <param name="tTransaction">Transaction object</param>
    ''' <returns>Transaction status</returns>
    ''' <remarks></remarks>
    Function GetTransactionStaus(ByVal tTransaction As Transaction) As TransactionStatusEnum

    ''' <summary>
    ''' Verifies provided pin
    ''' </summary>
    ''' <param name="strPinCode">Staff PIN Code</param>
    ''' <returns>Result of the pin verification</returns>
    ''' <remarks></remarks>
    Function VerifyPinCode(strPinCode As String) As Boolean

#End Region

End Interface
