''' <summary>
''' Add or edit dialog for one public holiday. The caller sets CalendarID, CalendarName and
''' CalendarDate before showing it; Load copies them into the date picker and the text box, and OK
''' reads them back and saves through clsDbCalendar. After an insert, CalendarID holds the ID
''' returned, so the caller can read it.
''' </summary>
Public Class frmCalendarAddEdit
  '----------------------------
  '--- Properties

  ''' <summary>
  ''' No ID means add mode: OK inserts a new public holiday. With an ID, OK updates that row.
  ''' </summary>
  Public Property CalendarID() As Integer?
    Get
      Return m_intCalendarID
    End Get
    Set(ByVal value As Integer?)
      m_intCalendarID = value
    End Set
  End Property : Private m_intCalendarID As Integer?

  Public Property CalendarName() As String
    Get
      Return m_strCalendarName
    End Get
    Set(ByVal value As String)
      m_strCalendarName = value
    End Set
  End Property : Private m_strCalendarName As String = ""

  Public Property CalendarDate() As Date
    Get
      Return m_dtCalendarDate
    End Get
    Set(ByVal value As Date)
      m_dtCalendarDate = value
    End Set
  End Property : Private m_dtCalendarDate As Date = Date.Now.Date

  '----------------------------
  '--- Form Functions
  Private Sub frmCalendarAddEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Populate()
  End Sub

  '----------------------------
  '--- Button Events

  Private Sub butOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOK.Click
    SaveForm()
  End Sub

  '----------------------------
  '--- Functions
  Private Sub Populate()
    dtpCalendarDate.Value = m_dtCalendarDate.Date
    txtCalendarName.Text = m_strCalendarName
  End Sub

  Private Sub SaveForm()
    ' Only the date part is kept, so any time of day in the picker is dropped before saving.
    m_dtCalendarDate = dtpCalendarDate.Value.Date
    m_strCalendarName = txtCalendarName.Text
    If m_intCalendarID.HasValue Then
      clsDbCalendar.Update(m_intCalendarID.Value, m_dtCalendarDate, m_strCalendarName, True)
    Else
      ' Keeping the returned ID means that a second OK on the same dialog updates this row instead
      ' of inserting it again.
      m_intCalendarID = clsDbCalendar.Insert(m_dtCalendarDate, m_strCalendarName, True)
    End If
  End Sub

End Class
