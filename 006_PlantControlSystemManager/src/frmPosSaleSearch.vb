' Implements a sales search form. Ticking a filter checkbox enables its control, and handlers on
' the checkbox and control events copy the entered value into a nullable parameter field, where
' Nothing means the filter is off. The product-code filter is the exception: its text is read
' straight from the controls at search time. On Search, butSearch_Click opens one connection.
' BuildFilteredCommand uses it to run two lookup queries (product EANs and payment types), then
' returns a parameterised query with one column per payment type. The result is bound to the grid,
' and double-clicking a row opens that sale.
Imports System.ComponentModel
Imports System.Data.SqlClient

Public Class frmPosSaleSearch

#Region " Class Variables "

    ' Combobox binding lists
    Private m_blPaymentType As BindingList(Of ComboDisplay)
    Private m_blDiscountType As BindingList(Of ComboDisplay)
    Private m_blDiscountReason As BindingList(Of ComboDisplay)

#End Region

#Region " Internal Properties "

    ' Param variables for search
    Private m_intParamSaleID As Integer?
    ''' <summary>
    ''' Each of these is Nothing while its filter is off, and BuildFilteredCommand adds SQL only for
    ''' those that hold a value. m_dtParamFrom and m_dtParamTo are always set or cleared together,
    ''' so only From's HasValue is tested.
    ''' </summary>
    Private m_dtParamFrom As DateTime?
    Private m_dtParamTo As DateTime?
    Private m_intParamPaymentTypeID As Integer?
    ''' <summary>
    ''' Holds Nothing rather than an empty string when the filter is off or the box is blank, so an
    ''' empty invoice number is never searched for.
    ''' </summary>
    Private m_strParamInvoiceNo As String
    Private m_intParamDiscountTypeID As Integer?
    Private m_intParamDiscountReasonID As Integer?

#End Region

#Region " Form Events "

    Private Sub frmPosSaleSearch_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Binding a DataSource can raise SelectedIndexChanged, but while a filter's checkbox is
        ' unticked its handler keeps the parameter Nothing.
        PopulateComboBoxes()

    End Sub

    Private Sub cbSaleID_CheckedChanged(sender As Object, e As EventArgs) Handles cbSaleID.CheckedChanged

        ' Text box follows checkbox state
        txtSaleID.Enabled = cbSaleID.Checked
        txtSaleID.ReadOnly = Not cbSaleID.Checked

    End Sub

    ''' <summary>
    ''' The same CheckedChanged event also runs DateRange_Validating, which sets or clears both date
    ''' parameters.
    ''' </summary>
    Private Sub cbDateRange_CheckedChanged(sender As Object, e As EventArgs) Handles cbDateRange.CheckedChanged

        ' Date pickers follow checkbox state
        dtpFromDate.Enabled = cbDateRange.Checked
        dtpFromTime.Enabled = cbDateRange.Checked
        dtpToDate.Enabled = cbDateRange.Checked
        dtpToTime.Enabled = cbDateRange.Checked

    End Sub

    Private Sub cbPaymentType_CheckedChanged(sender As Object, e As EventArgs) Handles cbPaymentType.CheckedChanged

        ' Combo box follows checkbox state
        cmbPaymentType.Enabled = cbPaymentType.Checked

    End Sub

    Private Sub cbInvoiceNo_CheckedChanged(sender As Object, e As EventArgs) Handles cbInvoiceNo.CheckedChanged

        ' Text box follows checkbox state
        txtInvoiceNo.Enabled = cbInvoiceNo.Checked
        txtInvoiceNo.ReadOnly = Not cbInvoiceNo.Checked

    End Sub

    Private Sub cbDiscountType_CheckedChanged(sender As Object, e As EventArgs) Handles cbDiscountType.CheckedChanged

        ' Combo box follows checkbox state
        cmbDiscountType.Enabled = cbDiscountType.Checked

    End Sub

    Private Sub cbDiscountReason_CheckedChanged(sender As Object, e As EventArgs) Handles cbDiscountReason.CheckedChanged

        ' Combo box follows checkbox state
        cmbDiscountReason.Enabled = cbDiscountReason.Checked

    End Sub

    Private Sub cbProductCodes_CheckedChanged(sender As Object, e As EventArgs) Handles cbProductCodes.CheckedChanged

        ' Text box follows checkbox state
        txtProductCodes.Enabled = cbProductCodes.Checked
        txtProductCodes.ReadOnly = Not cbProductCodes.Checked

    End Sub

    ''' <summary>
    ''' Also handles cbSaleID.CheckedChanged, so unticking the box clears both the parameter and any
    ''' error. Zero, negative and non-numeric text show an error and reset m_intParamSaleID.
    ''' </summary>
    Private Sub txtSaleID_Validating(sender As Object, e As EventArgs) Handles txtSaleID.Validating, cbSaleID.CheckedChanged

        If cbSaleID.Checked Then
            ' Validate Value
            Dim intValue As Integer
            ' Focus is never held back, because the handler takes plain EventArgs and sets no
            ' Cancel. Invalid text only shows the error icon and leaves the filter off. For
            ' example, "12" gives 12, while "0", "-5", "12a" and values beyond Int32 range all
            ' fail.
            If Integer.TryParse(txtSaleID.Text, intValue) AndAlso intValue > 0 Then
                ' Set parameter
                m_intParamSaleID = intValue
                ' Clear error
                epError.SetError(txtSaleID, Nothing)
            Else
                ' Reset parameter
                m_intParamSaleID = Nothing
                ' Set error
                epError.SetError(txtSaleID, "Value must be an integer, and greater than zero.")
            End If
        Else
            ' Reset parameter
            m_intParamSaleID = Nothing
            ' Clear error
            epError.SetError(txtSaleID, Nothing)
        End If

    End Sub

    Private Sub DateRange_Validating(sender As Object, e As EventArgs) Handles dtpFromTime.Validating, dtpFromDate.Validating, _
                                                                               dtpToTime.Validating, dtpToDate.Validating, _
                                                                               cbDateRange.CheckedChanged

        ' Runs on every picker's Validating and on the checkbox change, so the parameters reflect
        ' the pickers whenever focus leaves one of them.
        If cbDateRange.Checked Then
            ' Set parameter
            m_dtParamFrom = dtpFromDate.Value.Date + dtpFromTime.Value.TimeOfDay
            ' Takes the day from the date picker and the time from the time picker: day D with
            ' time 08:30 becomes D at 08:30. The upper bound is exclusive in the query, and a From
            ' later than To matches nothing.
            m_dtParamTo = dtpToDate.Value.Date + dtpToTime.Value.TimeOfDay
        Else
            ' Reset parameter
            m_dtParamFrom = Nothing
            m_dtParamTo = Nothing
        End If

    End Sub

    Private Sub cmbPaymentType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPaymentType.SelectedIndexChanged, cbPaymentType.CheckedChanged

        ' SelectedItem is Nothing when the list is empty, which leaves the filter off even when
        ' the box is ticked.
        If cbPaymentType.Checked AndAlso cmbPaymentType.SelectedItem IsNot Nothing Then
            ' Set parameter
            m_intParamPaymentTypeID = CType(cmbPaymentType.SelectedItem, ComboDisplay).ID
        Else
            ' Reset parameter
            m_intParamPaymentTypeID = Nothing
        End If

    End Sub

    Private Sub txtInvoiceNo_Validating(sender As Object, e As EventArgs) Handles txtInvoiceNo.Validating, cbInvoiceNo.CheckedChanged

        ' The text is stored as typed, without trimming, and is later compared for exact equality
        ' with the invoice number.
        If cbInvoiceNo.Checked AndAlso txtInvoiceNo.Text.Length > 0 Then
            ' Set parameter
            m_strParamInvoiceNo = txtInvoiceNo.Text
        Else
            ' Reset parameter
            m_strParamInvoiceNo = Nothing
        End If

    End Sub

    Private Sub cmbDiscountType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDiscountType.SelectedIndexChanged, cbDiscountType.CheckedChanged

        If cbDiscountType.Checked AndAlso cmbDiscountType.SelectedItem IsNot Nothing Then
            ' Set parameter
            m_intParamDiscountTypeID = CType(cmbDiscountType.SelectedItem, ComboDisplay).ID
        Else
            ' Reset parameter
            m_intParamDiscountTypeID = Nothing
        End If

    End Sub

    Private Sub cmbDiscountReason_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDiscountReason.SelectedIndexChanged, cbDiscountReason.CheckedChanged

        If cbDiscountReason.Checked AndAlso cmbDiscountReason.SelectedItem IsNot Nothing Then
            ' Set parameter
            m_intParamDiscountReasonID = CType(cmbDiscountReason.SelectedItem, ComboDisplay).ID
        Else
            ' Reset parameter
            m_intParamDiscountReasonID = Nothing
        End If

    End Sub

#End Region

#Region " Internal Functions "

    ''' <summary>
    ''' Each lookup table is copied into ComboDisplay items and then disposed by its Using block.
    ''' The binding lists stay in fields and act as the combo data sources for the life of the form.
    ''' </summary>
    Private Sub PopulateComboBoxes()

        ' Populate payment type
        m_blPaymentType = New BindingList(Of ComboDisplay)
        Using clsDt As clsDbPayments.clsDtPayments = clsDbPayments.GetDataTable()
            For Each clsDr As clsDbPayments.clsDrPayments In clsDt.Rows
                m_blPaymentType.Add(New ComboDisplay(CInt(clsDr.fldPaymentID), clsDr.fldPaymentDescription))
            Next
        End Using

        ' Populate discount type
        m_blDiscountType = New BindingList(Of ComboDisplay)
        Using clsDt As clsDbDiscountType.clsDtDiscountType = clsDbDiscountType.GetDataTable()
            For Each clsDr As clsDbDiscountType.clsDrDiscountType In clsDt.Rows
                m_blDiscountType.Add(New ComboDisplay(CInt(clsDr.fldDiscountTypeID), clsDr.fldDiscountTypeDescription))
            Next
        End Using

        ' Populate discount reason
        m_blDiscountReason = New BindingList(Of ComboDisplay)
        Using clsDt As clsDbDiscountReason.clsDtDiscountReason = clsDbDiscountReason.GetDataTable()
            For Each clsDr As clsDbDiscountReason.clsDrDiscountReason In clsDt.Rows
                m_blDiscountReason.Add(New ComboDisplay(CInt(clsDr.fldDiscountResonID), clsDr.fldDiscountResonDescription))
            Next
        End Using

        ' Bind to combo boxes
        cmbPaymentType.DataSource = m_blPaymentType
        cmbDiscountType.DataSource = m_blDiscountType
        cmbDiscountReason.DataSource = m_blDiscountReason

    End Sub

    ''' <summary>
    ''' Needs an open connection, because the product and payment lookups run on it before the final
    ''' command is built. Filters add text to listConditions (joined with AND) or to the join
    ''' strings, and each value goes into listParams. The caller owns and disposes the returned
    ''' command.
    ''' </summary>
    Private Function BuildFilteredCommand(ByVal scConnection As SqlConnection) As SqlCommand

        ' Declare search building variables
        Dim strQuery As String
        Dim strJoins As String
        Dim strJoinsProducts As String
        Dim listConditions As New List(Of String)
        Dim listParams As New List(Of SqlParameter)
        Dim listPayments As New List(Of String)
        Dim listPaymentsDisplay As New List(Of String)

        ' Build conditions where any filter exists
        If m_intParamSaleID.HasValue Then
            listConditions.Add("s.[fldSaleID] = @SaleID")
            listParams.Add(New SqlParameter("@SaleID", SqlDbType.Int) With {.Value = m_intParamSaleID.Value})
        End If

        If m_dtParamFrom.HasValue Then
            ' Half-open range: a sale stamped exactly at the To time is excluded.
            listConditions.Add("s.[fldSaleDateTime] >= @DateFrom AND s.[fldSaleDateTime] < @DateTo")
            listParams.Add(New SqlParameter("@DateFrom", SqlDbType.DateTime2) With {.Value = m_dtParamFrom.Value})
            listParams.Add(New SqlParameter("@DateTo", SqlDbType.DateTime2) With {.Value = m_dtParamTo.Value})
        End If

        If m_intParamPaymentTypeID.HasValue Then
            ' Filters by payment type through an inner join on a per-sale count of matching
            ' transactions. A sale paid with that type several times still appears once, and a
            ' sale with none is dropped.
            strJoins = "INNER JOIN (SELECT [TransactionSaleID], COUNT(*) AS 'Count' FROM [PosPaymentsTransaction] WHERE [TransactionPaymentID] = @PaymentID GROUP BY [TransactionSaleID]) ppt2 ON ppt2.[TransactionSaleID] = s.[fldSaleID] AND ppt2.[Count] > 0" & vbNewLine
            listParams.Add(New SqlParameter("@PaymentID", SqlDbType.Int) With {.Value = m_intParamPaymentTypeID.Value})
        Else
            strJoins = String.Empty
        End If

        If m_strParamInvoiceNo IsNot Nothing Then
            listConditions.Add("s.[fldSaleInvoiceNumber] = @InvoiceNo")
            listParams.Add(New SqlParameter("@InvoiceNo", SqlDbType.NVarChar) With {.Value = m_strParamInvoiceNo})
        End If

        If m_intParamDiscountTypeID.HasValue Then
            listConditions.Add("s.[fldDiscountTypeID] = @DiscountTypeID")
            listParams.Add(New SqlParameter("@DiscountTypeID", SqlDbType.Int) With {.Value = m_intParamDiscountTypeID.Value})
        End If

        If m_intParamDiscountReasonID.HasValue Then
            listConditions.Add("s.[fldDiscountResonID] = @DiscountReasonID")
            listParams.Add(New SqlParameter("@DiscountReasonID", SqlDbType.Int) With {.Value = m_intParamDiscountReasonID.Value})
        End If

        ' Read from the controls at search time, since no handler stores this filter in a field.
        If cbProductCodes.Checked AndAlso txtProductCodes.Text.Length > 0 Then
            ' Tokenise list
            Dim listCodes As New List(Of String)
            Dim listBarcodes As New List(Of Long)
            Dim listCodeParams As New List(Of SqlParameter)
            ' Example: "A1, 9300001,B2" yields @Code0 = "A1", @Code1 = "9300001" and @Code2 =
            ' "B2", and 9300001 also joins listBarcodes. RemoveEmptyEntries drops only zero-length
            ' tokens, so a token of spaces survives as a parameter holding an empty string.
            For Each strToken As String In txtProductCodes.Text.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                Dim strParamName As String = "@Code" & listCodeParams.Count
                listCodes.Add(strParamName)
                listCodeParams.Add(New SqlParameter(strParamName, SqlDbType.NVarChar) With {.Value = strToken.Trim})
                ' Attempt to convert to long for Barcode matches
                Dim lngBarcode As Long
                If Long.TryParse(strToken.Trim, lngBarcode) Then
                    listBarcodes.Add(lngBarcode)
                End If
            Next
            Dim strCodes As String = String.Join(", ", listCodes)
            ' The list is reused from here on to collect EAN values returned by the lookup.
            listCodes.Clear()
            ' Retrieve EAN for all provided codes
            strQuery = "SELECT DISTINCT [fldProductEANBarcode] FROM [Product] WHERE [fldProductCode] IN (" & strCodes & ") OR [fldProductCustCode] IN (" & strCodes & ")"
            If listBarcodes.Count > 0 Then
                ' Only tokens that parsed as Long reach this list, so each literal is that
                ' number's decimal text, e.g. '9300001'.
                strQuery &= " OR [fldProductEANBarcode] IN ('" & String.Join("', '", listBarcodes) & "')"
            End If
            Using scCmd As New SqlCommand(strQuery, scConnection)
                scCmd.Parameters.AddRange(listCodeParams.ToArray)
                Using srReader As SqlDataReader = scCmd.ExecuteReader
                    Try
                        Do While srReader.Read
                            listCodes.Add(CStr(srReader.Item(0)))
                        Loop
                    Finally
                        ' The @Code parameters belong to this lookup command only; the main query
                        ' filters on the @Ean parameters built below.
                        srReader.Close()
                    End Try
                End Using
            End Using
            ' Build conditional join
            If listCodes.Count > 0 Then
                ' Each EAN becomes @Ean0, @Ean1 and so on. The DISTINCT sale-ID subquery keeps a
                ' sale with several matching product lines to a single result row.
                Dim listEanParams As New List(Of String)
                For intIndex As Integer = 0 To listCodes.Count - 1
                    listEanParams.Add("@Ean" & intIndex)
                    listParams.Add(New SqlParameter("@Ean" & intIndex, SqlDbType.NVarChar) With {.Value = listCodes(intIndex)})
                Next
                strJoinsProducts = "INNER JOIN (SELECT DISTINCT [fldSaleID] FROM [SalesProducts] WHERE [fldSaleProductCode] IN (" & String.Join(", ", listEanParams) & ")) sp ON sp.[fldSaleID] = s.[fldSaleID]" & vbNewLine
            Else
                strJoinsProducts = String.Empty
                ' No product matches the codes, so no sale may match either.
                listConditions.Add("1 = 0")
            End If
        Else
            strJoinsProducts = String.Empty
        End If

        ' Build pivot CTE from distinct payment types
        strQuery = "SELECT [fldPaymentID], [fldPaymentDescription] FROM [Payments]"
        ' Payment types are reread on each search, so the pivot columns follow the Payments table.
        ' ID 3 becomes column [3] in the PIVOT IN list and is shown under its description, with
        ' quotes doubled ("Cust's" → 'Cust''s'). The pivot sums each sale's transaction amounts
        ' per payment type. Its LEFT JOIN keeps sales that have no transactions, with NULL
        ' amounts.
        Using scCmd As New SqlCommand(strQuery, scConnection)
            Using srReader As SqlDataReader = scCmd.ExecuteReader
                Try
                    Do While srReader.Read
                        listPayments.Add("[" & srReader.Item(0) & "]")
                        listPaymentsDisplay.Add("[" & srReader.Item(0) & "] AS '" & CStr(srReader.Item(1)).Replace("'", "''") & "'")
                    Loop
                Finally
                    srReader.Close()
                End Try
            End Using
        End Using

        ' Build base query
        strQuery = "SELECT TOP 100 s.[fldSaleID] AS 'Sale ID', s.[fldSaleDateTime] AS 'Timestamp', s.[fldOperatorCode] AS 'Op Code', o.[fldOperatorName] AS 'Operator Name'," & vbNewLine &
                   "c.[fldCustomerName] As 'Cust Name', dr.[fldDiscountResonDescription] AS 'Discount Reason', dt.[fldDiscountTypeDescription] AS 'Discount Type'," & vbNewLine &
                   "s.[fldSaleDiscount] AS 'Discnt Amt', s.[fldSaleInvoiceNumber] AS 'Invoice #', s.[fldSaleMarkDown] AS 'Markdown', s.[fldSaleComputerName] AS 'Terminal'," & vbNewLine &
                   "s.[fldSaleGrandTotalEx] AS 'Total'," & vbNewLine &
                   String.Join(", ", listPaymentsDisplay) & vbNewLine &
                   "FROM [Sales] s" & vbNewLine &
                   "LEFT JOIN [Operator] o ON o.[fldOperatorCode] = s.[fldOperatorCode]" & vbNewLine &
                   "LEFT JOIN [Customer] c ON c.[fldCustomerID] = s.[fldCustomerID]" & vbNewLine &
                   "LEFT JOIN [DiscountReason] dr ON dr.[fldDiscountResonID] = s.[fldDiscountResonID]" & vbNewLine &
                   "LEFT JOIN [DiscountType] dt ON dt.[fldDiscountTypeID] = s.[fldDiscountTypeID]" & vbNewLine &
                   strJoins & strJoinsProducts &
                   "LEFT JOIN (SELECT * FROM (SELECT [TransactionSaleID], [TransactionPaymentID], SUM([TransactionAmount]) AS 'Amount' FROM [PosPaymentsTransaction] GROUP BY [TransactionSaleID], [TransactionPaymentID]) ppt " &
                   "PIVOT (SUM([Amount]) FOR [TransactionPaymentID] IN (" & String.Join(", ", listPayments) & ")) AS pt) ppt ON ppt.[TransactionSaleID] = s.[fldSaleID]"
        ' Apply conditions
        If listConditions.Count > 0 Then
            ' Each condition is parenthesised, so the date condition's inner AND stays grouped.
            ' With a sale ID and a date range this gives WHERE (s.[fldSaleID] = @SaleID) AND (… >=
            ' @DateFrom AND … < @DateTo). With TOP 100 and the descending order, the grid shows at
            ' most the 100 newest matches.
            strQuery &= vbNewLine &
                        "WHERE (" & String.Join(") AND (", listConditions) & ")"
        End If
        ' Apply order by
        strQuery &= vbNewLine &
                    "ORDER BY s.[fldSaleDateTime] DESC"

        ' Build and return command object
        Dim scFilteredCommand As New SqlCommand(strQuery, scConnection)
        ' listParams holds the parameters for every filter that added text, including the @Ean
        ' ones, so each name used in the query has a value.
        scFilteredCommand.Parameters.AddRange(listParams.ToArray)
        Return scFilteredCommand

    End Function

    ''' <summary>
    ''' One connection serves both lookups and the main query. Any exception while building or
    ''' filling shows a message and leaves the grid's current table in place.
    ''' </summary>
    Private Sub butSearch_Click(sender As Object, e As EventArgs) Handles butSearch.Click

        Try
            ' Execute query and store result
            Dim dtDisplayed As DataTable
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCmd As SqlCommand = BuildFilteredCommand(scConnection)
                    Using sdAdapter As New SqlDataAdapter(scCmd)
                        dtDisplayed = New DataTable("Sales")
                        sdAdapter.Fill(dtDisplayed)
                    End Using
                End Using
                scConnection.Close()
            End Using

            ' Display result
            SetDisplayedDataTable(dtDisplayed)
        Catch ex As Exception
            ' General error
            MsgBox("There was an error searching for sales records." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Assumes the grid is bound to a DataTable via SetDisplayedDataTable, so DataBoundItem is a
    ''' DataRowView. It also relies on the 'Sale ID' alias from the search query. A row index of -1
    ''' means the header row.
    ''' </summary>
    Private Sub dgvResults_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvResults.CellDoubleClick

        ' Ignore header double-clicks
        If e.RowIndex < 0 Then Return

        ' Retrieve relevant sale ID
        Dim drSelected As DataRow = CType(dgvResults.Rows(e.RowIndex).DataBoundItem, DataRowView).Row

        ' Display the selected sale view form
        Using frmViewSale As New frmPosViewSale
            ' Opens the sale view modally for the row clicked (also after sorting); the form is
            ' disposed when the dialog closes.
            frmViewSale.SaleID = CType(drSelected.Item("Sale ID"), Long)
            frmViewSale.ShowDialog(Me)
        End Using

    End Sub

    ''' <summary>
    ''' The old table is captured before rebinding and disposed only after the grid holds the new
    ''' one. Decimal columns, such as the totals and the pivoted payment amounts, are then shown as
    ''' two-decimal currency and right-aligned.
    ''' </summary>
    Private Sub SetDisplayedDataTable(ByVal dtTable As DataTable)

        ' Store and set table
        Dim dtOld As DataTable = CType(dgvResults.DataSource, DataTable)
        dgvResults.DataSource = dtTable
        ' Currency-format all currency columns
        For Each dgColumn As DataGridViewColumn In dgvResults.Columns
            If dgColumn.ValueType Is GetType(Decimal) Then
                dgColumn.DefaultCellStyle.Format = "C2"
                dgColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        Next
        ' Dispose old table if applicable
        If dtOld IsNot Nothing Then dtOld.Dispose()

    End Sub

#End Region

    ''' <summary>
    ''' Immutable ID and name pair used as combo items. Handlers read ID back from SelectedItem to
    ''' fill the search parameters.
    ''' </summary>
    Private Class ComboDisplay

        Private _ID As Integer
        Private _Name As String

        Public ReadOnly Property ID As Integer
            Get
                Return _ID
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return _Name
            End Get
        End Property

        Public Sub New(ByVal intID As Integer, ByVal strName As String)

            _ID = intID
            _Name = strName

        End Sub

        Public Overrides Function ToString() As String

            ' A ComboBox shows this text when no DisplayMember is set: ID 4 named "Card" displays
            ' as "4 - Card".
            Return ID & " - " & Name

        End Function

    End Class

End Class
