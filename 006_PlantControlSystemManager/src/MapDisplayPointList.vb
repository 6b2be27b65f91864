''' <summary>
''' A list of MapDisplayPoint that serialises itself as a JSON array in list order, giving "[]" when
''' it is empty.
''' </summary>
Public Class MapDisplayPointList
    Inherits List(Of MapDisplayPoint)

    Public Function CompileJson() As String
        Dim lstPointJson As List(Of String)

        lstPointJson = New List(Of String)

        For Each mdpThisPoint As MapDisplayPoint In Me
            lstPointJson.Add(mdpThisPoint.CompileJson())
        Next

        Return "[" & String.Join(",", lstPointJson.ToArray()) & "]"
    End Function
End Class
