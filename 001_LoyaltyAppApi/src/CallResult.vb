''' <summary>
''' Property names are lowercase so Newtonsoft.Json maps them to the JSON keys. Error is a VB
''' keyword, so it is bracketed.
''' </summary>
Friend Class CallError
    ''' <summary>
    ''' freeform text from the most recent attempt to call the service, likely in the form of a Json object.
    ''' </summary>
    Public Property [error] As String
    ''' <summary>
    ''' the HTTP status of the most recent attempt to call the service.
    ''' </summary>
    Public Property status As String
End Class

''' <summary>
''' errors stays Nothing when the response has no errors key, so check it before iterating.
''' </summary>
Friend Class CallResult
    ''' <summary>
    ''' Did we get a successful HTTP callback from the service?
    ''' </summary>
    Public Property success As Boolean
    ''' <summary>
    ''' Is provided when the service returns a Json object containing an error text.
    ''' </summary>
    Public Property error_code As String
    ''' <summary>
    ''' Is provided when the service returns a Json object containing an error text.  A List of errors to display to the user.
    ''' </summary>
    Public Property errors As List(Of String)
End Class
