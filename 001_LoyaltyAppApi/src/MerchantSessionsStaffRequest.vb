''' <summary>
''' Holds device identity and staff login credentials as string properties for a staff session
''' request.
''' </summary>
Friend Class MerchantSessionsStaffRequest

#Region "Objects"

    Public Property device_os As String
    Public Property device_token As String
    Public Property device_uid As String
    Public Property email As String
    Public Property password As String

#End Region

End Class
