' Shows one sale, chosen by SaleID, in a read-only form. On load, PopulateSale opens a single
' connection, reads the sale header and its customer into labels, then passes that still-open
' connection to PopulateSaleLines. That method reads every line of the sale into SaleLine objects,
' hangs each child line under its parent line, and keeps only top-level lines as roots.
' AddSaleLine then writes each root and its descendants into the list view, depth first. Any
' exception shows a message and closes the form.
Imports System.Data.SqlClient

Public Class frmPosViewSale

    ''' <summary>
    ''' Must be set before the form is shown, because Load reads it; if it is left unset, it is 0
    ''' and looked up as such.
    ''' </summary>
    Public Property SaleID As Int64

    Private Sub frmPosViewSale_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateSale()
    End Sub

    ''' <summary>
    ''' Retrieves the sale from the database and updates the form with the data
    ''' </summary>
    Private Sub PopulateSale()
        Try
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' A Nothing result is treated as a missing sale, and every label gets the
                ' not-found text instead.
                Dim drSale = clsDbSales.GetDataRow(scConnection, SaleID)
                If drSale IsNot Nothing Then
                    lblSaleID.Text = SaleID
                    lblTimestamp.Text = drSale.fldSaleDateTime.ToString("yyyy/MM/dd HH:mm:ss")
                    lblTotal.Text = drSale.fldSaleGrandTotalEx.ToString("C2")
                    lblDiscounts.Text = drSale.fldSaleDiscount.ToString("C2")
                    lblMarkdowns.Text = drSale.fldSaleMarkDown.ToString("C2")
                    lblCustomer.Text = ""
                    ' A NULL invoice number shows as "-".
                    lblInvoiceNo.Text = If(drSale.IsfldSaleInvoiceNumberNull, "-", drSale.fldSaleInvoiceNumber)
                    lblNotes.Text = If(drSale.IsSaleNotesNull, String.Empty, drSale.SaleNotes)
                    Dim drCustomer = clsDbCustomer.GetDataRow(scConnection, drSale.fldCustomerID)
                    If drCustomer IsNot Nothing Then
                        lblCustomer.Text = drCustomer.fldCustomerName
                    Else
                        lblCustomer.Text = "CustomerID not found"
                    End If
                    ' Lines are loaded only when the header exists, and they reuse this open
                    ' connection, so this call must come before the Close below.
                    PopulateSaleLines(scConnection)
                Else
                    lblSaleID.Text = SaleID
                    lblTimestamp.Text = "SaleID not found"
                    lblTotal.Text = "SaleID not found"
                    lblDiscounts.Text = "SaleID not found"
                    lblMarkdowns.Text = "SaleID not found"
                    lblCustomer.Text = "SaleID not found"
                    lblInvoiceNo.Text = "SaleID not found"
                    lblNotes.Text = "SaleID not found"
                End If
                scConnection.Close()
            End Using
        Catch ex As Exception
            MsgBox("Error retrieving sale data." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            ' This also runs when the line loading fails, for example on a duplicate or orphaned
            ' line number, so a partly filled form is never left open.
            Me.Close()
        End Try
    End Sub

    Private Sub PopulateSaleLines(scConnection As SqlConnection)
        Dim lstSaleLines As New List(Of SaleLine)
        Dim dicParentItems As New Dictionary(Of Integer, SaleLine)
        ' Cleared first so the list view never shows lines twice if the lines are loaded again.
        lvSaleLines.Items.Clear()
        ' The subquery gives NULL for lines whose barcode has no matching product. If two products
        ' share a barcode, MAX takes one tax flag for them, so each line comes back once and
        ' dicParentItems.Add sees each LineNumber once.
        Dim strSQL As String = "SELECT sp.[fldSaleID], sp.[fldSaleProductID], sp.[fldSaleProductCode], sp.[fldSaleProductWeight]," & vbNewLine &
            "sp.[fldSaleProductPrice], sp.[fldSaleProductQuantity], sp.[fldSaleProductDescription], sp.[fldSaleProductTax], sp.[fldSaleProductWeightBased]," & vbNewLine &
            "(SELECT MAX(CAST(p.[fldProductTax] AS INT)) FROM [Product] p WHERE p.[fldProductEANBarcode] = sp.[fldSaleProductCode]) AS [fldProductTax], sp.[ParentSaleProductID], sp.[Notes]" & vbNewLine &
            "FROM [SalesProducts] sp" & vbNewLine &
            "WHERE sp.[fldSaleID] = @SaleID" & vbNewLine &
            "ORDER BY sp.[fldSaleProductID] ASC"

        Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.Parameters.Add("@SaleID", SqlDbType.BigInt).Value = SaleID

            ' All rows are copied into the list before any linking, so the reader is closed before
            ' the dictionary work starts.
            Using drReader As SqlDataReader = scCommand.ExecuteReader
                Try
                    While drReader.Read
                        lstSaleLines.Add(New SaleLine(drReader))
                    End While
                Finally
                    drReader.Close()
                End Try
            End Using
        End Using

        For Each slLine In lstSaleLines
            ' Add throws on a repeated LineNumber, and the exception reaches the Catch in
            ' PopulateSale.
            dicParentItems.Add(slLine.LineNumber, slLine)
        Next
        'Add the child items to the parents in their new list
        For Each slLine In lstSaleLines
            If slLine.ParentLineNumber IsNot Nothing Then
                ' Throws if a line names a parent that is not a line of this sale.
                dicParentItems(slLine.ParentLineNumber.Value).ChildItems.Add(slLine)
            End If
        Next
        'Remove non-parents from the parent list
        For Each slLine In lstSaleLines
            If slLine.ParentLineNumber IsNot Nothing Then
                dicParentItems.Remove(slLine.LineNumber)
            End If
        Next
        'Add to the listview
        For Each kvpParent In dicParentItems
            AddSaleLine(kvpParent.Value, 0)
        Next
    End Sub

    ''' <summary>
    ''' intLevel sets the indent of the description at two spaces per level. The columns are
    ''' barcode, description, quantity, weight, tax, price and notes.
    ''' </summary>
    Private Sub AddSaleLine(slLine As SaleLine, intLevel As Integer)
        Dim lviItem As ListViewItem
        If slLine.WeightBased Then
            ' G3 keeps three significant digits, so a weight of 1.2345 shows as "1.23kg".
            lviItem = New ListViewItem(New String() {slLine.Barcode, New String(" "c, intLevel * 2) & slLine.Description,
                                slLine.Quantity, slLine.Weight.ToString("G3") & "kg", slLine.Tax.ToString("C2"), slLine.Price.ToString("C2"),
                                If(slLine.Notes Is Nothing, String.Empty, slLine.Notes)})
        Else
            ' Lines that are not weight-based leave the weight column blank.
            lviItem = New ListViewItem(New String() {slLine.Barcode, New String(" "c, intLevel * 2) & slLine.Description,
                                slLine.Quantity, "", slLine.Tax.ToString("C2"), slLine.Price.ToString("C2"),
                                If(slLine.Notes Is Nothing, String.Empty, slLine.Notes)})
        End If
        lvSaleLines.Items.Add(lviItem)
        ' Recursing right after adding the parent places each child directly below it.
        For Each slChild In slLine.ChildItems
            AddSaleLine(slChild, intLevel + 1)
        Next
    End Sub

    ''' <summary>
    ''' Represents the data for a line item on a sale, it can be built by the SQL Data Reader
    ''' </summary>
    Private Class SaleLine

