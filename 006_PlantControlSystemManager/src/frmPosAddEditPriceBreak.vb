' Edits one price break: a named rule with optional filters on category, type, location, grade,
' package, shelf size, date range and weekdays, plus a list of quantity tiers that each have a
' price including tax. On load, Populate fills the filter combos from the database and, when
' PriceBreakID is set, copies the stored rule and its tiers into the controls. The tiers live in
' m_blBreaks, which the grid shows and the bound NumericUpDowns edit. OK runs SaveForm, which
' inserts or updates the rule and then writes tier changes through SavePriceBreaks. After a
' successful save the caller can copy the values into its own row with FillDataRow.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Text
Imports Infragistics.Win.UltraWinGrid

Public Class frmPosAddEditPriceBreak

#Region " Member Variables "

    ''' <summary>
    ''' Holds the tiers shown in the grid. It stays Nothing until Populate assigns it, so Load must
    ''' call Populate before binding. WithEvents lets m_blBreaks_ListChanged run for every change to
    ''' a tier.
    ''' </summary>
    Private WithEvents m_blBreaks As BindingList(Of PriceBreakQuantity)
    ''' <summary>
    ''' Tiers removed from the grid that may exist in the database. SavePriceBreaks deletes them and
    ''' then empties the list.
    ''' </summary>
    Private m_lstDeletedBreaks As New List(Of PriceBreakQuantity)
    Private m_blCategory As New BindingList(Of ProductCategory)
    Private m_blType As New BindingList(Of ProductType)
    Private m_blLocation As New BindingList(Of ProductLocation)
    Private m_lstGrade As New List(Of String)
    Private m_lstPackage As New List(Of String)
    Private m_lstShelfSize As New List(Of String)

#End Region

#Region " Properties "

    ''' <summary>
    ''' Nothing means a new rule. SaveForm assigns a new Guid on insert, so a later save of the same
    ''' form updates that row instead of inserting again.
    ''' </summary>
    Public Property PriceBreakID As Guid?

#End Region

#Region " Form Event Methods "

    Private Sub frmPosAddEditPriceBreak_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Populate()
        ugBreaks.DataSource = m_blBreaks
        ' The grid and these controls share the form's currency manager for m_blBreaks, so the
        ' NumericUpDowns and checkbox always edit the tier selected in the grid.
        nudBreakQuantity.DataBindings.Add("Value", m_blBreaks, "Quantity")
        nudBreakPriceEach.DataBindings.Add("Value", m_blBreaks, "PriceEachIncTax")
        nudBreakPriceTotal.DataBindings.Add("Value", m_blBreaks, "PriceTotalIncTax")
        chkBreakActive.DataBindings.Add("Checked", m_blBreaks, "Active")

        ' Each filter control is enabled only while its checkbox is ticked. Save and FillDataRow
        ' also ignore a control's value when its box is clear.
        cmbCategory.DataBindings.Add("Enabled", chkCategory, "Checked")
        cmbType.DataBindings.Add("Enabled", chkType, "Checked")
        cmbLocation.DataBindings.Add("Enabled", chkLocation, "Checked")
        cmbGrade.DataBindings.Add("Enabled", chkGrade, "Checked")
        cmbPackage.DataBindings.Add("Enabled", chkPackage, "Checked")
        cmbShelfSize.DataBindings.Add("Enabled", chkShelfSize, "Checked")
        dtpStart.DataBindings.Add("Enabled", chkDate, "Checked")
        dtpEnd.DataBindings.Add("Enabled", chkDate, "Checked")
    End Sub
    ''' <summary>
    ''' Opens the product list using the same filters that would be saved, so the user can see which
    ''' products the rule would match.
    ''' </summary>
    Private Sub butViewProducts_Click(sender As Object, e As EventArgs) Handles butViewProducts.Click
        Dim intShelfSize As Integer
        If (chkShelfSize.Checked AndAlso Not Integer.TryParse(cmbShelfSize.Text, intShelfSize)) Then
            MsgBox("Shelf Size must be a valid whole number.", vbExclamation, "Validation Error")
            Return
        End If

        Using fmPosPriceBreakProducts As New frmPosPriceBreakProducts()
            ' SelectedValue is the ID column, because Populate sets ValueMember to "ID".
            If (chkCategory.Checked) Then fmPosPriceBreakProducts.FilterCategoryID = cmbCategory.SelectedValue
            If (chkType.Checked) Then fmPosPriceBreakProducts.FilterTypeID = cmbType.SelectedValue
            If (chkLocation.Checked) Then fmPosPriceBreakProducts.FilterLocationID = cmbLocation.SelectedValue
            If (chkGrade.Checked) Then fmPosPriceBreakProducts.FilterGrade = cmbGrade.Text
            If (chkPackage.Checked) Then fmPosPriceBreakProducts.FilterPackage = cmbPackage.Text
            If (chkShelfSize.Checked) Then fmPosPriceBreakProducts.FilterShelfSize = intShelfSize
            fmPosPriceBreakProducts.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Gives the tier grid's Active column a Yes/No drop-down in place of True/False.
    ''' </summary>
    Private Sub ugBreaks_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugBreaks.InitializeLayout
        ' Create Yes/No Value List
        If (Not e.Layout.ValueLists.Exists("Boolean")) Then
            ' The existence check stops a second list being added under the same key if the layout
            ' is initialised again.
            With e.Layout.ValueLists.Add("Boolean")
                .ValueListItems.Add(True, "Yes")
                .ValueListItems.Add(False, "No")
            End With
        End If

        ' Apply Booleans to columns.
        If (e.Layout.Bands(0).Columns("Active").ValueList Is Nothing) Then
            e.Layout.Bands(0).Columns("Active").ValueList = e.Layout.ValueLists("Boolean")
        End If
    End Sub
    Private Sub butBreakAdd_Click(sender As Object, e As EventArgs) Handles butBreakAdd.Click
        ' BindingList.AddNew uses the parameterless PriceBreakQuantity constructor, so the new
        ' tier has IsNew set and a fresh ID.
        m_blBreaks.AddNew()
    End Sub
    Private Sub butBreakDelete_Click(sender As Object, e As EventArgs) Handles butBreakDelete.Click
        ' Nothing is selected when the list is empty, so there is nothing to delete.
        If (ugBreaks.BindingContext(m_blBreaks).Current Is Nothing) Then Return
        ' The tier is recorded before Remove because removing it moves Current to another tier.
        m_lstDeletedBreaks.Add(ugBreaks.BindingContext(m_blBreaks).Current)
        m_blBreaks.Remove(ugBreaks.BindingContext(m_blBreaks).Current)
    End Sub
    Private Sub butOK_Click(sender As Object, e As EventArgs) Handles butOK.Click
        ' butOK has no DialogResult of its own: under Mono a button's DialogResult closes the dialog
        ' before this handler runs. DialogResult is set only when SaveForm succeeds, so a failed
        ' check keeps the dialog open. Database exceptions from SaveForm are not caught here.
        If SaveForm() Then Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub nudBreak_Validating(sender As Object, e As CancelEventArgs) Handles nudBreakQuantity.Validating, nudBreakPriceEach.Validating, nudBreakPriceTotal.Validating
        ' After Mono's NumericUpDown rewrites its text unchanged, it takes the next typed change for
        ' its own and does not parse it, so a one-key entry such as 3 keeps the old Value. The text
        ' is parsed here, within Minimum and Maximum, before the binding writes Value to the tier.
        Dim nudBreak As NumericUpDown = sender
        Dim decValue As Decimal
        ' Example: with Maximum 100, typed text "250" is stored as 100. Text that does not parse
        ' leaves Value as it was.
        If (Decimal.TryParse(nudBreak.Text, decValue)) Then nudBreak.Value = Math.Min(Math.Max(decValue, nudBreak.Minimum), nudBreak.Maximum)
    End Sub
    Private Sub m_blBreaks_ListChanged(sender As Object, e As ListChangedEventArgs) Handles m_blBreaks.ListChanged
        ' Mono's CurrencyManager passes a changed tier on to the grid only, so the NumericUpDowns
        ' read the current tier again here, e.g. the total after price each is set.
        If (e.ListChangedType = ListChangedType.ItemChanged) Then
            nudBreakQuantity.DataBindings("Value").ReadValue()
            nudBreakPriceEach.DataBindings("Value").ReadValue()
            nudBreakPriceTotal.DataBindings("Value").ReadValue()
        End If
    End Sub

