''' <summary>
''' A product picker dialog that shows the cached product list in a virtual-mode grid and filters it
''' on a background worker. Load fills the filtered list with every product, sizes the grid and
''' preselects a row matching the incoming PLU or barcode. The search button passes lowercased
''' criteria to the worker, which stores a match flag on each product's Visible property. The
''' completion handler then rebuilds the filtered list from those flags and refreshes the grid. Two
''' flags, guarded by a lock, keep one search running at a time and queue a rerun when a click
''' arrives mid-search. Selection changes copy the chosen product into the public properties.
''' </summary>
Public Class frmProductSelector

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Class SearchParams
        Public Plu As String
        Public Barcode As String
        Public Description As String
        Public Supplier As String
    End Class

    Private WithEvents m_bwSearch As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Full product list; the worker writes each item's Visible flag here.
    ''' </summary>
    Private m_lstProducts As New List(Of Product)
    ''' <summary>
    ''' Rows shown in the grid, in the same order, so a grid row index is an index into this list.
    ''' </summary>
    Private m_lstFilteredProducts As New List(Of Product)
    Private m_objSyncObject As New Object

    ' Does the search need to be reprocessed?
    Private m_blnReprocessingRequired As Boolean

    ' Is the search currently being processed?
    Private m_blnIsProcessing As Boolean

    Private m_pProduct As Product

    Public Property ProductPlu() As String

    Public Property ProductBarcode() As String

    Public Property ProductDescription() As String

    Friend ReadOnly Property ProductRow() As Product
        Get
            Return m_pProduct
        End Get
    End Property

    Private Sub frmProductSelector_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim strPluToSelect, strBarcodeToSelect As String

        ' The PLU is lowercased to compare against PluLower, while the barcode is compared
        ' exactly; empty values become Nothing so SelectProduct treats them as absent.
        strPluToSelect = If(Not String.IsNullOrEmpty(ProductPlu), ProductPlu.ToLower, Nothing)
        strBarcodeToSelect = If(Not String.IsNullOrEmpty(ProductBarcode), ProductBarcode, Nothing)

        m_lstProducts = ProductCache.ProductList
        m_lstFilteredProducts.AddRange(m_lstProducts)

        ' Turn on Virtual Mode
        dgvSale.VirtualMode = True

        ' In virtual mode the grid holds no data, so the row count must be set by hand and cell
        ' values come from CellValueNeeded.
        dgvSale.RowCount = m_lstFilteredProducts.Count

        ' DoubleBuffered is a protected property, so it is set through reflection to reduce
        ' flicker while scrolling.
        dgvSale.GetType().GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).SetValue(dgvSale, True, Nothing)

        SelectProduct(strPluToSelect, strBarcodeToSelect)
    End Sub

    Private Sub dgvSale_CellValueNeeded(sender As Object, e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvSale.CellValueNeeded
        ' Ignores requests for rows outside the filtered list, such as indices left over while the
        ' row count changes.
        If e.RowIndex >= 0 AndAlso e.RowIndex < m_lstFilteredProducts.Count Then
            Select Case dgvSale.Columns(e.ColumnIndex).Name
                Case "ItemPLU"
                    e.Value = m_lstFilteredProducts(e.RowIndex).Plu
                Case "ItemBarcode"
                    e.Value = m_lstFilteredProducts(e.RowIndex).Barcode
                Case "ItemDescription"
                    e.Value = m_lstFilteredProducts(e.RowIndex).Description
                Case "ItemSupplier"
                    e.Value = m_lstFilteredProducts(e.RowIndex).SupplierText
                Case "ItemShelfSize"
                    e.Value = m_lstFilteredProducts(e.RowIndex).ShelfSize
                Case "ItemPackage"
                    e.Value = m_lstFilteredProducts(e.RowIndex).Package
            End Select
        End If
    End Sub

    Private Sub m_bwSearch_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_bwSearch.DoWork
        Dim pSearchParams As SearchParams = DirectCast(e.Argument, SearchParams)
        Dim blnMatch, blnPluEmpty, blnBarcodeEmpty, blnDescEmpty, blnSupplierEmpty As Boolean

        ' An empty criterion matches every product. For example, with only Description "bolt", a
        ' product passes when its DescriptionLower contains "bolt".
        blnPluEmpty = String.IsNullOrEmpty(pSearchParams.Plu)
        blnBarcodeEmpty = String.IsNullOrEmpty(pSearchParams.Barcode)
        blnDescEmpty = String.IsNullOrEmpty(pSearchParams.Description)
        blnSupplierEmpty = String.IsNullOrEmpty(pSearchParams.Supplier)
        For Each pProduct As Product In m_lstProducts
            blnMatch = True

            ' All criteria must match. PLU and description compare lowercased fields against
            ' lowercased input; the barcode comparison is case-sensitive.
            blnMatch = ((blnPluEmpty OrElse pProduct.PluLower.Contains(pSearchParams.Plu)) AndAlso
                            (blnBarcodeEmpty OrElse pProduct.Barcode.Contains(pSearchParams.Barcode)) AndAlso
                            (blnDescEmpty OrElse pProduct.DescriptionLower.Contains(pSearchParams.Description)))

            If Not blnSupplierEmpty Then
                Dim blnSupplierMatch As Boolean = False
                ' The product matches when any of its supplier names contains the text, so a
                ' product with no supplier names fails a non-empty supplier search.
                For Each strSupplierName As String In pProduct.SupplierNamesLower
                    If strSupplierName.Contains(pSearchParams.Supplier) Then
                        blnSupplierMatch = True
                        Exit For
                    End If
                Next
                blnMatch = blnMatch And blnSupplierMatch
            End If

            ' The result is stored on the product rather than returned; the completion handler
            ' reads it back on the UI thread.
            pProduct.Visible = blnMatch
        Next
    End Sub

    Private Sub m_bwSearch_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_bwSearch.RunWorkerCompleted
        If e.Error Is Nothing Then
            SyncLock m_objSyncObject
                m_blnIsProcessing = False

                ' If another run is required, do it.
                If m_blnReprocessingRequired Then
                    m_blnReprocessingRequired = False
                    m_blnIsProcessing = True

                    m_bwSearch.RunWorkerAsync(New SearchParams() With {.Plu = txtPlu.Text.ToLower, .Barcode = txtSearchBarcode.Text, .Description = txtSearchDesc.Text.ToLower, .Supplier = txtSearchSupplier.Text.ToLower})
                    Return
                End If
            End SyncLock
            ' Rebuilt in the full list's order from the Visible flags set by the worker.
            m_lstFilteredProducts.Clear()
            dgvSale.SuspendLayout()
            For Each pProduct As Product In m_lstProducts
                If pProduct.Visible Then
                    m_lstFilteredProducts.Add(pProduct)
                End If
            Next
            dgvSale.RowCount = m_lstFilteredProducts.Count
            dgvSale.ResumeLayout()
            If m_lstFilteredProducts.Count > 0 Then
                dgvSale.ClearSelection()
                ' Clearing CurrentCell first makes the grid register a new current cell on the
                ' first row.
                dgvSale.CurrentCell = Nothing
                dgvSale.CurrentCell = dgvSale.Rows(0).Cells(0)
                butOK.Enabled = True
            Else
                butOK.Enabled = False
            End If
        Else
            SyncLock m_objSyncObject
                ' On error both flags are reset so the next click can start a search; the grid
                ' keeps its previous rows.
                m_blnReprocessingRequired = False
                m_blnIsProcessing = False
            End SyncLock
        End If

        ' Reached on success and on error, but not when a rerun was started.
        Me.Enabled = True
    End Sub

    Private Sub dgvSale_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgvSale.SelectionChanged
        If dgvSale.SelectedRows.Count > 0 Then
            ' Rows are virtual, so the selected row index maps straight into the filtered list.
            m_pProduct = m_lstFilteredProducts(dgvSale.SelectedRows(0).Index)

            ProductPlu = m_pProduct.Plu
            ProductBarcode = m_pProduct.Barcode
            ProductDescription = m_pProduct.Description
            butOK.Enabled = True
        Else
            ' No rows selected
            m_pProduct = Nothing
            ProductPlu = String.Empty
            ProductBarcode = String.Empty
            ProductDescription = String.Empty
            butOK.Enabled = False
        End If

    End Sub

    Private Sub butSearch_Click(sender As Object, e As System.EventArgs) Handles butSearch.Click
        SyncLock m_objSyncObject
            ' While a search runs, only a rerun is requested; the completion handler starts it.
            If m_blnIsProcessing Then
                m_blnReprocessingRequired = True
                Return
            End If
            m_blnIsProcessing = True

            Me.Enabled = False

            m_bwSearch.RunWorkerAsync(New SearchParams() With {.Plu = txtPlu.Text.ToLower, .Barcode = txtSearchBarcode.Text, .Description = txtSearchDesc.Text.ToLower, .Supplier = txtSearchSupplier.Text.ToLower})
        End SyncLock
    End Sub

    ''' <summary>
    ''' The first row whose PLU (lowercased) or exact barcode matches wins. With neither given, the
    ''' first row is chosen; with no match, nothing is selected and OK is disabled.
    ''' </summary>
    Private Sub SelectProduct(strPlu As String, strBarcode As String)
        Dim intRowIndex As Integer = -1

        If strPlu IsNot Nothing OrElse strBarcode IsNot Nothing Then
            ' Rows.Count equals the filtered list's count because Load set RowCount from it.
            For i As Integer = 0 To dgvSale.Rows.Count - 1
                Dim pRowProduct As Product = m_lstFilteredProducts.Item(i)

                If strPlu IsNot Nothing AndAlso pRowProduct.PluLower = strPlu Then

                    intRowIndex = i
                    Exit For
                ElseIf strBarcode IsNot Nothing AndAlso pRowProduct.Barcode = strBarcode Then
                    intRowIndex = i
                    Exit For
                End If
            Next
        ElseIf dgvSale.Rows.Count > 0 Then
            intRowIndex = 0
        End If

        If intRowIndex >= 0 Then
            dgvSale.ClearSelection()
            dgvSale.CurrentCell = Nothing
            dgvSale.CurrentCell = dgvSale.Rows(intRowIndex).Cells(0)
            butOK.Enabled = True
        Else
            butOK.Enabled = False
        End If
    End Sub

End Class