#Region "Public Properties"
        Public ReadOnly Property SaleID As Int64
        Public ReadOnly Property LineNumber As Integer
        Public ReadOnly Property Barcode As String
        Public ReadOnly Property Weight As Decimal
        Public ReadOnly Property Price As Decimal
        Public ReadOnly Property Quantity As Decimal
        Public ReadOnly Property Description As String
        Public ReadOnly Property Tax As Decimal
        Public ReadOnly Property WeightBased As Boolean
        Public ReadOnly Property Taxable As Boolean
        Public ReadOnly Property ParentLineNumber As Integer?
        Public ReadOnly Property Notes As String
        ''' <summary>
        ''' Starts empty and is filled by PopulateSaleLines after construction.
        ''' </summary>
        Public ReadOnly Property ChildItems As New List(Of SaleLine)
#End Region

        ''' <summary>
        ''' Reads the reader's current row. The columns converted directly here have no DBNull
        ''' check, so a NULL in any of them makes the conversion throw.
        ''' </summary>
        Public Sub New(drReader As SqlDataReader)
            _SaleID = drReader("fldSaleID")
            _LineNumber = drReader("fldSaleProductID")
            _Barcode = drReader("fldSaleProductCode")
            _Weight = drReader("fldSaleProductWeight")
            _Price = drReader("fldSaleProductPrice")
            _Quantity = drReader("fldSaleProductQuantity")
            _Description = drReader("fldSaleProductDescription")
            _Tax = drReader("fldSaleProductTax")
            _WeightBased = drReader("fldSaleProductWeightBased")
            ' This value comes from the product subquery, which gives NULL when the barcode has no
            ' product, so that case becomes False. Otherwise the integer is converted to a
            ' Boolean.
            _Taxable = If(drReader.IsDBNull(drReader.GetOrdinal("fldProductTax")), False, drReader("fldProductTax"))
            ' Nothing marks a top-level line.
            _ParentLineNumber = If(drReader.IsDBNull(drReader.GetOrdinal("ParentSaleProductID")), Nothing, drReader("ParentSaleProductID"))
            _Notes = If(drReader.IsDBNull(drReader.GetOrdinal("Notes")), Nothing, drReader("Notes"))
        End Sub

    End Class

End Class
