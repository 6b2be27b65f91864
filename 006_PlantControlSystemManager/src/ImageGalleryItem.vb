''' <summary>
''' Gallery entry holding a key, a caption, a source bitmap and a 96x94 thumbnail made from it.
''' Changing the caption or image asks the owning gallery to redraw; with no gallery set, only the
''' fields change.
''' </summary>
Public Class ImageGalleryItem

#Region "Declarations"

    Protected m_slvParent As ImageGallery
    Protected m_strKey As String
    Protected m_strText As String
    Protected m_bImage As Bitmap
    Protected m_bThumbnail As Bitmap

    'Constants
    Private Const THUMB_WIDTH As Integer = 90
    Private Const THUMB_HEIGHT As Integer = 90

#End Region

#Region "Constructors"

    Public Sub New(ByVal strKey As String, ByVal strText As String, ByVal bImage As Bitmap)
        'Set the key, text, and image.

        m_strKey = strKey
        m_strText = strText
        m_bImage = bImage
        ' The thumbnail is built here and built again by SetParent when the item joins a
        ' collection.
        CreateThumbnail()

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Gets the list to which this item belongs.
    ''' </summary>
    Public ReadOnly Property Parent() As ImageGallery
        Get
            Return m_slvParent
        End Get
    End Property

    ''' <summary>
    ''' Gets the key uniquely identifying this item.
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            Return m_strKey
        End Get
    End Property

    ''' <summary>
    '''  Returns/Sets the text of the item.
    ''' </summary>
    Public Property Text() As String
        Get
            Return m_strText
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and "" as equal, so switching between them
            ' neither stores the new value nor redraws.
            If m_strText <> value Then
                m_strText = value
                Invalidate()
            End If
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return m_bImage
        End Get
        Set(ByVal value As Image)
            ' This is a reference comparison: assigning the same Bitmap again after editing its
            ' pixels does not rebuild the thumbnail.
            If (m_bImage IsNot value) Then
                m_bImage = value
                CreateThumbnail()
                Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Retrieves the thumbnail.
    ''' </summary>
    Protected Friend ReadOnly Property Thumbnail() As Image
        Get
            Return m_bThumbnail
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Sets the parent of this item.
    ''' </summary>
    Protected Friend Sub SetParent(ByVal Parent As ImageGallery)
        ' Passing Nothing detaches the item; the thumbnail is still rebuilt, but no redraw is
        ' requested.
        m_slvParent = Parent
        CreateThumbnail()
        Invalidate()
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Creates the thumbmail
    ''' </summary>
    Private Sub CreateThumbnail()
        'Dispose the current object if there is one
        If (m_bThumbnail IsNot Nothing) Then
            ' Disposal errors are ignored and the field is cleared, so if the rebuild below fails,
            ' Thumbnail returns Nothing rather than a disposed bitmap.
            Try
                m_bThumbnail.Dispose()
            Catch
            End Try
            m_bThumbnail = Nothing
        End If

        'Calculate the new size and set the clipping area so the image can be centered
        Try
            ' With no image the thumbnail stays Nothing.
            If m_bImage IsNot Nothing Then
                ' Scale to fit 90x90 keeping the aspect ratio; smaller images are enlarged.
                ' Example: a 180x90 image gives factor 0.5 and is drawn 90x45 at (3, 24), since
                ' CInt rounds 23.5 to the even 24.
                Dim sngFactor As Single = Math.Min(THUMB_WIDTH / m_bImage.Width, THUMB_HEIGHT / m_bImage.Height)
                Dim intX As Integer = CInt((THUMB_WIDTH - (m_bImage.Width * sngFactor)) / 2 + 3)
                Dim intY As Integer = CInt((THUMB_HEIGHT - (m_bImage.Height * sngFactor)) / 2 + 1)
                Dim intWidth As Integer = CInt(m_bImage.Width * sngFactor)
                Dim intHeight As Integer = CInt(m_bImage.Height * sngFactor)

                ' The 96x94 canvas leaves 3 px left and right, 1 px above and 3 px below the 90x90
                ' area. With offset (1,1) and a 5x5 kernel, DropShadow shades from one pixel left
                ' of and above the picture to two pixels right of and below it, which these
                ' margins hold.
                Using bmpTemp As New Bitmap(THUMB_WIDTH + 6, THUMB_HEIGHT + 4, Imaging.PixelFormat.Format32bppArgb)
                    Using gfx As Graphics = Graphics.FromImage(bmpTemp)
                        'Use the bicubic filter to scale images down, it gets the best results
                        gfx.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                        ' SourceCopy writes the scaled pixels, alpha included, instead of blending
                        ' them onto the transparent canvas.
                        gfx.CompositingMode = Drawing2D.CompositingMode.SourceCopy
                        gfx.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                        gfx.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

                        gfx.DrawImage(m_bImage, intX, intY, intWidth, intHeight)

                        'Call Flush to make sure the image is actually drawn, trying to avoid errors
                        gfx.Flush()
                    End Using

                    'Create drop shadow
                    m_bThumbnail = DropShadow(bmpTemp, New Rectangle(intX, intY, intWidth, intHeight), New Size(1, 1), 0.1F)
                End Using
            End If
        Catch
            'Ignore on failure
        End Try
    End Sub

    ''' <summary>
    ''' Tells the parent to redraw this item
    ''' </summary>
    Private Sub Invalidate()
        ' Without a parent there is nothing to redraw.
        If m_slvParent IsNot Nothing Then
            m_slvParent.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Draws a drop shadow around the specified region.
    ''' </summary>
    Private Function DropShadow(ByVal bmpInput As Bitmap, ByVal rRect As Rectangle, ByVal sDrop As Size, ByVal sngAlpha As Single) As Bitmap
        'Draw the drop shadow
        Dim bmpOutput As Bitmap = New Bitmap(bmpInput.Width, bmpInput.Height, bmpInput.PixelFormat)
        ' Returns a new bitmap of the input's size and format; the input is only read. Pixels
        ' inside rRect are flattened onto white and made opaque. Every other pixel becomes black,
        ' with an alpha taken from the blurred rectangle shifted by sDrop.
        Dim bmOld, bmNew As Imaging.BitmapData
        Dim abytOldData(), abytNewData() As Byte
        Dim x, y As Integer

        'To draw a drop shadow, we need to determine the average alpha of each
        'pixel position based on the position of the rectangle.  For each position,
        'We then set the color to black and the alpha to the average value of
        'the area over which the rectangle will be dragged.

        'For speed reasons, we reduce the size of the actual drop shadow
        'to 5x5, instead of using the drop shadow size here

        Dim sngKernel(,) As Single = CreateGaussianMatrix(5, 2, 2.0F)
        Dim sngValue, sngTotal As Single
        Dim dx As Integer = 0
        Dim dy As Integer

        ' Only the 3x3 quarter of the kernel is summed, about 6.2. A pixel whose whole 5x5
        ' neighbourhood lies in the shifted rectangle collects about 15.8, giving about 2.55, so
        ' with sngAlpha 0.1 the darkest shadow is about 26% opaque.
        For dx = 0 To 2
            For dy = 0 To 2
                sngTotal += sngKernel(dx, dy)
            Next
        Next

        'Create source and destination image data streams
        bmOld =
            bmpInput.LockBits(
                New Rectangle(0, 0, bmpInput.Width, bmpInput.Height),
                Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)

        bmNew =
            bmpOutput.LockBits(
                New Rectangle(0, 0, bmpOutput.Width, bmpOutput.Height),
                Imaging.ImageLockMode.WriteOnly, Imaging.PixelFormat.Format32bppArgb)

        ' Each buffer spans Stride times Height bytes; each pixel is 4 bytes at Stride * y + x *
        ' 4, in B, G, R, A order. The output buffer is never filled from the bitmap, so the loop
        ' must write every pixel.
        ReDim abytOldData(bmOld.Stride * bmOld.Height - 1)
        ReDim abytNewData(bmNew.Stride * bmNew.Height - 1)
        Runtime.InteropServices.Marshal.Copy(bmOld.Scan0, abytOldData, 0, bmOld.Stride * bmOld.Height)

        'Loop to process the new data.
        Dim pxlNew, pxlOld As Pixel32ARGB
        For x = 0 To bmOld.Width - 1
            For y = 0 To bmOld.Height - 1
                pxlOld.Load(abytOldData, bmOld.Stride * y + x * 4)

                If x >= rRect.Left And y >= rRect.Top And x < rRect.Right And y < rRect.Bottom Then
                    ' Composite over white: a pixel with alpha 0.5 and red 0 gets red 0.5, and
                    ' fully transparent parts of the picture turn white.
                    pxlNew.Red = pxlOld.Red * pxlOld.Alpha + (1 - pxlOld.Alpha)
                    pxlNew.Green = pxlOld.Green * pxlOld.Alpha + (1 - pxlOld.Alpha)
                    pxlNew.Blue = pxlOld.Blue * pxlOld.Alpha + (1 - pxlOld.Alpha)
                    pxlNew.Alpha = 1

                Else
                    'Use kernel to calculate new value (Gaussian blur)
                    sngValue = 0

                    'Otherwise, paint the drop shadow
                    For dx = -2 To 2
                        For dy = -2 To 2
                            ' Add the kernel weight for each neighbour that, shifted back by
                            ' sDrop, falls inside rRect.
                            If x + dx - sDrop.Width >= rRect.Left And y + dy - sDrop.Height >= rRect.Top And
                                    x + dx - sDrop.Width < rRect.Right And y + dy - sDrop.Height < rRect.Bottom Then
                                sngValue += sngKernel(dx + 2, dy + 2)
                            End If
                        Next
                    Next

                    sngValue /= sngTotal

                    pxlNew.Red = 0
                    pxlNew.Green = 0
                    pxlNew.Blue = 0
                    pxlNew.Alpha = sngValue * sngAlpha
                End If

                pxlNew.Save(abytNewData, bmNew.Stride * y + x * 4)
            Next
        Next

        'Copy the data from the byte array into the bitmap
        Runtime.InteropServices.Marshal.Copy(abytNewData, 0, bmNew.Scan0, abytNewData.Length)
        bmpInput.UnlockBits(bmOld)
        bmpOutput.UnlockBits(bmNew)
        Return bmpOutput

    End Function

    ''' <summary>
    ''' Creates a Gaussian blur.
    ''' </summary>
    ''' <param name="intSize">The number of values in the array.</param>
    ''' <param name="intCenter">The center of the array</param>
    ''' <param name="sngSpread">The relative spreaad of the array.</param>
    Private Function CreateGaussianMatrix(ByVal intSize As Integer, ByVal intCenter As Integer,
                                          Optional ByVal sngSpread As Single = 1.0F) As Single(,)
        'Define the kernel
        Dim sngValue(intSize - 1, intSize - 1) As Single
        ' The matrix is not normalized: the centre weight is 1, and with size 5, centre 2 and
        ' spread 2, a corner gets exp(-1), about 0.37.
        For x As Integer = 0 To intSize - 1
            For y As Integer = 0 To intSize - 1
                sngValue(x, y) =
                    CSng(
                        Math.Exp(-(Math.Pow(x - intCenter, 2) / (2 * Math.Pow(sngSpread, 2)) +
                        Math.Pow(y - intCenter, 2) / (2 * Math.Pow(sngSpread, 2)))))
            Next y
        Next x

        Return sngValue
    End Function