#End Region

#Region " Other Methods "

    ''' <summary>
    ''' Copies the saved rule into a row of the caller's table. It reads PriceBreakID.Value, so it
    ''' must run only after SaveForm has set the ID. Unticked filters become DBNull.
    ''' </summary>
    Public Sub FillDataRow(ByVal drRow As DataRow)
        drRow.Item("ID") = PriceBreakID.Value
        drRow.Item("Name") = txtName.Text
        drRow.Item("CategoryID") = If(chkCategory.Checked, cmbCategory.SelectedValue, DBNull.Value)
        drRow.Item("TypeID") = If(chkType.Checked, cmbType.SelectedValue, DBNull.Value)
        drRow.Item("LocationID") = If(chkLocation.Checked, cmbLocation.SelectedValue, DBNull.Value)
        drRow.Item("Grade") = If(chkGrade.Checked, cmbGrade.Text, DBNull.Value)
        drRow.Item("Package") = If(chkPackage.Checked, cmbPackage.Text, DBNull.Value)
        Dim intShelfSize As Integer
        ' ShelfSize becomes DBNull when its box is ticked but the text is not a whole number, as
        ' well as when the box is clear.
        drRow.Item("ShelfSize") = If(chkShelfSize.Checked AndAlso Integer.TryParse(cmbShelfSize.Text, intShelfSize), intShelfSize, DBNull.Value)
        drRow.Item("StartDate") = If(chkDate.Checked, dtpStart.Value.Date, DBNull.Value)
        drRow.Item("EndDate") = If(chkDate.Checked, dtpEnd.Value.Date, DBNull.Value)
        ' Days holds the seven-character letter form, e.g. Monday and Friday give "-M---F-". The
        ' database stores the digit form from GetDays.
        drRow.Item("Days") = GetDaysText()
        drRow.Item("Active") = chkActive.Checked
    End Sub

    ''' <summary>
    ''' Loads all lookup lists over one connection, binds them to the combos, then either restores a
    ''' stored rule or starts with an empty tier list.
    ''' </summary>
    Private Sub Populate()
        Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            m_blCategory = ProductCategory.Load(scConnection)
            m_blType = ProductType.Load(scConnection)
            m_blLocation = ProductLocation.Load(scConnection)
            m_lstGrade = LoadGradeList(scConnection)
            m_lstPackage = LoadPackageList(scConnection)
            m_lstShelfSize = LoadShelfSizeList(scConnection)

            cmbCategory.DisplayMember = "Name"
            cmbCategory.ValueMember = "ID"
            cmbCategory.DataSource = m_blCategory

            cmbType.DisplayMember = "Name"
            cmbType.ValueMember = "ID"
            cmbType.DataSource = m_blType

            cmbLocation.DisplayMember = "Name"
            cmbLocation.ValueMember = "ID"
            cmbLocation.DataSource = m_blLocation

            ' Grade, package and shelf size are plain string lists, so their combos use Text
            ' rather than SelectedValue.
            cmbGrade.DataSource = m_lstGrade
            cmbPackage.DataSource = m_lstPackage
            cmbShelfSize.DataSource = m_lstShelfSize

            ' If an ID was given but no row is found, the form starts empty. PriceBreakID still
            ' has a value, so a later save takes the update path.
            If PriceBreakID.HasValue Then
                Dim drPriceBreak As clsDbPosPriceBreak.clsDrPosPriceBreak = clsDbPosPriceBreak.GetDataRow(scConnection, PriceBreakID.Value)
                If drPriceBreak IsNot Nothing Then
                    txtName.Text = drPriceBreak.Name
                    chkCategory.Checked = Not drPriceBreak.IsCategoryIDNull
                    If Not drPriceBreak.IsCategoryIDNull Then cmbCategory.SelectedValue = drPriceBreak.CategoryID
                    chkType.Checked = Not drPriceBreak.IsTypeIDNull
                    If Not drPriceBreak.IsTypeIDNull Then cmbType.SelectedValue = drPriceBreak.TypeID
                    chkLocation.Checked = Not drPriceBreak.IsLocationIDNull
                    If Not drPriceBreak.IsLocationIDNull Then cmbLocation.SelectedValue = drPriceBreak.LocationID
                    chkGrade.Checked = Not drPriceBreak.IsGradeNull
                    If Not drPriceBreak.IsGradeNull Then cmbGrade.Text = drPriceBreak.Grade
                    chkPackage.Checked = Not drPriceBreak.IsPackageNull
                    If Not drPriceBreak.IsPackageNull Then cmbPackage.Text = drPriceBreak.Package
                    chkShelfSize.Checked = Not drPriceBreak.IsShelfSizeNull
                    If Not drPriceBreak.IsShelfSizeNull Then cmbShelfSize.Text = drPriceBreak.ShelfSize
                    ' The date filter counts as set only when both dates are present. A single
                    ' stored date still fills its picker.
                    chkDate.Checked = Not drPriceBreak.IsStartDateNull AndAlso Not drPriceBreak.IsEndDateNull
                    If Not drPriceBreak.IsStartDateNull Then dtpStart.Value = drPriceBreak.StartDate
                    If Not drPriceBreak.IsEndDateNull Then dtpEnd.Value = drPriceBreak.EndDate
                    ' AvailableDays holds one digit per allowed day, 1 for Sunday to 7 for
                    ' Saturday, the same form GetDays writes.
                    chkSunday.Checked = drPriceBreak.AvailableDays.Contains("1")
                    chkMonday.Checked = drPriceBreak.AvailableDays.Contains("2")
                    chkTuesday.Checked = drPriceBreak.AvailableDays.Contains("3")
                    chkWednesday.Checked = drPriceBreak.AvailableDays.Contains("4")
                    chkThursday.Checked = drPriceBreak.AvailableDays.Contains("5")
                    chkFriday.Checked = drPriceBreak.AvailableDays.Contains("6")
                    chkSaturday.Checked = drPriceBreak.AvailableDays.Contains("7")
                    chkActive.Checked = drPriceBreak.Active
                    ' LoadBreaks opens its own connection and does not use scConnection.
                    m_blBreaks = LoadBreaks(PriceBreakID)
                Else
                    m_blBreaks = New BindingList(Of PriceBreakQuantity)()
                End If

            Else
                m_blBreaks = New BindingList(Of PriceBreakQuantity)()
            End If
            scConnection.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Returns False only when the shelf-size check fails, and then writes nothing. On success the
    ''' rule row is written first, then its tiers over the same open connection.
    ''' </summary>
    Private Function SaveForm() As Boolean
        Dim intShelfSize As Integer
        If (chkShelfSize.Checked AndAlso Not Integer.TryParse(cmbShelfSize.Text, intShelfSize)) Then
            MsgBox("Shelf Size must be a valid whole number.", vbExclamation, "Validation Error")
            Return False
        End If

        Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()

            If PriceBreakID.HasValue Then
                ' Update takes each column through a clsDbPosPriceBreak Param wrapper, while
                ' Insert below takes raw values. Both receive the same values in the same order.
                clsDbPosPriceBreak.Update(PriceBreakID.Value, _
                                          clsDbPosPriceBreak.ParamName(txtName.Text), _
                                          clsDbPosPriceBreak.ParamCategoryID(If(chkCategory.Checked AndAlso cmbCategory.SelectedItem IsNot Nothing, CInt(cmbCategory.SelectedValue), New Integer?())), _
                                          clsDbPosPriceBreak.ParamTypeID(If(chkType.Checked AndAlso cmbType.SelectedItem IsNot Nothing, CInt(cmbType.SelectedValue), New Integer?())), _
                                          clsDbPosPriceBreak.ParamLocationID(If(chkLocation.Checked AndAlso cmbLocation.SelectedItem IsNot Nothing, CInt(cmbLocation.SelectedValue), New Integer?())), _
                                          clsDbPosPriceBreak.ParamGrade(If(chkGrade.Checked, cmbGrade.Text, Nothing)), _
                                          clsDbPosPriceBreak.ParamPackage(If(chkPackage.Checked, cmbPackage.Text, Nothing)), _
                                          clsDbPosPriceBreak.ParamShelfSize(If(chkShelfSize.Checked, intShelfSize, New Integer?())), _
                                          clsDbPosPriceBreak.ParamStartDate(If(chkDate.Checked, dtpStart.Value.Date, New Date?())), _
                                          clsDbPosPriceBreak.ParamEndDate(If(chkDate.Checked, dtpEnd.Value.Date, New Date?())), _
                                          clsDbPosPriceBreak.ParamAvailableDays(GetDays()), _
                                          clsDbPosPriceBreak.ParamActive(chkActive.Checked))
                SavePriceBreaks(scConnection)
            Else
                ' The new ID is assigned before Insert because SavePriceBreaks uses
                ' PriceBreakID.Value as the parent key for every tier.
                PriceBreakID = Guid.NewGuid()
                clsDbPosPriceBreak.Insert(PriceBreakID.Value, _
                                          txtName.Text, _
                                          If(chkCategory.Checked AndAlso cmbCategory.SelectedItem IsNot Nothing, CInt(cmbCategory.SelectedValue), New Integer?()), _
                                          If(chkType.Checked AndAlso cmbType.SelectedItem IsNot Nothing, CInt(cmbType.SelectedValue), New Integer?()), _
                                          If(chkLocation.Checked AndAlso cmbLocation.SelectedItem IsNot Nothing, CInt(cmbLocation.SelectedValue), New Integer?()), _
                                          If(chkGrade.Checked, cmbGrade.Text, Nothing), _
                                          If(chkPackage.Checked, cmbPackage.Text, Nothing), _
                                          If(chkShelfSize.Checked, intShelfSize, New Integer?()), _
                                          If(chkDate.Checked, dtpStart.Value.Date, New Date?()), _
                                          If(chkDate.Checked, dtpEnd.Value.Date, New Date?()), _
                                          GetDays(), _
                                          chkActive.Checked)
                SavePriceBreaks(scConnection)
            End If

            scConnection.Close()
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Returns the stored tiers for one rule, sorted by ascending quantity. It returns an empty
    ''' list when the ID is Nothing.
    ''' </summary>
    Private Function LoadBreaks(ByVal gPriceBreakID As Guid?) As BindingList(Of PriceBreakQuantity)
        LoadBreaks = New BindingList(Of PriceBreakQuantity)()

        If Not gPriceBreakID.HasValue Then Return LoadBreaks

        Dim strSQL As String
        Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            ' Only the price each is stored. The total is worked out in the PriceBreakQuantity
            ' reader constructor.
            strSQL = "SELECT [PriceBreakQuantityID], [BreakQuantity], [PriceEachIncGst], [Active] " _
                   & "FROM [PosPriceBreakQuantity] WHERE [PriceBreakID] = @PriceBreakID ORDER BY [BreakQuantity] ASC"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = gPriceBreakID.Value
                Using drReader As SqlDataReader = scCommand.ExecuteReader()
                    Try
                        Do While drReader.Read()
                            LoadBreaks.Add(New PriceBreakQuantity(drReader))
                        Loop
                    Finally
                        drReader.Close()
                    End Try
                End Using
            End Using
            scConnection.Close()
        End Using
    End Function
    ''' <summary>
    ''' Applies tier changes in three steps: deletions, then inserts of new tiers, then updates of
    ''' changed ones. Unchanged tiers are skipped.
    ''' </summary>
    Private Sub SavePriceBreaks(ByVal scConnection As SqlConnection)
        For Each clsBreak As PriceBreakQuantity In m_lstDeletedBreaks
            clsDbPosPriceBreakQuantity.Delete(scConnection, clsBreak.ID)
        Next
        ' Clearing the list stops a second save from deleting the same tiers again.
        m_lstDeletedBreaks.Clear()

        For Each clsBreak As PriceBreakQuantity In m_blBreaks
            ' IsNew is tested before IsDirty because a new tier is usually dirty as well and must
            ' be inserted, not updated.
            If (clsBreak.IsNew) Then
                clsDbPosPriceBreakQuantity.Insert(scConnection, clsBreak.ID, PriceBreakID.Value, clsBreak.Quantity, clsBreak.PriceEachIncTax, clsBreak.Active)
                ' AcceptChanges clears both flags, so saving again writes the tier only if it has
                ' changed since.
                clsBreak.AcceptChanges()
            ElseIf (clsBreak.IsDirty) Then
                clsDbPosPriceBreakQuantity.Update(scConnection, clsBreak.ID, PriceBreakID.Value, clsBreak.Quantity, clsBreak.PriceEachIncTax, clsBreak.Active)
                clsBreak.AcceptChanges()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the stored day string in Sunday-first order. For example, Sunday and Wednesday give
    ''' "14", and no days gives an empty string.
    ''' </summary>
    Private Function GetDays() As String
        Dim sbDays As New StringBuilder
        If (chkSunday.Checked) Then sbDays.Append("1")
        If (chkMonday.Checked) Then sbDays.Append("2")
        If (chkTuesday.Checked) Then sbDays.Append("3")
        If (chkWednesday.Checked) Then sbDays.Append("4")
        If (chkThursday.Checked) Then sbDays.Append("5")
        If (chkFriday.Checked) Then sbDays.Append("6")
        If (chkSaturday.Checked) Then sbDays.Append("7")
        Return sbDays.ToString
    End Function
    ''' <summary>
    ''' Always returns seven characters, one per day from Sunday, with "-" for a day that is not
    ''' ticked. Tuesday and Thursday both use "T", so a letter's meaning depends on its position.
    ''' </summary>
    Private Function GetDaysText() As String
        Dim sbDays As New StringBuilder
        sbDays.Append(If(chkSunday.Checked, "S", "-"))
        sbDays.Append(If(chkMonday.Checked, "M", "-"))
        sbDays.Append(If(chkTuesday.Checked, "T", "-"))
        sbDays.Append(If(chkWednesday.Checked, "W", "-"))
        sbDays.Append(If(chkThursday.Checked, "T", "-"))
        sbDays.Append(If(chkFriday.Checked, "F", "-"))
        sbDays.Append(If(chkSaturday.Checked, "S", "-"))
        Return sbDays.ToString
    End Function
    ''' <summary>
    ''' Reverses GetDays by ticking each day whose digit appears anywhere in the string, whatever
    ''' the order.
    ''' </summary>
    Private Sub SetDays(ByVal strDays As String)
        chkSunday.Checked = strDays.Contains("1")
        chkMonday.Checked = strDays.Contains("2")
        chkTuesday.Checked = strDays.Contains("3")
        chkWednesday.Checked = strDays.Contains("4")
        chkThursday.Checked = strDays.Contains("5")
        chkFriday.Checked = strDays.Contains("6")
        chkSaturday.Checked = strDays.Contains("7")
    End Sub

    ''' <summary>
    ''' Distinct grades of active products for the grade combo. Nulls are skipped, and no order is
    ''' requested. The caller's connection must already be open.
    ''' </summary>
    Private Function LoadGradeList(ByVal scConnection As SqlConnection) As List(Of String)
        LoadGradeList = New List(Of String)

        Dim strSQL As String = "SELECT DISTINCT [fldProductGrade] FROM [Product] WHERE [fldProductActive] = 1"
        Using cmdCommand As New SqlCommand(strSQL, scConnection)
            Using drReader As SqlDataReader = cmdCommand.ExecuteReader()
                Try
                    Do While drReader.Read()
                        If (Not drReader.IsDBNull(0)) Then LoadGradeList.Add(drReader(0))
                    Loop
                Finally
                    drReader.Close()
                End Try
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Distinct packages of active products, with the same null and ordering rules as
    ''' LoadGradeList.
    ''' </summary>
    Private Function LoadPackageList(ByVal scConnection As SqlConnection) As List(Of String)
        LoadPackageList = New List(Of String)

        Dim strSQL As String = "SELECT DISTINCT [fldProductPackage] FROM [Product] WHERE [fldProductActive] = 1"
        Using cmdCommand As New SqlCommand(strSQL, scConnection)
            Using drReader As SqlDataReader = cmdCommand.ExecuteReader()
                Try
                    Do While drReader.Read()
                        If (Not drReader.IsDBNull(0)) Then LoadPackageList.Add(drReader(0))
                    Loop
                Finally
                    drReader.Close()
                End Try
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Shelf sizes are kept as strings here. SaveForm and FillDataRow parse the combo text back to
    ''' an integer.
    ''' </summary>
    Private Function LoadShelfSizeList(ByVal scConnection As SqlConnection) As List(Of String)
        LoadShelfSizeList = New List(Of String)

        Dim strSQL As String = "SELECT DISTINCT [fldProductShelfSize] FROM [Product] WHERE [fldProductActive] = 1"
        Using cmdCommand As New SqlCommand(strSQL, scConnection)
            Using drReader As SqlDataReader = cmdCommand.ExecuteReader()
                Try
                    Do While drReader.Read()
                        If (Not drReader.IsDBNull(0)) Then LoadShelfSizeList.Add(drReader(0))
                    Loop
                Finally
                    drReader.Close()
                End Try
            End Using
        End Using
    End Function

