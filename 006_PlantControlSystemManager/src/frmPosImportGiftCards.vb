' Runs a wizard that imports gift cards from a CSV file into the GiftCard table. The user picks a
' file, a background worker loads it into a DataTable, and the user maps table columns to card
' fields through combo boxes that hold MapColumn items. A second worker turns every row into a
' validated CardData list, which is shown for review. A third worker inserts the cards and one log
' row per card inside a single transaction. Each worker's completion handler either stores its
' result in a member field and moves to the next page, or shows the error and sends the user back
' a page.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO

Public Class frmPosImportGiftCards

#Region " Enumerations "

#End Region

#Region " Classes "

    ''' <summary>
    ''' Argument for the load worker: the path to read and whether the first CSV line holds column
    ''' names.
    ''' </summary>
    Private Class LoadCsvParams

#Region " Properties "

        Public Property ImportFile As String
        Public Property HasHeaders As Boolean

#End Region

        Public Sub New(strImportFile As String, blnHasHeaders As Boolean)
            ImportFile = strImportFile
            HasHeaders = blnHasHeaders
        End Sub

    End Class

    ''' <summary>
    ''' Argument for the parse worker. Each MapColumn either holds a DataColumn of the loaded table
    ''' or has Column Nothing, in which case its DisplayText picks a fixed rule such as "&lt;Import
    ''' Date&gt;" or "&lt;All Active&gt;".
    ''' </summary>
    Private Class ParseParams

#Region " Properties "

        Public Property Table As DataTable
        Public Property ColumnCode As MapColumn
        Public Property ColumnCreated As MapColumn
        Public Property ColumnActivated As MapColumn
        Public Property ColumnValue As MapColumn
        Public Property ColumnActive As MapColumn

#End Region

        Public Sub New(dtTable As DataTable, mpColumnCode As MapColumn, mpColumnCreated As MapColumn, mpColumnActivated As MapColumn, mpColumnValue As MapColumn, mpColumnActive As MapColumn)
            Table = dtTable
            ColumnCode = mpColumnCode
            ColumnCreated = mpColumnCreated
            ColumnActivated = mpColumnActivated
            ColumnValue = mpColumnValue
            ColumnActive = mpColumnActive
        End Sub

    End Class

    ''' <summary>
    ''' Argument for the import worker; the connection string is read on the UI thread before the
    ''' worker starts.
    ''' </summary>
    Private Class ImportCardsParams

#Region " Properties "

        Public Property ConnectionString As String
        Public Property Cards As BindingList(Of CardData)

#End Region

        Public Sub New(strConnectionString As String,
                       blCards As BindingList(Of CardData))
            ConnectionString = strConnectionString
            Cards = blCards
        End Sub

    End Class

    ''' <summary>
    ''' UserState passed through ReportProgress; the handlers copy Max and then Progress into a
    ''' progress bar, so Progress must stay within 0..Max. For example, 10 parsed rows report 0..9
    ''' against a Max of 9.
    ''' </summary>
    Private Class ProgressStatus

#Region " Properties "

        Public Property Progress As Integer
        Public Property Max As Integer

