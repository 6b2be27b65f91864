''' <summary>
''' A dialog to create, edit or soft-delete a point-of-sale special price for one product. On load,
''' PopulateSpecial either reads the existing special named by SpecialID over one SQL connection,
''' or, for a new special, opens the product selector at once and closes with Cancel if the user
''' backs out. The chosen product is held in m_pProduct, which ValidateInputs reads to set error
''' icons and the OK button, and date, price and checkbox changes re-run that check. OK inserts or
''' updates the row through clsDbPosOnSpecial, and Delete flags the row deleted and returns Abort.
''' </summary>
Public Class frmPosAddEditSpecial

    ''' <summary>
    ''' The caller sets this to edit an existing special, and Nothing means a new one. After OK on a
    ''' new special it holds the ID returned by Insert.
    ''' </summary>
    Public Property SpecialID As Integer?
    ''' <summary>
    ''' The product the special applies to. It is Nothing when none is chosen or the lookup failed,
    ''' which ValidateInputs treats as an invalid product code.
    ''' </summary>
    Private m_pProduct As Product

    Private Sub frmPosAddEditSpecial_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        PopulateSpecial()
    End Sub

    Private Sub butProductChoose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butProductChoose.Click
        Using frmSelector As New frmProductSelector
            ' This passes the current code to the selector so it opens on that product.
            If txtProductCode.Text.Length > 0 Then frmSelector.ProductPlu = txtProductCode.Text
            If frmSelector.ShowDialog(Me) = DialogResult.OK Then
                txtProductCode.Text = frmSelector.ProductPlu

                ' ProductRow can be Nothing. The labels then keep their old text, but
                ' ValidateInputs below reports the code as not found and disables OK.
                m_pProduct = frmSelector.ProductRow

                If m_pProduct IsNot Nothing Then
                    lblProductDescription.Text = m_pProduct.Description
                    lblRegularPrice.Text = m_pProduct.Price.ToString("C2")
                End If

                ValidateInputs()
            End If
        End Using
    End Sub

    Private Sub cbDate_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbDate.CheckedChanged
        ' The date pickers are editable only while the date range is switched on.
        dtpFrom.Enabled = cbDate.Checked
        dtpTo.Enabled = cbDate.Checked

        ValidateInputs()
    End Sub

    ''' <summary>
    ''' One handler serves both date pickers and the price box.
    ''' </summary>
    Private Sub dtpFrom_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtpFrom.ValueChanged, dtpTo.ValueChanged, nudSpecialPrice.ValueChanged
        ValidateInputs()
    End Sub

    Private Sub butDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butDelete.Click
        ' An unsaved special has no row, so nothing is written. A saved one is kept in the
        ' database with its deleted flag set. Abort lets the caller tell a delete apart from OK or
        ' Cancel.
        If SpecialID.HasValue Then clsDbPosOnSpecial.Update(SpecialID.Value, clsDbPosOnSpecial.ParamIsDeleted(True))
        DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub butOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butOK.Click
        ' An existing special has all its fields rewritten in one Update call. When the date range
        ' is off, both dates are stored as null so the special is not bound to any dates.
        If SpecialID.HasValue Then
            If cbDate.Checked Then
                clsDbPosOnSpecial.Update(SpecialID.Value, _
                                         clsDbPosOnSpecial.ParamProductCode(txtProductCode.Text), _
                                         clsDbPosOnSpecial.ParamDateStart(dtpFrom.Value.Date), _
                                         clsDbPosOnSpecial.ParamDateEnd(dtpTo.Value.Date), _
                                         clsDbPosOnSpecial.ParamPriceIncTax(nudSpecialPrice.Value), _
                                         clsDbPosOnSpecial.ParamEnabled(cbEnabled.Checked))
            Else
                clsDbPosOnSpecial.Update(SpecialID.Value, _
                         clsDbPosOnSpecial.ParamProductCode(txtProductCode.Text), _
                         clsDbPosOnSpecial.ParamDateStart(Nothing), _
                         clsDbPosOnSpecial.ParamDateEnd(Nothing), _
                         clsDbPosOnSpecial.ParamPriceIncTax(nudSpecialPrice.Value), _
                         clsDbPosOnSpecial.ParamEnabled(cbEnabled.Checked))
            End If
        Else
            If cbDate.Checked Then
                ' .Date drops the time of day, so the stored range covers whole days.
                SpecialID = clsDbPosOnSpecial.Insert(txtProductCode.Text, dtpFrom.Value.Date, dtpTo.Value.Date, _
                                                     nudSpecialPrice.Value, cbEnabled.Checked, False)
            Else
                SpecialID = clsDbPosOnSpecial.Insert(txtProductCode.Text, Nothing, Nothing, _
                                                     nudSpecialPrice.Value, cbEnabled.Checked, False)
            End If
        End If

        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub PopulateSpecial()
        If SpecialID.HasValue Then
            ' One connection serves both the special lookup and the product lookup, and Using
            ' closes it even if a lookup throws.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Dim drSpecial As clsDbPosOnSpecial.clsDrPosOnSpecial = clsDbPosOnSpecial.GetDataRow(scConnection, SpecialID.Value)
                If drSpecial Is Nothing Then
                    MsgBox("Could not find special.", MsgBoxStyle.Critical, "Error")
                    ' The form is closed while it is still loading, with Cancel as the result.
                    DialogResult = Windows.Forms.DialogResult.Cancel
                    Me.Close()
                    Exit Sub
                End If

                Dim drProduct As clsDbProduct.clsDrProduct = clsDbProduct.GetDataRow(scConnection, drSpecial.ProductCode)
                ' The form stays open so the user can pick another product or delete the special,
                ' and m_pProduct stays Nothing.
                If drProduct Is Nothing Then
                    MsgBox("Could not find product this special links to." & ControlChars.NewLine & ControlChars.NewLine & _
                           "Please choose a product, or delete this special.", _
                           MsgBoxStyle.Exclamation, "Product not Found")

                    butOK.Enabled = False
                Else
                    m_pProduct = New Product(drProduct, Nothing)
                    txtProductCode.Text = m_pProduct.Plu
                    lblProductDescription.Text = m_pProduct.Description
                    lblRegularPrice.Text = m_pProduct.Price.ToString("C2")
                End If
                ' The date checkbox is set before the pickers. Its change handler runs
                ' ValidateInputs against whatever the pickers hold at that moment, and the call
                ' further down corrects it.
                nudSpecialPrice.Value = drSpecial.PriceIncTax

                ' The range counts as on only when both ends are stored. If only a start date
                ' exists, the checkbox is left off and saving writes both dates as null.
                cbDate.Checked = Not drSpecial.IsDateStartNull AndAlso Not drSpecial.IsDateEndNull

                If drSpecial.IsDateStartNull Then
                    ' A missing date still needs a picker value, so it defaults to today.
                    dtpFrom.Value = Now.Date
                Else
                    dtpFrom.Value = drSpecial.DateStart
                End If

                If drSpecial.IsDateEndNull Then
                    dtpTo.Value = Now.Date
                Else
                    dtpTo.Value = drSpecial.DateEnd
                End If

                cbEnabled.Checked = drSpecial.Enabled

                ' OK is turned on here only so that ValidateInputs makes the final decision. With
                ' no product found, it turns OK off again.
                butOK.Enabled = True

                ValidateInputs()

                scConnection.Close()
            End Using
        Else
            'new
            Using frmSelector As New frmProductSelector
                ' A new special needs a product from the start, and cancelling the selector
                ' cancels the whole dialog.
                If frmSelector.ShowDialog(Me) = DialogResult.OK Then
                    m_pProduct = frmSelector.ProductRow

                    If m_pProduct Is Nothing Then Exit Sub

                    txtProductCode.Text = m_pProduct.Plu
                    lblProductDescription.Text = m_pProduct.Description
                    lblRegularPrice.Text = m_pProduct.Price.ToString("C2")
                    ' The special price starts at the regular price rounded to two decimals, which
                    ' the user then lowers.
                    nudSpecialPrice.Value = Math.Round(m_pProduct.Price, 2)

                    m_pProduct = frmSelector.ProductRow

                    ValidateInputs()
                    Return
                Else
                    DialogResult = Windows.Forms.DialogResult.Cancel
                    Me.Close()
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' This does the same product lookup PopulateSpecial does inline. It returns Nothing and
    ''' disables OK when the product code has no row.
    ''' </summary>
    Private Function LoadProduct(ByVal scConnection As SqlClient.SqlConnection, ByVal strProductCode As String) As Product
        Dim pProduct As Product = Nothing
        Dim drProduct As clsDbProduct.clsDrProduct = clsDbProduct.GetDataRow(scConnection, strProductCode)
        If drProduct Is Nothing Then
            MsgBox("Could not find product this special links to." & ControlChars.NewLine & ControlChars.NewLine & _
                   "Please choose a product, or delete this special.", _
                   MsgBoxStyle.Exclamation, "Product not Found")

            butOK.Enabled = False
        Else
            pProduct = New Product(drProduct, Nothing)
        End If
        Return pProduct
    End Function

    ''' <summary>
    ''' The error icons and OK state are rebuilt from scratch on every call. Only an empty or
    ''' unknown product, a From date after the To date, or an end date before today block OK. A
    ''' special price above the regular price shows a warning only. For example, From on the 10th
    ''' and To on the 5th marks dtpFrom and disables OK.
    ''' </summary>
    Private Sub ValidateInputs()
        Dim blnValid As Boolean = True

        If txtProductCode.Text.Length = 0 Then
            epError.SetError(txtProductCode, "Product Code is required.")
            blnValid = False
        ElseIf m_pProduct Is Nothing Then
            epError.SetError(txtProductCode, "Product Code not found in database.")
            blnValid = False
        Else
            epError.SetError(txtProductCode, Nothing)
        End If

        If m_pProduct IsNot Nothing Then
            If nudSpecialPrice.Value > m_pProduct.Price Then
                epError.SetError(nudSpecialPrice, "Special price is higher than the regular price.")
            Else
                epError.SetError(nudSpecialPrice, Nothing)
            End If

            If cbDate.Checked Then
                If dtpFrom.Value.Date > dtpTo.Value.Date Then
                    epError.SetError(dtpFrom, """From"" date is greater than ""To"" date.")
                    blnValid = False
                Else
                    epError.SetError(dtpFrom, Nothing)
                End If

                ' Only the dates are compared, so an end date of today is still valid.
                If dtpTo.Value.Date < Date.Now.Date Then
                    epError.SetError(dtpTo, "Ending date is in the past. Special will never be active.")
                    blnValid = False
                Else
                    epError.SetError(dtpTo, Nothing)
                End If
            Else
                epError.SetError(dtpFrom, Nothing)
                epError.SetError(dtpTo, Nothing)
            End If
        Else
            ' With no product there is no regular price to compare against, so any price warning
            ' is cleared.
            epError.SetError(nudSpecialPrice, Nothing)
        End If

        butOK.Enabled = blnValid
    End Sub
End Class