#End Region

    ''' <summary>
    ''' One quantity tier being edited. Quantity, price each and total are linked, and every change
    ''' raises PropertyChanged so the grid and bound controls refresh. IsNew and IsDirty tell
    ''' SavePriceBreaks whether to insert, update or skip the tier.
    ''' </summary>
    Private Class PriceBreakQuantity
        Implements System.ComponentModel.INotifyPropertyChanged

        Public Event PropertyChanged(ByVal obj As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Private m_decQuantity As Decimal
        Private m_decPriceEachIncTax As Decimal
        Private m_decPriceTotalIncTax As Decimal
        Private m_blnActive As Boolean

#Region " Properties "

        ''' <summary>
        ''' Marked non-browsable so that bound grids honouring the attribute do not show these as
        ''' columns.
        ''' </summary>
        <Browsable(False)> Public Property IsNew As Boolean
        <Browsable(False)> Public Property IsDirty As Boolean
        <Browsable(False)> Public Property ID As Guid
        Public Property Quantity As Decimal
            Get
                Return m_decQuantity
            End Get
            Set(ByVal decValue As Decimal)
                ' Each setter acts only when the value actually changes. This equality test also
                ' ends the loop between PriceEachIncTax and PriceTotalIncTax.
                If (Not Equals(m_decQuantity, decValue)) Then
                    m_decQuantity = decValue
                    Me.IsDirty = True
                    Me.NotifyChanged("Quantity")
                    ' Also signals the total so views read it again. This setter leaves the stored
                    ' total unchanged.
                    Me.NotifyChanged("PriceTotalIncTax")
                End If
            End Set
        End Property
        Public Property PriceEachIncTax As Decimal
            Get
                Return m_decPriceEachIncTax
            End Get
            Set(ByVal decValue As Decimal)
                If (Not Equals(m_decPriceEachIncTax, decValue)) Then
                    m_decPriceEachIncTax = decValue
                    Me.IsDirty = True
                    Me.NotifyChanged("PriceEachIncTax")
                    ' Sets the total through its setter. Example: quantity 3 and price 2.50 give a
                    ' total of 7.50. The total setter then sets the price back to 2.50, which is
                    ' equal to the current price, so the chain stops.
                    Me.PriceTotalIncTax = decValue * m_decQuantity
                End If
            End Set
        End Property
        Public Property PriceTotalIncTax As Decimal
            Get
                Return m_decPriceTotalIncTax
            End Get
            Set(ByVal decValue As Decimal)
                If (Not Equals(m_decPriceTotalIncTax, decValue)) Then
                    m_decPriceTotalIncTax = decValue
                    Me.IsDirty = True
                    Me.NotifyChanged("PriceTotalIncTax")

                    ' The price each is left alone when quantity is 0, which avoids division by
                    ' zero. Example: quantity 4 and a total of 10 give a price each of 2.50.
                    If (m_decQuantity <> 0) Then
                        Me.PriceEachIncTax = decValue / m_decQuantity
                    End If
                End If
            End Set
        End Property
        Public Property Active As Boolean
            Get
                Return m_blnActive
            End Get
            Set(ByVal blnValue As Boolean)
                If (Not Equals(m_blnActive, blnValue)) Then
                    m_blnActive = blnValue
                    Me.IsDirty = True
                    Me.NotifyChanged("Active")
                End If
            End Set
        End Property

#End Region

#Region " Constructors "

        Public Sub New()
            Me.IsNew = True
            Me.ID = Guid.NewGuid()
        End Sub

        ''' <summary>
        ''' Builds a stored tier. IsNew and IsDirty stay False, and the fields are set directly, so
        ''' no change events are raised.
        ''' </summary>
        Public Sub New(ByVal drReader As SqlDataReader)
            Me.ID = If(drReader("PriceBreakQuantityID"), New Guid())
            m_decQuantity = drReader("BreakQuantity")
            m_decPriceEachIncTax = drReader("PriceEachIncGst")
            m_blnActive = drReader("Active")
            ' The total is derived here because the query returns only quantity and price each.
            m_decPriceTotalIncTax = m_decPriceEachIncTax * m_decQuantity
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Marks the tier as matching the database. SavePriceBreaks calls it after each insert or
        ''' update.
        ''' </summary>
        Public Sub AcceptChanges()
            Me.IsNew = False
            Me.IsDirty = False
        End Sub

        Private Sub NotifyChanged(ByVal strProperty As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(strProperty))
        End Sub

#End Region

    End Class

#Region " Inner Classes "

    ''' <summary>
    ''' Category lookup for cmbCategory, shown by Name and selected by ID. The private constructor
    ''' means only Load creates instances.
    ''' </summary>
    Private Class ProductCategory
        Public ReadOnly Property ID As Integer
        Public ReadOnly Property Name As String

#Region " Constructors "

        Private Sub New(ByVal drReader As SqlDataReader)
            ID = drReader("fldProductCategoryID")
            Name = drReader("fldProductCategoryDescription")
        End Sub

#End Region

#Region " Data Access "

        ''' <summary>
        ''' Reads every category over the caller's open connection, with no filter or ordering.
        ''' </summary>
        Public Shared Function Load(ByVal scConnection As SqlConnection) As BindingList(Of ProductCategory)
            Load = New BindingList(Of ProductCategory)
            Dim strSQL As String = "SELECT [fldProductCategoryID], [fldProductCategoryDescription] FROM [ProductCategory]"
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                Using drReader As SqlDataReader = cmdCommand.ExecuteReader()
                    Try
                        Do While (drReader.Read)
                            Load.Add(New ProductCategory(drReader))
                        Loop
                    Finally
                        drReader.Close()
                    End Try
                End Using
            End Using
        End Function

