''' <summary>
''' Request and response shapes for merchant sessions. The delete request carries only an
''' authentication token, the create request wraps a staff object, and the response nests a single
''' resource record describing the staff member and store.
''' </summary>
Friend Class MerchantDeleteSessionsRequest
    Public Property authentication_token As String
End Class

Friend Class MerchantSessionsRequest
    Public Property staff As MerchantSessionsStaffRequest
End Class

Friend Class MerchantSessionsResourceResponse
    Public Property id As Integer
    Public Property username As String
    Public Property email As String
    Public Property created_at As DateTime
    Public Property updated_at As DateTime
    Public Property store_id As Integer
    Public Property lock_reason As String
    Public Property security_method As Integer
    Public Property security_method_failed_attempts As Integer
    Public Property phone_number As String
    Public Property store_balance As Decimal
    Public Property phone_number_normalized As String
    Public Property idle_logout_time As Integer
    Public Property device_uid As String
    Public Property store_published As Boolean
    ''' <summary>
    ''' The session's authentication token; the delete and order request classes carry a field of
    ''' the same name.
    ''' </summary>
    Public Property authentication_token As String
    Public Property is_activated As Boolean
    Public Property latest_tac_accepted As Boolean
    Public Property store_multiplier As Decimal
End Class

Friend Class MerchantSessionsResponse
    Public Property resource As MerchantSessionsResourceResponse
End Class
