Imports System.Data.SqlTypes

Imports Microsoft.SqlServer.Server
Imports System.Runtime.CompilerServices

Partial Public Class clsDbPosReceipts
    ''' <summary>This is a typed DataRow class, where each parameter is represented in DataReader friendly format
    ''' with an associated IsNullField property for some property types.</summary>
    Partial Class clsDrPosReceipts
        Inherits System.Data.DataRow

        ''' <summary>Constructor </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>Returns True if the ReceiptName Parameter is NULL</summary>
        Public Function IsReceiptNameNull() As Boolean
            Return Me.IsNull(clsDbPosReceipts.clsDtPosReceipts.ColumnReceiptName)
        End Function

        ''' <summary>Sets the ReceiptName Parameter to NULL</summary>
        Public Sub SetReceiptNameNull()
            Me(Me.Table.Columns(clsDbPosReceipts.clsDtPosReceipts.ColumnReceiptName)) = System.DBNull.Value
        End Sub

        ''' <summary>Returns True if the ReceiptSortOrder Parameter is NULL</summary>
        Public Function IsReceiptSortOrderNull() As Boolean
            Return Me.IsNull(clsDbPosReceipts.clsDtPosReceipts.ColumnReceiptSortOrder)
        End Function

        ''' <summary>Sets the ReceiptSortOrder Parameter to NULL</summary>
        Public Sub SetReceiptSortOrderNull()
            Me(Me.Table.Columns(clsDbPosReceipts.clsDtPosReceipts.ColumnReceiptSortOrder)) = System.DBNull.Value
        End Sub

        ''' <summary>Returns True if the ReceiptXslt Parameter is NULL</summary>
        Public Function IsReceiptXsltNull() As Boolean
            Return Me.IsNull(clsDbPosReceipts.clsDtPosReceipts.ColumnReceiptXslt)
        End Function

        ''' <summary>Sets the ReceiptXslt Parameter to NULL</summary>
        Public Sub SetReceiptXsltNull()
            Me(Me.Table.Columns(clsDbPosReceipts.clsDtPosReceipts.ColumnReceiptXslt)) = System.DBNull.Value
        End Sub
    End Class

End Class