#End Region

    End Class
    ''' <summary>
    ''' Type lookup for cmbType, built the same way as ProductCategory.
    ''' </summary>
    Private Class ProductType
        Public ReadOnly Property ID As Integer
        Public ReadOnly Property Name As String

#Region " Constructors "

        Private Sub New(ByVal drReader As SqlDataReader)
            ID = drReader("fldProductTypeID")
            Name = drReader("fldProductTypeDescription")
        End Sub

#End Region

#Region " Data Access "

        ''' <summary>
        ''' Reads every product type over the caller's open connection, with no filter or ordering.
        ''' </summary>
        Public Shared Function Load(ByVal scConnection As SqlConnection) As BindingList(Of ProductType)
            Load = New BindingList(Of ProductType)
            Dim strSQL As String = "SELECT [fldProductTypeID], [fldProductTypeDescription] FROM [ProductType]"
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                Using drReader As SqlDataReader = cmdCommand.ExecuteReader()
                    Try
                        Do While (drReader.Read)
                            Load.Add(New ProductType(drReader))
                        Loop
                    Finally
                        drReader.Close()
                    End Try
                End Using
            End Using
        End Function

#End Region

    End Class
    ''' <summary>
    ''' Location lookup for cmbLocation, built the same way as ProductCategory.
    ''' </summary>
    Private Class ProductLocation
        Public ReadOnly Property ID As Integer
        Public ReadOnly Property Name As String

#Region " Constructors "

        Private Sub New(ByVal drReader As SqlDataReader)
            ID = drReader("fldProductLocationID")
            Name = drReader("fldProductLocationDescription")
        End Sub

#End Region

#Region " Data Access "

        ''' <summary>
        ''' Reads every location over the caller's open connection, with no filter or ordering.
        ''' </summary>
        Public Shared Function Load(ByVal scConnection As SqlConnection) As BindingList(Of ProductLocation)
            Load = New BindingList(Of ProductLocation)
            Dim strSQL As String = "SELECT [fldProductLocationID], [fldProductLocationDescription] FROM [ProductLocation]"
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                Using drReader As SqlDataReader = cmdCommand.ExecuteReader()
                    Try
                        Do While (drReader.Read)
                            Load.Add(New ProductLocation(drReader))
                        Loop
                    Finally
                        drReader.Close()
                    End Try
                End Using
            End Using
        End Function

#End Region

    End Class

#End Region

End Class
