''' <summary>
''' Dialog that asks a question and offers up to four answer buttons, one per supplied response. A
''' click records the button's text as Response, raises QuestionAnswered with that text, then sets
''' DialogResult to OK, which closes the form when it is shown modally.
''' </summary>
Friend Class frmEftposQuestion
    Private m_strQuestion As String
    Private m_lstResponses As List(Of String)
    Private m_strResponse As String
    Private m_abutResponses() As Button

    Public Event QuestionAnswered(ByVal sender As Object, ByVal e As EftposQuestionResponseEventArgs)

    Public Sub New(ByVal strQuestion As String, ByVal lstResponses As List(Of String))

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_strQuestion = strQuestion
        m_lstResponses = lstResponses
    End Sub

    Public ReadOnly Property Response() As String
        Get
            Return m_strResponse
        End Get
    End Property

    Private Sub frmEftposQuestion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_abutResponses = New Button() {Me.butResponse1, Me.butResponse2, Me.butResponse3, Me.butResponse4}

        Me.lblQuestion.Text = m_strQuestion
        ' The loop is bounded by the four buttons, so responses beyond the fourth are never shown.
        ' With two responses, buttons 1 and 2 show them and buttons 3 and 4 are hidden.
        For intCount As Integer = 0 To m_abutResponses.Length - 1
            If intCount < m_lstResponses.Count Then
                m_abutResponses(intCount).Text = m_lstResponses(intCount)
                m_abutResponses(intCount).Visible = True
            Else
                m_abutResponses(intCount).Visible = False
            End If
        Next
    End Sub

    Private Sub butResponse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butResponse4.Click, butResponse3.Click, butResponse2.Click, butResponse1.Click
        Me.m_strResponse = DirectCast(sender, Button).Text

        ' Raise the event and let our parent class process it
        RaiseEvent QuestionAnswered(Me, New EftposQuestionResponseEventArgs(Me.m_strResponse))

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Friend Class EftposQuestionResponseEventArgs
        Inherits System.EventArgs

        Private m_strResponse As String

        Friend Sub New(ByVal strResponse As String)
            m_strResponse = strResponse
        End Sub

        Public ReadOnly Property Response() As String
            Get
                Return m_strResponse
            End Get
        End Property
    End Class

End Class
