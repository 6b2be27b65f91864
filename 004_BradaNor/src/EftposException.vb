''' <summary>
''' Exception type for EFTPOS failures. The message constructors are Friend, so only this assembly
''' raises it, while the public serialization constructor allows deserialization.
''' </summary>
Public Class EftposException
    Inherits Exception

    Friend Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Friend Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

End Class
