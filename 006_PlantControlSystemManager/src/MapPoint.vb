''' <summary>
''' A plain latitude and longitude pair held as Decimal, set through the constructor and readable or
''' writable afterwards. Unlike MapDisplayPoint, it has no JSON output of its own.
''' </summary>
Public Class MapPoint
    Private _Latitude As Decimal
    Private _Longitude As Decimal
    Public Property Latitude() As Decimal
        Get
            Return _Latitude
        End Get
        Set(value As Decimal)
            _Latitude = value
        End Set
    End Property
    Public Property Longitude() As Decimal
        Get
            Return _Longitude
        End Get
        Set(value As Decimal)
            _Longitude = value
        End Set
    End Property

    Public Sub New(decLatitude As Decimal, decLongitude As Decimal)
        Latitude = decLatitude
        Longitude = decLongitude
    End Sub
End Class
