Imports System.ComponentModel

Namespace Global.Valtatia.Controls.MultiPage

    ''' <summary>
    ''' Holds a set of MultiPanePage pages and shows one of them at a time, filling the control.
    ''' The first page added is shown until another is selected.
    ''' </summary>
    <DefaultEvent("SelectedPageChanged"), DefaultProperty("SelectedPage")> _
    Public Class MultiPaneControl
        Inherits Control

        ''' <summary>
        ''' Raised after another page has been selected and shown.
        ''' </summary>
        Public Event SelectedPageChanged As EventHandler

        Private m_mppSelectedPage As MultiPanePage

        Public Sub New()
            Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ContainerControl, True)
        End Sub

        ''' <summary>
        ''' The page shown. Selecting the page already shown changes nothing and raises no event.
        ''' </summary>
        Public Property SelectedPage() As MultiPanePage
            Get
                Return m_mppSelectedPage
            End Get
            Set(ByVal value As MultiPanePage)
                If value Is m_mppSelectedPage Then Exit Property
                m_mppSelectedPage = value
                For Each mppPage As MultiPanePage In Me.Controls.OfType(Of MultiPanePage)()
                    mppPage.Visible = (mppPage Is value)
                Next
                RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim mppPage As MultiPanePage = TryCast(e.Control, MultiPanePage)
            If mppPage IsNot Nothing Then
                mppPage.Dock = DockStyle.Fill
                If m_mppSelectedPage Is Nothing Then
                    Me.SelectedPage = mppPage
                Else
                    mppPage.Visible = False
                End If
            End If
        End Sub

    End Class

End Namespace
