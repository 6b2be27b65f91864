Module modHelpers

    Public Enum WeightUnit
        Gram = 1
        Kilogram = 2
        Ounce = 3
        Pound = 4
    End Enum

    Public Function AppPath() As String
        ' Folder of the executing assembly.
        Return System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

#Region "Images"

    ' Converts a byte array to a Bitmap file
    Public Function GetBitmapFromByteArray(ByVal abytImage As Byte()) As Bitmap

        Dim bmpOutput As Bitmap = Nothing

        ' Returns Nothing instead of throwing when the bytes are not a readable image. The stream
        ' is left open, as the bitmap reads from it for as long as it lives.
        Try
            Dim msImageStream As New System.IO.MemoryStream(abytImage)
            bmpOutput = New Bitmap(msImageStream)
        Catch er As Exception

        End Try

        Return bmpOutput

    End Function

    ' Converts a Bitmap to a byte array
    Public Function GetByteArrayFromBitmap(ByVal bmpImage As Bitmap) As Byte()
        Return GetByteArrayFromBitmap(bmpImage, Imaging.ImageFormat.Png)
    End Function

    Public Function GetByteArrayFromBitmap(ByVal bmpImage As Bitmap, ByVal ifFormat As Imaging.ImageFormat) As Byte()

        Dim abytOutput As Byte() = Nothing

        Try
            Using msImageStream As New System.IO.MemoryStream()
                bmpImage.Save(msImageStream, ifFormat)
                abytOutput = msImageStream.GetBuffer
            End Using
        Catch er As Exception
        End Try

        Return abytOutput

    End Function

    ' Removes alpha channel from bitmap
    Public Function RemoveBitmapAlpha(ByVal bImage As Bitmap, ByVal cBackColor As Color) As Bitmap

        ' 24bpp has no alpha, so transparent pixels end up as the cleared back color.
        Dim Output As Bitmap = New Bitmap(bImage.Width, bImage.Height, Imaging.PixelFormat.Format24bppRgb)

        Using g As Graphics = Graphics.FromImage(Output)
            g.Clear(cBackColor)
            g.DrawImage(bImage, New Point(0, 0))
        End Using

        Return Output

    End Function

    ' Resizes bitmap to largest size that maintains it's original aspect ration, and makes bitmap fit in new size.
    Public Function ResizeBitmapFixAspectRatio(ByVal iInput As Bitmap, ByVal sOutputSize As Size, ByVal pfFormat As Imaging.PixelFormat) As Bitmap

        ' VB "/" divides as floating point, so the ratio is not truncated. Example: 200x100 into
        ' 100x100 gives ratio 0.5, drawn 100x50 at (0, 25).
        Dim fRatio As Single = Math.Min(sOutputSize.Width / iInput.Width, sOutputSize.Height / iInput.Height)
        Dim iX As Integer = (sOutputSize.Width - iInput.Width * fRatio) / 2
        Dim iY As Integer = (sOutputSize.Height - iInput.Height * fRatio) / 2
        Dim iWidth As Integer = iInput.Width * fRatio
        Dim iHeight As Integer = iInput.Height * fRatio

        Dim oOutput As Bitmap = New Bitmap(sOutputSize.Width, sOutputSize.Height, pfFormat)
        Using g As Graphics = Graphics.FromImage(oOutput)

            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.CompositingMode = Drawing2D.CompositingMode.SourceOver
            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

            g.DrawImage(iInput, iX, iY, iWidth, iHeight)
            g.Flush()

        End Using

        Return oOutput

    End Function

    ' Resizes bitmap to largest size that maintains it's original aspect ration, and makes bitmap fit in new size.
    Public Function ResizeBitmapFixAspectRatio(ByVal iInput As Bitmap, ByVal sOutputSize As Size, ByVal pfFormat As Imaging.PixelFormat, ByVal cBackgroundColor As Color) As Bitmap

        Dim fRatio As Single = Math.Min(sOutputSize.Width / iInput.Width, sOutputSize.Height / iInput.Height)
        Dim iX As Integer = (sOutputSize.Width - iInput.Width * fRatio) / 2
        Dim iY As Integer = (sOutputSize.Height - iInput.Height * fRatio) / 2
        Dim iWidth As Integer = iInput.Width * fRatio
        Dim iHeight As Integer = iInput.Height * fRatio

        Dim oOutput As Bitmap = New Bitmap(sOutputSize.Width, sOutputSize.Height, pfFormat)
        Using g As Graphics = Graphics.FromImage(oOutput)

            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.CompositingMode = Drawing2D.CompositingMode.SourceOver
            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

            ' Cleared first so the letterbox bands take this color.
            g.Clear(cBackgroundColor)
            g.DrawImage(iInput, iX, iY, iWidth, iHeight)
            g.Flush()

        End Using

        Return oOutput

    End Function

    Public Function CreateCrystalReportsSignatureBitmap(ByVal abytBitmapIn As Byte()) As Byte()

        Dim abytOutput As Byte() = Nothing

        ' A Nothing input returns Nothing.
        If abytBitmapIn IsNot Nothing Then
            Dim bmpInput As Bitmap = GetBitmapFromByteArray(abytBitmapIn)
            Dim bmpOutTemp As Bitmap = New Bitmap(bmpInput.Width, bmpInput.Height, Imaging.PixelFormat.Format24bppRgb)

            Using g As Graphics = Graphics.FromImage(bmpOutTemp)
                ' Fill background color same as the crystal report
                Using pl As New Pen(Color.FromArgb(-8355712)) ' RGB(128,128,128)
                    g.Clear(Color.FromArgb(-986896))
                    ' Line at three quarters of the height, e.g. y = 75 for a 100 pixel image; the
                    ' image is drawn after it, so signature strokes lie over the line.
                    g.DrawLine(pl, 0, CSng(bmpInput.Height / 4 * 3), bmpInput.Width, CSng(bmpInput.Height / 4 * 3))
                    g.DrawImage(bmpInput, 0, 0)
                End Using
            End Using

            abytOutput = GetByteArrayFromBitmap(bmpOutTemp)
        End If

        Return abytOutput

    End Function
