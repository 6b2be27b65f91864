''' <summary>
''' Lists the products from ProductCache.ProductList that match the filter properties set by the
''' caller, in a virtual-mode grid. On load a background worker builds the filtered list off the UI
''' thread. On completion that list becomes m_lstProducts and the grid's row count is set, after
''' which the grid pulls each cell through CellValueNeeded. The filters are read during the worker
''' run, so they must be set before the form loads.
''' </summary>
Public Class frmPosPriceBreakProducts
  Private WithEvents m_bwSearch As New ComponentModel.BackgroundWorker
  ''' <summary>
  ''' Stays empty until the worker completes, which is why CellValueNeeded bounds-checks the row
  ''' index.
  ''' </summary>
  Private m_lstProducts As New List(Of Product)

  Public Property FilterCategoryID() As Integer?
  Public Property FilterTypeID() As Integer?
  Public Property FilterLocationID() As Integer?
  Public Property FilterGrade() As String
  Public Property FilterPackage() As String
  Public Property FilterShelfSize() As Integer?

  Private Sub frmPosPriceBreakProducts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    dgvSale.VirtualMode = True
    dgvSale.RowCount = 0

    ' DoubleBuffered is not public on DataGridView, so it is set through reflection to reduce
    ' flicker while scrolling.
    dgvSale.GetType().GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(dgvSale, True, Nothing)

    ' Filter and display products
    m_bwSearch.RunWorkerAsync()
  End Sub

  Private Sub dgvSale_CellValueNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvSale.CellValueNeeded
    ' Any row outside the current list leaves e.Value unset, so the cell shows blank.
    If e.RowIndex >= 0 AndAlso e.RowIndex < m_lstProducts.Count Then
      ' Columns are matched by Name; a column with any other name stays blank.
      Select Case dgvSale.Columns(e.ColumnIndex).Name
        Case "ItemPLU"
          e.Value = m_lstProducts(e.RowIndex).Plu

        Case "ItemBarcode"
          e.Value = m_lstProducts(e.RowIndex).Barcode

        Case "ItemDescription"
          e.Value = m_lstProducts(e.RowIndex).Description

        Case "ItemSupplier"
          e.Value = m_lstProducts(e.RowIndex).SupplierText

        Case "ItemShelfSize"
          e.Value = m_lstProducts(e.RowIndex).ShelfSize

        Case "ItemPackage"
          e.Value = m_lstProducts(e.RowIndex).Package

      End Select
    End If
  End Sub


  Private Sub m_bwSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles m_bwSearch.DoWork
    ' Filter the products in a background thread

    Dim lstProducts As New List(Of Product)

    ' Runs on the worker thread, so it only reads the cache and touches no controls.
    For Each objProduct As Product In ProductCache.ProductList
      If MatchProduct(objProduct) Then
        lstProducts.Add(objProduct)
      End If
    Next

    e.Result = lstProducts

  End Sub

  Private Sub m_bwSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_bwSearch.RunWorkerCompleted
    ' Display the products in the datagridviw

    If e.Error Is Nothing Then
      m_lstProducts = DirectCast(e.Result, List(Of Product))
      ' Setting RowCount makes the grid request the visible cells through CellValueNeeded.
      dgvSale.RowCount = m_lstProducts.Count

      pnlLoading.Visible = False
      dgvSale.Visible = True

    Else
      MsgBox("There was a problem searching products." & vbNewLine & vbNewLine & e.Error.GetType().Name & ": " & e.Error.Message, MsgBoxStyle.Critical, "Error")
      ' The form closes with OK even after a failed search.
      Me.DialogResult = Windows.Forms.DialogResult.OK
      Me.Close()

    End If

  End Sub

  Private Function MatchProduct(pProduct As Product) As Boolean
    ' Returns true if the product matches the criteria

    If FilterCategoryID.HasValue OrElse FilterTypeID.HasValue OrElse FilterLocationID.HasValue OrElse (FilterGrade IsNot Nothing AndAlso FilterPackage IsNot Nothing AndAlso FilterShelfSize.HasValue) Then
      Dim blnMatch As Boolean = True

      If FilterCategoryID.HasValue Then
        ' Each set filter must equal the product's field. The first mismatch clears blnMatch, and
        ' the later checks are skipped through AndAlso blnMatch.
        If Object.Equals(Me.FilterCategoryID, pProduct.CategoryID) = False Then
          blnMatch = False
        End If
      End If

      If FilterTypeID.HasValue AndAlso blnMatch Then
        If Object.Equals(Me.FilterTypeID, pProduct.TypeID) = False Then
          blnMatch = False
        End If
      End If

      If FilterLocationID.HasValue AndAlso blnMatch Then
        If Object.Equals(Me.FilterLocationID, pProduct.LocationID) = False Then
          blnMatch = False
        End If
      End If

      If FilterGrade IsNot Nothing AndAlso blnMatch Then
        If Object.Equals(Me.FilterGrade, pProduct.Grade) = False Then
          blnMatch = False
        End If
      End If

      If FilterPackage IsNot Nothing AndAlso blnMatch Then
        If Object.Equals(Me.FilterPackage, pProduct.Package) = False Then
          blnMatch = False
        End If
      End If

      If FilterShelfSize.HasValue AndAlso blnMatch Then
        If Object.Equals(Me.FilterShelfSize, pProduct.ShelfSize) = False Then
          blnMatch = False
        End If
      End If

      Return blnMatch
    Else

      Return False
    End If

  End Function


End Class
