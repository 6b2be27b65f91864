Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' Image must be set before the form loads, because Load reads it without a null check.
''' </summary>
Public Class frmPodImageViewer

#Region "Public Properties"
    Private m_iImage As Image
#End Region

    Public Property Image() As Image
        Get
            Return m_iImage
        End Get
        Set(ByVal Value As Image)
            m_iImage = Value
        End Set
    End Property

#Region "New()"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
#End Region

#Region "Form Events"
    Private Sub frmPodImageViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim szeScreen As Size
        Dim pntCentre As Point
        Dim szeAddon As Size
        Dim intZoom As Single
        Dim szeImage As Size

        ' Determine the size of the screen and the centre of the form
        szeScreen = Screen.FromRectangle(New Rectangle(Me.Location, Me.Size)).WorkingArea.Size
        ' The centre is taken before resizing so the smaller form can be placed back around the
        ' same point.
        pntCentre = New Point(Me.Left + Me.Width / 2, Me.Top + Me.Height / 2)

        ' Determine the size of the add-ons
        szeAddon = Me.Size - Me.pbImage.Size

        ' Determine the best-fit zoom level
        intZoom = 1
        ' Zoom steps by whole numbers. E.g. a 3000x2000 image, 24x61 add-ons, 1920x1040 area: zoom
        ' 2 gives 1524x1061, too tall; zoom 3 gives about 1024x728, which fits.
        Do While Me.m_iImage.Width / intZoom + szeAddon.Width > szeScreen.Width OrElse Me.m_iImage.Height / intZoom + szeAddon.Height > szeScreen.Height
            intZoom += 1
        Loop
        szeImage = New Size(Me.m_iImage.Width / intZoom, Me.m_iImage.Height / intZoom)

        ' Set the size of the form (zoom to best fit)
        Me.Size = szeImage + szeAddon

        ' Set the location of the form
        Me.Location = New Point(pntCentre.X - Me.Size.Width / 2, pntCentre.Y - Me.Size.Height / 2)

        ' Set the image
        Me.pbImage.Image = Me.m_iImage
    End Sub

    Private Sub pbImage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbImage.Paint
        ' Mono copies the picture box's back buffer to the screen before flushing it; a photo
        ' that fills the box would otherwise not be drawn.
        e.Graphics.Flush()
    End Sub

    Private Sub butExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butExport.Click
        If Me.sfdSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim ifFile As Imaging.ImageFormat

            ' Determine the file format
            Select Case Path.GetExtension(Me.sfdSave.FileName).ToLower()
                ' The typed extension, not the chosen filter, decides the format; any other
                ' extension is refused and nothing is written.
                Case ".jpg", ".jpeg"
                    ifFile = System.Drawing.Imaging.ImageFormat.Jpeg
                Case ".png"
                    ifFile = System.Drawing.Imaging.ImageFormat.Png
                Case ".bmp"
                    ifFile = System.Drawing.Imaging.ImageFormat.Bmp
                Case Else
                    MsgBox("Unknown image file format.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Save Image")
                    Exit Sub
            End Select

            Try
                ' Save the image by copying it into a new bitmap object
                Using bmpImage As New Bitmap(Me.m_iImage.Width, Me.m_iImage.Height, Drawing.Imaging.PixelFormat.Format24bppRgb)
                    Using g As Graphics = Graphics.FromImage(bmpImage)
                        g.DrawImage(Me.m_iImage, 0, 0, Me.m_iImage.Width, Me.m_iImage.Height)
                    End Using
                    bmpImage.Save(Me.sfdSave.FileName, ifFile)
                End Using
            Catch ex As System.Exception
                ' Unsuccessful; tell the user
                MsgBox("Unable to save the image." & vbCrLf & ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Save Image")
            End Try
        End If
    End Sub
#End Region

End Class