#End Region

#Region "Rounding"

    ' Round a whole number to the nearest whole cent
    Public Function RoundMoneyToWholeCents(ByVal decInput As Decimal) As Decimal

        ' Ties go to the even cent: 2.345 gives 2.34, 2.355 gives 2.36.
        Return Math.Round(decInput, 2, MidpointRounding.ToEven)

    End Function

    ' Round a whole number to the nearest 5 cents
    Public Function RoundMoneyToFiveCents(ByVal decInput As Decimal) As Decimal

        ' Doubling, rounding to tenths and halving lands on multiples of 0.05. Example: 1.23 to
        ' 2.46 to 2.5 to 1.25.
        Return (Math.Round(decInput * 2, 1) / 2)

    End Function

    ''' <summary>
    ''' Example: 1.3 with precision 0.25 gives 1.3 * 4 = 5.2, rounded to 5, then 5 / 4 = 1.25. A
    ''' precision of zero throws DivideByZeroException.
    ''' </summary>
    Public Function RoundToPrecision(ByVal decInput As Decimal, ByVal decPrecision As Decimal) As Decimal

        ' decPrecision = 0.5 means round to nearest half, decPrecision = 0.25 means round to nearest quarter

        Return (Math.Round(decInput * (1 / decPrecision)) / (1 / decPrecision))

    End Function

#End Region

#Region "Units of Mass"
    Public Function ConvertKilosToUnits(ByVal decKilos As Decimal, ByVal units As WeightUnit) As Object

        ConvertKilosToUnits = decKilos

        Select Case units
            Case WeightUnit.Gram
                Return decKilos * 1000
            Case WeightUnit.Kilogram
                Return decKilos
            Case WeightUnit.Ounce
                Return decKilos / 0.028349523125D
            Case WeightUnit.Pound
                Return decKilos / 0.45359237D
        End Select

    End Function
#End Region

    Public Function DefaultIfNull(ByVal objValue As Object, ByVal objDefault As Object) As Object

        ' Both Nothing and DBNull.Value count as missing.
        If objValue Is Nothing OrElse TypeOf (objValue) Is DBNull Then

            Return objDefault

        Else

            Return objValue

        End If

    End Function


    <DebuggerStepThrough()>
    Public Function CreateSqlParameter(ByVal name As String, ByVal type As SqlDbType, ByVal value As Object) As SqlClient.SqlParameter

        Dim s As New SqlClient.SqlParameter(name, type)

        s.Value = value

        Return s

    End Function

    ''' <summary>
    ''' A sort expression: one or more columns, each a name or [bracketed name], optionally qualified
    ''' (t.a), with ASC or DESC, separated by commas. Nothing else passes, so the text can go into an
    ''' ORDER BY clause.
    ''' </summary>
    Public Const SortListPattern As String = "(?i)^\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*\s*$"

    ''' <summary>
    ''' As <see cref="SortListPattern"/>, or text that is empty or only white space.
    ''' </summary>
    Public Const SortListOrBlankPattern As String = "(?i)^\s*(?:(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$"

    ''' <summary>
    ''' The ORDER BY term for a checked sort expression: the expression itself, or (SELECT NULL), which
    ''' leaves the rows unsorted, when it is Nothing, empty or white space.
    ''' </summary>
    Public Function OrderByTerm(ByVal strOrderBy As String) As String

        Return If(String.IsNullOrWhiteSpace(strOrderBy), "(SELECT NULL)", strOrderBy)

    End Function

    ''' <summary>
    ''' The text with [, % and _ each put in brackets, so that a LIKE pattern built from it matches
    ''' them as themselves, not as wildcards.
    ''' </summary>
    Public Function EscapeLikeWildcards(ByVal strText As String) As String

        Return strText.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]")

    End Function

    <DebuggerStepThrough()>
    Public Function GetReportFile(ByVal strReportFile As String) As String

        ' Reports are looked up in a "Reports" folder beside the executable.
        Return IO.Path.Combine(IO.Path.Combine(New IO.FileInfo(Application.ExecutablePath).Directory.FullName, "Reports"), strReportFile)

    End Function

End Module
