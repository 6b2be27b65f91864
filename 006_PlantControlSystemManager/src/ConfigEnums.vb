''' <summary>
''' Values of the Config entries SaleMode, POSGiftCardSource, POSSecondReceiptPrintMode and POSReceiptMethod,
''' stored by name (Config.ParseValue). The members are the ones those entries' descriptions name.
''' </summary>
Public Enum SaleModeEnum
    Original
    Boutique
End Enum

Public Enum GiftCardSource
    Local
End Enum

Public Enum SecondReceiptPrintModeEnum
    DoNotPrint
    Always
    Ask
End Enum

Public Enum ReceiptMethodEnum
    Basic
    Popup
End Enum