#End Region

        Public Sub New(intProgress As Integer, intMax As Integer)
            Progress = intProgress
            Max = intMax
        End Sub

    End Class

    ''' <summary>
    ''' Item held by the mapping combo boxes. ToString returns DisplayText, so the combo shows
    ''' either the column name or the placeholder text. The string-only constructor leaves Column
    ''' Nothing, which the parse worker treats as a placeholder choice.
    ''' </summary>
    Private Class MapColumn

#Region " Properties "

        Public Property DisplayText As String
        Public Property Column As DataColumn

#End Region

        Public Sub New(strDisplayText As String)
            DisplayText = strDisplayText
        End Sub

        Public Sub New(dcColumn As DataColumn)
            DisplayText = dcColumn.ColumnName
            Column = dcColumn
        End Sub

        Public Sub New(strDisplayText As String,
                       dcColumn As DataColumn)
            DisplayText = strDisplayText
            Column = dcColumn
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function

    End Class

    ''' <summary>
    ''' One parsed gift card; the review grid binds to these, and each Nothing in a nullable member
    ''' is sent to the database as DBNull.
    ''' </summary>
    Private Class CardData

#Region " Properties "

        Public Property Code As String
        Public Property Created As DateTime
        Public Property Activated As Nullable(Of DateTime)
        Public Property InitialValue As Nullable(Of Decimal)
        Public Property CurrentValue As Nullable(Of Decimal)
        Public Property Active As Boolean

#End Region

    End Class

#End Region

#Region " Constants "

#End Region

#Region " Structures "

#End Region

#Region " Member Variables "

    ''' <summary>
    ''' Path confirmed on the Open page and handed to the load worker.
    ''' </summary>
    Private m_strImportFile As String
    ''' <summary>
    ''' Table produced by the load worker; it is the source for the mapping combos and for parsing,
    ''' and it is disposed when the form closes.
    ''' </summary>
    Private m_dtImportData As DataTable
    Private m_dicFieldMappings As Dictionary(Of String, DataColumn) = New Dictionary(Of String, DataColumn)
    ''' <summary>
    ''' Replaced wholesale by the parse worker's result, then passed to the import worker.
    ''' </summary>
    Private m_blCardData As BindingList(Of CardData) = New BindingList(Of CardData)

#End Region

#Region " Properties "

    ''' <summary>
    ''' WorkerReportsProgress must be True, or ReportProgress throws InvalidOperationException.
    ''' </summary>
    Private WithEvents m_bwLoadData As System.ComponentModel.BackgroundWorker = New BackgroundWorker() With {.WorkerReportsProgress = True}
    Private WithEvents m_bwParseData As System.ComponentModel.BackgroundWorker = New BackgroundWorker() With {.WorkerReportsProgress = True}
    Private WithEvents m_bwImportData As System.ComponentModel.BackgroundWorker = New BackgroundWorker() With {.WorkerReportsProgress = True}

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Releases the loaded table once the wizard is closed, whether it finished or was cancelled.
    ''' </summary>
    Private Sub frmPosImportGiftCards_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If m_dtImportData IsNot Nothing Then
            m_dtImportData.Dispose()
            m_dtImportData = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Single place where button states are set per page. On pages where a worker runs (LoadData,
    ''' Parse, ImportData), Next, Back and Cancel are all disabled, so the user cannot move or
    ''' cancel mid-work and only the worker's completion handler changes the page.
    ''' </summary>
    Private Sub mpcWizard_SelectedPageChanged(sender As Object, e As EventArgs) Handles mpcWizard.SelectedPageChanged
        If mpcWizard.SelectedPage Is mppWelcome Then
            ' Title page

            ' Enable/disable navigtion buttons
            butBack.Enabled = False
            butNext.Text = "&Next >"
            butNext.Enabled = True
            butCancel.Enabled = True
        ElseIf mpcWizard.SelectedPage Is mppOpen Then
            ' Select file page

            ' Enable/disable navigtion buttons
            butBack.Enabled = True
            butNext.Text = "&Next >"
            butNext.Enabled = True
            butCancel.Enabled = True
        ElseIf mpcWizard.SelectedPage Is mppLoadData Then
            ' Loading data page

            ' Enable/disable navigtion buttons
            butBack.Enabled = False
            butNext.Text = "&Next >"
            butNext.Enabled = False
            butCancel.Enabled = False
        ElseIf mpcWizard.SelectedPage Is mppMapData Then
            ' Mapping data page

            ' Enable/disable navigtion buttons
            butBack.Enabled = True
            butNext.Text = "&Next >"
            ' This Enabled value is provisional: PopulateMapData ends with ValidateMap, which
            ' disables Next again until all five combos have a selection.
            butNext.Enabled = True
            butCancel.Enabled = True

            ' Populate mapping data
            PopulateMapData()
        ElseIf mpcWizard.SelectedPage Is mppParse Then
            ' Parsing data page

            ' Enable/disable navigtion buttons
            butBack.Enabled = False
            butNext.Text = "&Next >"
            butNext.Enabled = False
            butCancel.Enabled = False
        ElseIf mpcWizard.SelectedPage Is mppReviewData Then
            ' Reviewing data page

            ' Enable/disable navigtion buttons
            butBack.Enabled = True
            butNext.Text = "&Next >"
            butNext.Enabled = True
            butCancel.Enabled = True
        ElseIf mpcWizard.SelectedPage Is mppImportData Then
            ' Import data page

            ' Enable/disable navigtion buttons
            butBack.Enabled = False
            butNext.Text = "&Next >"
            butNext.Enabled = False
            butCancel.Enabled = False
        ElseIf mpcWizard.SelectedPage Is mppResults Then
            ' Results page

            ' Enable/disable navigtion buttons
            butBack.Enabled = False
            butNext.Text = "&Finish"
            butNext.Enabled = True
            butCancel.Enabled = False
        End If
    End Sub

    Private Sub butOpenBrowse_Click(sender As Object, e As EventArgs) Handles butOpenBrowse.Click
        Using ofd As OpenFileDialog = New OpenFileDialog()
            ofd.Title = "Select import file"
            ' The CSV filter comes first, so it is the default, while "All Files" still allows
            ' other extensions.
            ofd.Filter = "CSV Files|*.csv|All Files (*.*)|*.*"
            ofd.Multiselect = False

            If ofd.ShowDialog(Me) = DialogResult.OK Then
                txtOpenFilename.Text = ofd.FileName
            End If
        End Using
    End Sub

    ''' <summary>
    ''' One handler serves all five mapping combos, so any change rechecks whether Next may be
    ''' enabled.
    ''' </summary>
    Private Sub cmbMapCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMapCode.SelectedIndexChanged, cmbMapValue.SelectedIndexChanged, cmbMapActive.SelectedIndexChanged, cmbMapCreated.SelectedIndexChanged, cmbMapActivated.SelectedIndexChanged
        ValidateMap()
    End Sub

    ''' <summary>
    ''' Back skips the worker pages: MapData returns to Open and ReviewData returns to MapData, so
    ''' reloading or reparsing only happens through Next.
    ''' </summary>
    Private Sub butBack_Click(sender As Object, e As EventArgs) Handles butBack.Click
        If mpcWizard.SelectedPage Is mppOpen Then
            mpcWizard.SelectedPage = mppWelcome
        ElseIf mpcWizard.SelectedPage Is mppLoadData Then
            mpcWizard.SelectedPage = mppOpen
        ElseIf mpcWizard.SelectedPage Is mppMapData Then
            mpcWizard.SelectedPage = mppOpen
        ElseIf mpcWizard.SelectedPage Is mppParse Then
            mpcWizard.SelectedPage = mppMapData
        ElseIf mpcWizard.SelectedPage Is mppReviewData Then
            mpcWizard.SelectedPage = mppMapData
        ElseIf mpcWizard.SelectedPage Is mppImportData Then
            mpcWizard.SelectedPage = mppReviewData
        ElseIf mpcWizard.SelectedPage Is mppResults Then
            mpcWizard.SelectedPage = mppReviewData
        End If
    End Sub

    ''' <summary>
    ''' Next both advances the wizard and starts the workers. The progress page is selected before
    ''' RunWorkerAsync, so it is visible while the worker runs.
    ''' </summary>
    Private Sub butNext_Click(sender As Object, e As EventArgs) Handles butNext.Click
        If mpcWizard.SelectedPage Is mppWelcome Then
            ' Go to open file
            mpcWizard.SelectedPage = mppOpen
        ElseIf mpcWizard.SelectedPage Is mppOpen Then
            If String.IsNullOrEmpty(txtOpenFilename.Text) Then
                ' Display warning message if no import file is selected
                MsgBox("A file is needed to import gift cards. Please select a file before clicking Next.", MsgBoxStyle.Information, "Import File")

                Exit Sub
            Else
                Dim blnFileExists As Boolean

                ' Any exception from the check leaves blnFileExists at its default False, so the
                ' user sees the "not found" message.
                Try
                    ' Check file exists
                    blnFileExists = File.Exists(txtOpenFilename.Text)
                Catch
                End Try

                If Not blnFileExists Then
                    ' Display warning message if the import file does not exist
                    MsgBox("Import file was not found. Please verify the import file exists.", MsgBoxStyle.Information, "Import File")

                    Exit Sub
                End If

                ' Get import file
                m_strImportFile = txtOpenFilename.Text

                ' Go to load data
                mpcWizard.SelectedPage = mppLoadData

                ' Clear the column mappings
                cmbMapCode.Items.Clear()
                ' Emptying the combos makes PopulateMapData refill them from the newly loaded
                ' table. PopulateMapData only fills empty combos, so returning to the map page
                ' without reloading keeps the user's selections.
                cmbMapValue.Items.Clear()
                cmbMapActive.Items.Clear()
                cmbMapCreated.Items.Clear()
                cmbMapActivated.Items.Clear()

                ' Load import file
                m_bwLoadData.RunWorkerAsync(New LoadCsvParams(m_strImportFile, chkFirstLineHeaders.Checked))
            End If
        ElseIf mpcWizard.SelectedPage Is mppLoadData Then
            mpcWizard.SelectedPage = mppMapData
        ElseIf mpcWizard.SelectedPage Is mppMapData Then
            ' ValidateMap only enables Next when every combo has a selection, so each SelectedItem
            ' cast here yields a MapColumn.
            mpcWizard.SelectedPage = mppParse

            ' Parse the data
            m_bwParseData.RunWorkerAsync(New ParseParams(m_dtImportData, DirectCast(cmbMapCode.SelectedItem, MapColumn), DirectCast(cmbMapCreated.SelectedItem, MapColumn), DirectCast(cmbMapActivated.SelectedItem, MapColumn), DirectCast(cmbMapValue.SelectedItem, MapColumn), DirectCast(cmbMapActive.SelectedItem, MapColumn)))
        ElseIf mpcWizard.SelectedPage Is mppParse Then
            mpcWizard.SelectedPage = mppReviewData
        ElseIf mpcWizard.SelectedPage Is mppReviewData Then
            ' The same BindingList that is bound to the review grid is handed to the worker, which
            ' reads it on the background thread.
            mpcWizard.SelectedPage = mppImportData

            ' Import data
            m_bwImportData.RunWorkerAsync(New ImportCardsParams(Connection.PcsConnectionString, m_blCardData))
        ElseIf mpcWizard.SelectedPage Is mppImportData Then
            ' The import page normally has Next disabled; on success its completion handler moves
            ' to Results itself.
            mpcWizard.SelectedPage = mppResults

            butNext.Text = "&Finish"
        ElseIf mpcWizard.SelectedPage Is mppResults Then
            ' OK tells the caller the wizard finished, as opposed to Cancel from butCancel_Click.
            DialogResult = DialogResult.OK

            Close()
        End If
    End Sub

    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click
        ' Only closes after a Yes, and then sets DialogResult to Cancel for the caller.
        If MsgBox("Are you sure you want to cancel this import?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Cancel") = MsgBoxResult.Yes Then
            DialogResult = DialogResult.Cancel
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs off the UI thread. Any exception from opening or reading the file ends up in e.Error
    ''' for the completion handler, instead of crashing the form.
    ''' </summary>
    Private Sub m_bwLoadData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_bwLoadData.DoWork

        Dim param As LoadCsvParams = e.Argument

        Dim dt As DataTable

        ' FileShare.Read lets other processes keep reading the file while it is open here.
        Using fs = New IO.FileStream(param.ImportFile, FileMode.Open, FileAccess.Read, FileShare.Read)
            ' Load CSV
            dt = ReadCsvToDataTable(fs, param.HasHeaders)
        End Using

        e.Result = dt

    End Sub

    ''' <summary>
    ''' On failure the user is returned to the Open page to choose another file; on success the
    ''' table is kept for mapping and parsing.
    ''' </summary>
    Private Sub m_bwLoadData_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_bwLoadData.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            ' Loading of data failed. Redirect back to file selection page and show this error to the user.

            mpcWizard.SelectedPage = mppOpen

            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "Error")

            Exit Sub
        End If

        ' Loading was successful. Save the result and continue on to the map page.

        m_dtImportData = DirectCast(e.Result, DataTable)

        mpcWizard.SelectedPage = mppMapData
    End Sub

    ''' <summary>
    ''' Converts every row into a CardData by applying the chosen mappings. The first invalid row
    ''' throws ApplicationException, which aborts the whole parse, so no partial list is ever
    ''' returned; the completion handler shows the message and returns to the map page. dtDefault is
    ''' captured once, so every "&lt;Import Date&gt;" value in one parse shares the same timestamp.
    ''' </summary>
    Private Sub m_bwParseData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_bwParseData.DoWork

        Dim param As ParseParams = e.Argument

        ' Parse data

        Dim blCards As BindingList(Of CardData) = New BindingList(Of CardData)

        ' Default import to now
        Dim dtDefault As DateTime = DateTime.Now

        ' For checking duplicate values
        Dim lstCodes As List(Of String) = New List(Of String)

        ' Rows are converted in table order, so an error message names the first bad card in the
        ' file.
        For i As Integer = 0 To param.Table.Rows.Count - 1
            ' Report progress
            m_bwParseData.ReportProgress(0, New ProgressStatus(i, param.Table.Rows.Count - 1))

            ' New card data
            Dim dr As DataRow = param.Table.Rows.Item(i)
            Dim crd As CardData = New CardData

            ' Code
            If dr.IsNull(param.ColumnCode.Column) OrElse String.IsNullOrEmpty(dr.Item(param.ColumnCode.Column)) Then
                ' The code is required: a DBNull or empty cell aborts the parse.
                Throw New ApplicationException("Invalid gift card code.")
            End If
            crd.Code = CStr(dr.Item(param.ColumnCode.Column))

            ' Active
            If param.ColumnActive.Column IsNot Nothing Then
                ' The cell goes through VB's CBool conversion; text that cannot be converted
                ' throws and ends the parse.
                crd.Active = CBool(dr.Item(param.ColumnActive.Column))
            Else
                ' Placeholders are matched by DisplayText, so these strings must equal the ones
                ' PopulateMapData adds.
                If param.ColumnActive.DisplayText = "<All Active>" Then
                    crd.Active = True
                ElseIf param.ColumnActive.DisplayText = "<All Inactive>" Then
                    crd.Active = False
                Else
                    Throw New ApplicationException("Invalid ""Active"" column.")
                End If
            End If

            ' Created
            ' Other value must be a column. If no column, throw an exception
            Dim dtVal As DateTime
            If param.ColumnCreated.Column IsNot Nothing Then
                ' TryParse uses the current culture. Unparseable text, including an empty cell,
                ' throws with the card code in the message.
                If Not DateTime.TryParse(dr.Item(param.ColumnCreated.Column), dtVal) Then
                    Throw New ApplicationException("Invalid ""Created"" date on card """ & crd.Code & """")
                Else
                    crd.Created = dtVal
                End If
            Else
                If param.ColumnCreated.DisplayText = "<Import Date>" Then
                    crd.Created = dtDefault
                Else
                    Throw New ApplicationException("Invalid ""Created Date"" column.")
                End If
            End If

            ' Activated
            ' Other value must be a column. If no column, throw an exception
            If param.ColumnActivated.Column IsNot Nothing Then
                ' A date is only read for active cards; inactive cards get Nothing even when the
                ' column has a value. With "<Import Date>" chosen instead, every card gets
                ' dtDefault whether it is active or not.
                If crd.Active Then
                    If Not DateTime.TryParse(dr.Item(param.ColumnActivated.Column), dtVal) Then
                        Throw New ApplicationException("Invalid ""Activated Date"" date on card """ & crd.Code & """")
                    Else
                        crd.Activated = dtVal
                    End If
                Else
                    crd.Activated = Nothing
                End If
            Else
                If param.ColumnActivated.DisplayText = "<Import Date>" Then
                    crd.Activated = dtDefault
                Else
                    Throw New ApplicationException("Invalid ""Created Date"" column.")
                End If
            End If

            ' Value
            Dim decVal As Decimal
            ' A parsed number sets both values. For example, "12.50" gives InitialValue =
            ' CurrentValue = 12.50. For an empty or non-numeric cell, an active card throws, while
            ' an inactive card leaves both values Nothing. The "<No Value>" placeholder has no
            ' Column and takes the Else branch below.
            If param.ColumnValue.Column IsNot Nothing Then
                If Not String.IsNullOrEmpty(dr.Item(param.ColumnValue.Column)) AndAlso _
                    Decimal.TryParse(dr.Item(param.ColumnValue.Column), decVal) Then

                    crd.CurrentValue = decVal
                    crd.InitialValue = decVal
                Else
                    If crd.Active Then
                        Throw New ApplicationException("Invalid ""Value"" on card """ & crd.Code & """")
                    Else
                        crd.CurrentValue = Nothing
                        crd.InitialValue = Nothing
                    End If
                End If
            Else
                ' With "<No Value>" selected, any active card aborts the parse, so a file of
                ' active cards needs a value column.
                If crd.Active Then
                    Throw New ApplicationException("Activated cards must have a value. Card: """ & crd.Code & """")
                Else
                    crd.CurrentValue = Nothing
                    crd.InitialValue = Nothing
                End If
            End If

            ' Add card to list
            blCards.Add(crd)
        Next

        ' Check duplicate gift card codes
        For Each crd In blCards
            ' Duplicates are checked only after every row has parsed. List.Contains uses
            ' case-sensitive string equality, so "ABC" and "abc" are not treated as duplicates
            ' here.
            If lstCodes.Contains(crd.Code) Then
                Throw New ApplicationException("Duplicate gift card code """ & crd.Code & """.")
            End If

            lstCodes.Add(crd.Code)
        Next

        ' Only a fully validated list reaches the completion handler.
        e.Result = blCards

    End Sub

    ''' <summary>
    ''' Static keeps the last update time across calls; it starts at Date.MinValue, so the first
    ''' report is always applied. Later reports within a quarter second of the last applied one are
    ''' dropped, so the bar may not show the final row before the page changes.
    ''' </summary>
    Private Sub m_bwParseData_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles m_bwParseData.ProgressChanged
        Static dtLastUpdate As Date

        Dim ps As ProgressStatus = DirectCast(e.UserState, ProgressStatus)

        ' More than a fourth of a second has elapsed
        If dtLastUpdate.AddSeconds(CDbl(1) / 4) <= Date.UtcNow Then
            dtLastUpdate = Date.UtcNow
            pbParse.Maximum = ps.Max
            pbParse.Value = ps.Progress
        End If
    End Sub

    ''' <summary>
    ''' On error the user returns to the map page, where the previous combo selections are still in
    ''' place.
    ''' </summary>
    Private Sub m_bwParseData_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_bwParseData.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            ' Parsing of data failed. Redirect back to the map page and show this error to the user.

            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "Error")

            mpcWizard.SelectedPage = mppMapData

            Exit Sub
        End If

        ' Parsing was successful. Save the result and continue on to the review page.

        m_blCardData = DirectCast(e.Result, BindingList(Of CardData))

        ' Binding the grid to the list lets the user see every parsed card before importing.
        dgvReview.DataSource = m_blCardData

        mpcWizard.SelectedPage = mppReviewData
    End Sub

    ''' <summary>
    ''' Inserts all cards and their log rows on one connection in one transaction: either every card
    ''' is committed or, on any exception, none is.
    ''' </summary>
    Private Sub m_bwImportData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_bwImportData.DoWork

        Dim param As ImportCardsParams = e.Argument

        Dim intRowsAdded As Integer
        Dim lstCodes As List(Of String) = New List(Of String)

        Using cnDest = New SqlConnection(param.ConnectionString)
            ' Open destination connection
            cnDest.Open()

            ' Start transaction
            Using tx = cnDest.BeginTransaction()
                Try
                    ' Get codes which exist
                    Dim strStmt As String = "SELECT [Code] FROM [GiftCard] WITH (TABLOCK, UPDLOCK);"
                    Using cmdSel As SqlCommand = New SqlCommand(strStmt, cnDest, tx)
                        Using drCodes As SqlDataReader = cmdSel.ExecuteReader()
                            Try
                                While drCodes.Read()
                                    lstCodes.Add(CStr(drCodes.Item(0)))
                                End While
                            Finally
                                ' The reader must be closed before the connection runs the insert
                                ' command; a SqlConnection allows only one open reader unless MARS
                                ' is enabled.
                                drCodes.Close()
                            End Try
                        End Using
                    End Using

                    ' Check for existing codes
                    For Each crd In param.Cards
                        ' Any code already in the database aborts the import before a single row
                        ' is inserted.
                        If lstCodes.Contains(crd.Code) Then
                            Throw New ApplicationException("Gift card code """ & crd.Code & """ already exists.")
                        End If
                    Next

                    ' SELECT @@IDENTITY returns the last identity value created in this session;
                    ' it becomes the GiftCardID of the log row.
                    strStmt = "INSERT INTO [GiftCard] ([Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active]) VALUES (@Code, @Created, @Activated, @InitialValue, @CurrentValue, @Active); SELECT @@IDENTITY;"

                    ' Insert data into columns
                    Using cmdIns As SqlCommand = New SqlCommand(strStmt, cnDest, tx)
                        ' Parameters are created once and only their values change for each card.
                        cmdIns.Parameters.Add("@Code", SqlDbType.VarChar)
                        cmdIns.Parameters.Add("@Created", SqlDbType.DateTime2)
                        cmdIns.Parameters.Add("@Activated", SqlDbType.DateTime2)
                        cmdIns.Parameters.Add("@InitialValue", SqlDbType.Decimal)
                        cmdIns.Parameters.Add("@CurrentValue", SqlDbType.Decimal)
                        cmdIns.Parameters.Add("@Active", SqlDbType.Bit)

                        ' Here Max is Count, so the last reported Progress is Count - 1 and the
                        ' bar stops one step short of full.
                        For intRow As Integer = 0 To param.Cards.Count - 1
                            ' Report progress
                            m_bwImportData.ReportProgress(0, New ProgressStatus(intRow, param.Cards.Count))

                            ' Get card data
                            Dim crd = param.Cards.Item(intRow)

                            ' Set parameters
                            cmdIns.Parameters.Item("@Code").Value = crd.Code
                            cmdIns.Parameters.Item("@Created").Value = crd.Created
                            If crd.Activated.HasValue Then
                                cmdIns.Parameters.Item("@Activated").Value = crd.Activated.Value
                            Else
                                cmdIns.Parameters.Item("@Activated").Value = DBNull.Value
                            End If
                            If crd.InitialValue.HasValue Then
                                cmdIns.Parameters.Item("@InitialValue").Value = crd.InitialValue.Value
                            Else
                                cmdIns.Parameters.Item("@InitialValue").Value = DBNull.Value
                            End If
                            If crd.CurrentValue.HasValue Then
                                cmdIns.Parameters.Item("@CurrentValue").Value = crd.CurrentValue.Value
                            Else
                                cmdIns.Parameters.Item("@CurrentValue").Value = DBNull.Value
                            End If
                            cmdIns.Parameters.Item("@Active").Value = crd.Active

                            ' Execute statement
                            Dim intLastInsertID As Integer = CInt(cmdIns.ExecuteScalar())

                            ' Create log entry
                            If crd.CurrentValue.HasValue Then
                                ' The log row records an "Import" with no added or deducted
                                ' amount. NewBalance is the card's value, or 0 when the card has
                                ' none.
                                RecordLog(cnDest, tx, intLastInsertID, "Import", Nothing, Nothing, crd.CurrentValue.Value)
                            Else
                                RecordLog(cnDest, tx, intLastInsertID, "Import", Nothing, Nothing, 0)
                            End If

                            ' Statistics
                            intRowsAdded += 1
                        Next
                    End Using

                    ' Commit is reached only after every card and log insert has succeeded.
                    tx.Commit()
                Catch ex As Exception
                    ' Rolls back and rethrows, so the completion handler receives e.Error and
                    ' returns the user to the review page.
                    tx.Rollback()

                    Throw
                End Try
            End Using

            ' Close destination connection
            cnDest.Close()
        End Using

        ' This message is shown in lblResult on the Results page.
        e.Result = (intRowsAdded & " gift cards imported.")

    End Sub

    Private Sub m_bwImportData_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles m_bwImportData.ProgressChanged
        Static dtLastUpdate As Date

        Dim ps As ProgressStatus = DirectCast(e.UserState, ProgressStatus)

        ' More than a fourth of a second has elapsed
        If dtLastUpdate.AddSeconds(CDbl(1) / 4) <= Date.UtcNow Then
            dtLastUpdate = Date.UtcNow
            pbImport.Maximum = ps.Max
            pbImport.Value = ps.Progress
        End If
    End Sub

    ''' <summary>
    ''' On failure the user returns to the review page with the message; because of the rollback, no
    ''' cards from this attempt remain in the database.
    ''' </summary>
    Private Sub m_bwImportData_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_bwImportData.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            ' Import failed. Redirect back to the review page and show this error to the user.
            mpcWizard.SelectedPage = mppReviewData
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If

        ' Import was successful. Update message and continue to the results page.
        lblResult.Text = e.Result

        mpcWizard.SelectedPage = mppResults
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Fills only combos that are still empty, from the loaded table's columns. The Code combo
    ''' lists columns only, while the others put their placeholders first. No item is preselected,
    ''' so ValidateMap keeps Next disabled until the user picks every mapping.
    ''' </summary>
    Private Sub PopulateMapData()
        If m_dtImportData IsNot Nothing Then
            If cmbMapCode.Items.Count = 0 Then
                For Each dc As DataColumn In m_dtImportData.Columns
                    cmbMapCode.Items.Add(New MapColumn(dc))
                Next
            End If
            If cmbMapValue.Items.Count = 0 Then
                cmbMapValue.Items.Add(New MapColumn("<No Value>"))
                For Each dc As DataColumn In m_dtImportData.Columns
                    cmbMapValue.Items.Add(New MapColumn(dc))
                Next
            End If

            If cmbMapActive.Items.Count = 0 Then
                cmbMapActive.Items.Add(New MapColumn("<All Active>"))
                cmbMapActive.Items.Add(New MapColumn("<All Inactive>"))
                For Each dc As DataColumn In m_dtImportData.Columns
                    cmbMapActive.Items.Add(New MapColumn(dc))
                Next
            End If
            If cmbMapCreated.Items.Count = 0 Then
                cmbMapCreated.Items.Add(New MapColumn("<Import Date>"))
                For Each dc As DataColumn In m_dtImportData.Columns
                    cmbMapCreated.Items.Add(New MapColumn(dc))
                Next
            End If
            If cmbMapActivated.Items.Count = 0 Then
                cmbMapActivated.Items.Add(New MapColumn("<Import Date>"))
                For Each dc As DataColumn In m_dtImportData.Columns
                    cmbMapActivated.Items.Add(New MapColumn(dc))
                Next
            End If
        End If

        ValidateMap()
    End Sub

    ''' <summary>
    ''' Checks only that each combo has a selection; whether the chosen columns hold valid data is
    ''' decided later by the parse worker.
    ''' </summary>
    Private Sub ValidateMap()
        ' Check if all required maps exist and unset...

        If cmbMapCode.SelectedIndex < 0 Then
            butNext.Enabled = False

            Exit Sub
        End If

        If cmbMapValue.SelectedIndex < 0 Then
            butNext.Enabled = False

            Exit Sub
        End If

        If cmbMapActive.SelectedIndex < 0 Then
            butNext.Enabled = False

            Exit Sub
        End If

        If cmbMapCreated.SelectedIndex < 0 Then
            butNext.Enabled = False

            Exit Sub
        End If

        If cmbMapActivated.SelectedIndex < 0 Then
            butNext.Enabled = False

            Exit Sub
        End If

        butNext.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds one GiftCardLog row under a new GUID key. It uses the caller's connection and
    ''' transaction, so the log row is rolled back together with its card.
    ''' </summary>
    Private Sub RecordLog(scConnection As SqlConnection, stTransaction As SqlTransaction, intGiftCardID As Integer, strOperation As String, decAmountAdded As Nullable(Of Decimal), decAmountDeducted As Nullable(Of Decimal), decNewBalance As Decimal)
        Dim guGiftCardLogID As Guid = Guid.NewGuid()

        Dim strInsert As String = "INSERT INTO [GiftCardLog] ([GiftCardLogID], [GiftCardID], [Operation], [AmountAdded], [AmountDeducted], [NewBalance]) VALUES (@GiftCardLogID, @GiftCardID, @Operation, @AmountAdded, @AmountDeducted, @NewBalance)"
        Using cmdInsert As SqlCommand = New SqlCommand(strInsert, scConnection, stTransaction)
            ' The key comes from Guid.NewGuid on the client, not from the database.
            cmdInsert.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = guGiftCardLogID
            cmdInsert.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
            cmdInsert.Parameters.Add("@Operation", SqlDbType.VarChar).Value = strOperation
            If decAmountAdded.HasValue Then
                cmdInsert.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = decAmountAdded.Value
            Else
                cmdInsert.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = DBNull.Value
            End If
            If decAmountDeducted.HasValue Then
                cmdInsert.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = decAmountDeducted.Value
            Else
                cmdInsert.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = DBNull.Value
            End If
            cmdInsert.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = decNewBalance

            cmdInsert.ExecuteNonQuery()
        End Using
    End Sub

#End Region

End Class
