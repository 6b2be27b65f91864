''' <summary>
''' Values shared with the receipt stylesheets, which pass them as plain numbers.
''' </summary>
Public NotInheritable Class Enums

    ''' <summary>
    ''' Alignment of a field for clsXsltTextExtensions.FixAlignText; the numbers follow
    ''' System.Windows.Forms.HorizontalAlignment.
    ''' </summary>
    Public Enum TextAlignment As Integer
        Left = 0
        Right = 1
        Centre = 2
    End Enum

End Class
