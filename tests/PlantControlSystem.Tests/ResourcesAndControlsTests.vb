Imports System.ComponentModel
Imports Valtatia.Controls.MultiPage

''' <summary>The resources that the screens read, and the company's multi-page control.</summary>
Public Class ResourcesAndControlsTests

    <Fact>
    Public Sub FormAndProjectImagesLoadFromTheirResources()
        ' The designer key "pbLogo.Image" loads the login logo from the form's own resources.
        Dim imgLogo As Image = CType(New ComponentResourceManager(GetType(frmLogin)).GetObject("pbLogo.Image"), Image)
        Assert.Equal(New Size(32, 32), imgLogo.Size)
        Assert.Equal(New Size(16, 16), PlantControlSystemManager.My.Resources.Resources.Add16.Size)
    End Sub

    <Fact>
    Public Sub WizardShowsOnlyTheSelectedStepAndItsTitle()
        ' The import wizard's first steps: Next selects the second page, Back the first again.
        Using frmHost As New Form()
            Dim mpcWizard As New MultiPaneControl()
            Dim mppWelcome As New MultiPanePage() With {.Text = "Before You Begin"}
            Dim mppOpen As New MultiPanePage() With {.Text = "Select File"}
            Dim mptTitle As New MultiPaneControlTitle() With {.MultiPaneControl = mpcWizard, .Text = "MultiPaneControlTitle1"}
            Dim lstShown As New List(Of MultiPanePage)
            ' The handler records the selected page at each change event, so the list shows every
            ' change in order.
            AddHandler mpcWizard.SelectedPageChanged, Sub(sender, e) lstShown.Add(mpcWizard.SelectedPage)
            mpcWizard.Controls.Add(mppWelcome)
            mpcWizard.Controls.Add(mppOpen)
            frmHost.Controls.Add(mpcWizard)
            frmHost.Controls.Add(mptTitle)
            frmHost.Show()

            Assert.True(mppWelcome.Visible)
            Assert.False(mppOpen.Visible)
            Assert.Equal("Before You Begin", mptTitle.Text)

            ' Selecting a page hides the other one, and the title follows the selected page's
            ' Text.
            mpcWizard.SelectedPage = mppOpen
            Assert.False(mppWelcome.Visible)
            Assert.True(mppOpen.Visible)
            Assert.Equal("Select File", mptTitle.Text)

            ' Selecting the page that is already selected raises no change, so the list below has
            ' three entries, not four.
            mpcWizard.SelectedPage = mppOpen
            mpcWizard.SelectedPage = mppWelcome
            Assert.True(mppWelcome.Visible)
            ' The first entry comes from the control selecting the welcome page itself, before any
            ' assignment by the test.
            Assert.Equal({mppWelcome, mppOpen, mppWelcome}, lstShown)
        End Using
    End Sub

End Class