#End Region

#Region "Pixel32ARGB structure"

    ''' <summary>
    ''' Channels are held as Singles in 0..1. Load and Save use explicit byte offsets, so the field
    ''' order does not set the memory layout.
    ''' </summary>
    Private Structure Pixel32ARGB
        Public Blue As Single
        Public Green As Single
        Public Red As Single
        Public Alpha As Single

#Region "Public methods"
        Public Sub Load(ByVal abytData() As Byte, ByVal intOffset As Integer)
            Blue = CSng(abytData(intOffset) / 255)
            Green = CSng(abytData(intOffset + 1) / 255)
            Red = CSng(abytData(intOffset + 2) / 255)
            Alpha = CSng(abytData(intOffset + 3) / 255)
        End Sub

        Public Sub Save(ByVal abytData() As Byte, ByVal intOffset As Integer)
            ' Values are clamped to 0..255 because CByte throws on out-of-range values; CByte also
            ' rounds to nearest, ties to even.
            abytData(intOffset) = CByte(Math.Min(Math.Max(Blue * 255, 0), 255))
            abytData(intOffset + 1) = CByte(Math.Min(Math.Max(Green * 255, 0), 255))
            abytData(intOffset + 2) = CByte(Math.Min(Math.Max(Red * 255, 0), 255))
            abytData(intOffset + 3) = CByte(Math.Min(Math.Max(Alpha * 255, 0), 255))
        End Sub
#End Region

    End Structure

#End Region

End Class
