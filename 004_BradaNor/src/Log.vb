''' <summary>
''' Holds shared logging helpers; Null substitutes the literal text &lt;NULL&gt; when given Nothing
''' and otherwise returns the input.
''' </summary>
Public Class Log

    Public Shared Sub Write(ByVal strModule As String, ByVal strText As String)
    End Sub

    Public Shared Function [Null](ByVal strText As String) As String
        If strText Is Nothing Then
            Return "<NULL>"
        Else
            Return strText
        End If
    End Function

End Class
