''' <summary>
''' Help > About: the program's name and version.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblProduct.Text = My.Application.Info.ProductName
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString()
        lblCopyright.Text = My.Application.Info.Copyright
    End Sub

End Class
