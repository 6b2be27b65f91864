' Runs a three-page wizard that fetches public holidays for a chosen region from a web datastore
' and writes them into the calendar table. On load, an empty holiday list is bound to the grid and
' a fixed region list to the combo, with the configured licensed address state preselected. Next
' on the state page starts a background worker that downloads and parses JSON into a Results
' object. The completion handler then either fills the bound list and shows the display page, or
' returns to the state page. Finish inserts or renames calendar rows and closes the dialog with
' OK.
Imports System.Net
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports System.Data.SqlClient

Public Class frmCalendarAutoSet
    ''' <summary>
    ''' The {0} sits inside a single-quoted SQL literal within the query string, so callers must
    ''' pass a value that is already quote-doubled and URL-encoded. The service's address is the
    ''' HOLIDAY_API_URI environment variable, else the holiday service stand-in on loopback port 5081
    ''' (README: Stand-ins).
    ''' </summary>
    Private Shared ReadOnly Property API_URL As String
        Get
            Return If(Environment.GetEnvironmentVariable("HOLIDAY_API_URI"), "http://127.0.0.1:5081/") & "data/api/3/action/datastore_search_sql?sql=SELECT%20*%20from%20%2231eec35e-1de6-4f04-9703-9be1d43d405b%22%20WHERE%20%22Jurisdiction%22=%27{0}%27"
        End Get
    End Property

    ''' <summary>
    ''' RunWorkerAsync throws if the worker is already busy, so the wizard must not start a second
    ''' fetch while the loading page is shown.
    ''' </summary>
    Private WithEvents m_bwLoading As New BackgroundWorker

    ''' <summary>
    ''' Grid data source, refilled only when a fetch succeeds and read by ApplyHolidays, so the rows
    ''' the user sees are exactly the rows written on Finish.
    ''' </summary>
    Private m_blHolidays As BindingList(Of Holiday)
    Private m_blRegion As BindingList(Of RegionEntry)

    ''' <summary>
    ''' Worker argument carrying the region code; the constructor lowercases it, so "NSW" is sent as
    ''' "nsw".
    ''' </summary>
    Private Class QueryParams
        Private _StateAbbrev As String

        Public ReadOnly Property StateAbbrev As String
            Get
                Return _StateAbbrev
            End Get
        End Property

        Public Sub New(strStateAbbrev As String)
            _StateAbbrev = strStateAbbrev.ToLower
        End Sub
    End Class

    ''' <summary>
    ''' Mirrors the response shape {success, result: {records: [...]}}; Json.NET matches property
    ''' names case-insensitively, so these need no attributes.
    ''' </summary>
    Private Class ApiData
        Public Property Success As Boolean
        Public Property Result As ApiDataResult
    End Class

    Private Class ApiDataResult
        Public Property Records As New Generic.List(Of ApiDataResultRecord)
    End Class

    ''' <summary>
    ''' JsonProperty maps field names that contain spaces; HolidayDate arrives as a yyyyMMdd string
    ''' and is parsed in DoWork.
    ''' </summary>
    Private Class ApiDataResultRecord
        Public Property Information As String
        <JsonProperty(PropertyName:="Raw Date")>
        Public Property RawDate As String
        Public Property Jurisdiction As String
        <JsonProperty(PropertyName:="Holiday Name")>
        Public Property HolidayName As String
        <JsonProperty(PropertyName:="Date")>
        Public Property HolidayDate As String
    End Class

    ''' <summary>
    ''' Wraps the parsed holidays so the worker can hand them to the UI thread through e.Result.
    ''' </summary>
    Private Class Results
        Private _Holidays As New Generic.List(Of Holiday)

        Public ReadOnly Property Holidays As Generic.List(Of Holiday)
            Get
                Return _Holidays
            End Get
        End Property
    End Class

    Private Class Holiday
        Private _HolidayDate As DateTime
        Private _HolidayName As String

        Public ReadOnly Property HolidayDate As DateTime
            Get
                Return _HolidayDate
            End Get
        End Property

        Public ReadOnly Property HolidayName As String
            Get
                Return _HolidayName
            End Get
        End Property

        Public Sub New(dHolidayDate As DateTime, strHolidayName As String)
            Me._HolidayDate = dHolidayDate
            Me._HolidayName = strHolidayName
        End Sub
    End Class

    Private Class RegionEntry
        Private _Code As String
        Private _Name As String

        Public ReadOnly Property Code As String
            Get
                Return _Code
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property

        Public Sub New(strCode As String, strName As String)
            Me._Code = strCode
            Me._Name = strName
        End Sub

        ''' <summary>
        ''' The combo sets no DisplayMember, so it shows this full name while Code stays the value
        ''' used for the query.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Name
        End Function
    End Class

    Private Sub frmCalendarAutoSet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Setup initial data source
        m_blHolidays = New BindingList(Of Holiday)
        ugData.DataSource = m_blHolidays

        ' Bind the result
        m_blRegion = GetRegions()
        cbRegion.DataSource = m_blRegion

        ' Select the region we think they're in
        For Each record In m_blRegion
            ' Accepts either the short code or the full name, case-insensitively, so "VIC" and
            ' "victoria" both select Victoria; if nothing matches, the combo keeps whatever
            ' selection binding gave it.
            If record.Code.Equals(Config.LicensedAddressState, StringComparison.OrdinalIgnoreCase) OrElse
               record.Name.Equals(Config.LicensedAddressState, StringComparison.OrdinalIgnoreCase) Then

                cbRegion.SelectedItem = record
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when nothing is chosen, which keeps Next disabled.
    ''' </summary>
    Private Sub cbRegion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbRegion.SelectedIndexChanged
        ' Prevent next button from being enabled if nothing is selected
        butNext.Enabled = (cbRegion.SelectedIndex >= 0)
    End Sub

    Private Sub butBack_Click(sender As Object, e As EventArgs) Handles butBack.Click
        ' Every page leads back to the region page; a new Next then fetches again from scratch.
        If mpcPager.SelectedPage Is mppState Then
            mpcPager.SelectedPage = mppState
        ElseIf mpcPager.SelectedPage Is mppLoading Then
            mpcPager.SelectedPage = mppState
        ElseIf mpcPager.SelectedPage Is mppDisplay Then
            mpcPager.SelectedPage = mppState
        End If
    End Sub

    Private Sub butNext_Click(sender As Object, e As EventArgs) Handles butNext.Click
        If mpcPager.SelectedPage Is mppState Then
            ' The page switches before the worker is queued, so SelectedPageChanged disables Next
            ' and Cancel before the background work starts and a second click cannot restart a
            ' busy worker.
            mpcPager.SelectedPage = mppLoading
            ' Queue worker
            m_bwLoading.RunWorkerAsync(New QueryParams(DirectCast(cbRegion.SelectedItem, RegionEntry).Code))
        ElseIf mpcPager.SelectedPage Is mppLoading Then
            ' Do nothing
            ' Wait for the BG thread to finish
        ElseIf mpcPager.SelectedPage Is mppDisplay Then
            ' Do the import
            ApplyHolidays()

            ' Close dialog
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Holds the button state for each page; the display page relabels Next as Finish, which
    ''' butNext_Click treats as the import step.
    ''' </summary>
    Private Sub mpcPager_SelectedPageChanged(sender As Object, e As EventArgs) Handles mpcPager.SelectedPageChanged
        If mpcPager.SelectedPage Is mppState Then
            butBack.Enabled = False
            butNext.Text = "&Next >>"
            butNext.Enabled = (cbRegion.SelectedIndex >= 0)
            butCancel.Enabled = True
        ElseIf mpcPager.SelectedPage Is mppLoading Then
            butBack.Enabled = False
            butNext.Text = "&Next >>"
            butNext.Enabled = False
            butCancel.Enabled = False
        ElseIf mpcPager.SelectedPage Is mppDisplay Then
            butBack.Enabled = True
            butNext.Text = "&Finish"
            butNext.Enabled = True
            butCancel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the calendar table once, then looks up each holiday by date among public-holiday rows.
    ''' A missing row is inserted, and a row whose stored name differs has only its name updated.
    ''' Identical rows are left untouched, so applying the same region twice changes nothing the
    ''' second time.
    ''' </summary>
    Private Sub ApplyHolidays()
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()

            Using dt As clsDbCalendar.clsDtCalendar = clsDbCalendar.GetDataTable(cn)

                For Each hol In m_blHolidays
                    Dim row As clsDbCalendar.clsDrCalendar = clsDbCalendar.LookupDataRowFromTable(dt, {
                        clsDbCalendar.ParamCalendarDate(hol.HolidayDate.Date),
                        clsDbCalendar.ParamIsPublicHoliday(True)
                    })
                    If row Is Nothing Then
                        ' Insert a new record
                        clsDbCalendar.Insert(cn, hol.HolidayDate, hol.HolidayName, True)
                    Else
                        ' If the names aren't the same, update it
                        If Not hol.HolidayName.Equals(row.Name) Then
                            clsDbCalendar.Update(cn, row.CalendarID, {
                                clsDbCalendar.ParamName(hol.HolidayName)
                            })
                        End If
                    End If
                Next

            End Using

            cn.Close()
        End Using
    End Sub

    Private Sub m_bwLoading_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_bwLoading.DoWork
        Dim params As QueryParams = DirectCast(e.Argument, QueryParams)

        Dim result As New Results

        ' Build the request URL
        Dim strUrl As String
        ' Follows the API_URL contract: quotes are doubled first, then the result is escaped, so
        ' o'x becomes o''x and then o%27%27x.
        strUrl = String.Format(API_URL, Uri.EscapeDataString(params.StateAbbrev.Replace("'", "''")))

        ' Get the result from the internet
        Dim strResponse As String
        Using client As New WebClient
            ' Network or HTTP failures throw here; BackgroundWorker catches exceptions from DoWork
            ' and reports them as e.Error in RunWorkerCompleted.
            strResponse = client.DownloadString(strUrl)
        End Using

        ' Parse it
        Dim parsedData As ApiData
        ' Malformed JSON also throws and ends up in e.Error rather than crashing the form.
        parsedData = JsonConvert.DeserializeObject(Of ApiData)(strResponse)

        ' Add the results up
        If parsedData.Success Then
            For Each holiday In parsedData.Result.Records
                ' ParseExact needs exactly eight digits in yyyyMMdd order; one badly formatted
                ' record throws and fails the whole fetch, not just that row.
                result.Holidays.Add(New Holiday(DateTime.ParseExact(holiday.HolidayDate, "yyyyMMdd", Nothing), holiday.HolidayName))
            Next
        End If

        ' Return the result
        e.Result = result
    End Sub

    Private Sub m_bwLoading_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_bwLoading.RunWorkerCompleted
        ' e.Result throws when e.Error is set, so the error must be checked first.
        If e.Error IsNot Nothing Then
            ' There was an error
            MsgBox("There was an error trying to retrieve a list of public holidays from the internet." & vbCrLf & vbCrLf & e.Error.Message, MsgBoxStyle.Critical, "Error")
            mpcPager.SelectedPage = mppState
        Else
            ' We have a result
            If DirectCast(e.Result, Results).Holidays.Count = 0 Then
                ' No results were added
                MsgBox("Failed to retrieve public holidays. The internet didn't return any public holidays.", MsgBoxStyle.Critical, "Error")
                mpcPager.SelectedPage = mppState
            Else
                ' Some results were added. Show them
                m_blHolidays.Clear()
                For Each holiday In DirectCast(e.Result, Results).Holidays
                    m_blHolidays.Add(holiday)
                Next

                ' Show them to the user
                mpcPager.SelectedPage = mppDisplay
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each code is sent lowercased as the Jurisdiction filter value, and each name is the text
    ''' shown in the combo and matched against the licensed address state on load.
    ''' </summary>
    Private Function GetRegions() As BindingList(Of RegionEntry)
        Return New BindingList(Of RegionEntry) From {
            New RegionEntry("act", "Australian Capital Territory"),
            New RegionEntry("nsw", "New South Wales"),
            New RegionEntry("nt", "Northern Territory"),
            New RegionEntry("qld", "Queensland"),
            New RegionEntry("sa", "South Australia"),
            New RegionEntry("tas", "Tasmania"),
            New RegionEntry("vic", "Victoria"),
            New RegionEntry("wa", "Western Australia")
        }
    End Function
End Class
