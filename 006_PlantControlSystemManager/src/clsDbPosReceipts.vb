Partial Public Class clsDbPosReceipts
    Inherits clsDb


    ' File Name: clsDbPosReceipts.vb
    ' Description: Code to generate a SQL Server implementation Data Component
    ' Generated: 5/19/2011 9:52:48 AM
    ' Notes:
    ' * Custom additions to this module will not be modified by the Biz::ization engine

    ''' <summary>Const Field to Column-Name mapping for the {clsDbPosReceipts} table.</summary>
    Partial Class clsDtPosReceipts
        Inherits TableDefinition

        ''' <summary>Parameter Column Mapping for the ReceiptName parameter</summary>
        Public Const ColumnReceiptName As String = "ReceiptName"

        ''' <summary>Parameter Column Mapping for the ReceiptSortOrder parameter</summary>
        Public Const ColumnReceiptSortOrder As String = "ReceiptSortOrder"

        ''' <summary>Parameter Column Mapping for the ReceiptXslt parameter</summary>
        Public Const ColumnReceiptXslt As String = "ReceiptXslt"

    End Class

End Class
