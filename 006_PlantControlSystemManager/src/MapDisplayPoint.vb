''' <summary>
''' Stores one latitude and longitude pair and records separately whether each coordinate has been
''' assigned, since a Double alone cannot tell an unset value from zero.
''' </summary>
Public Class MapDisplayPoint
    Private m_dblLatitude As Double
    Private m_dblLongitude As Double
    Private m_blnLatitudeSet As Boolean
    Private m_blnLongitudeSet As Boolean

    Public Property Latitude() As Double
        Get
            Return Me.m_dblLatitude
        End Get
        Set(value As Double)
            Me.m_dblLatitude = value
            Me.m_blnLatitudeSet = True
        End Set
    End Property

    Public Property Longitude() As Double
        Get
            Return Me.m_dblLongitude
        End Get
        Set(value As Double)
            Me.m_dblLongitude = value
            Me.m_blnLongitudeSet = True
        End Set
    End Property

    Public ReadOnly Property LatitudeSet() As Boolean
        Get
            Return Me.m_blnLatitudeSet
        End Get
    End Property

    Public ReadOnly Property LongitudeSet() As Boolean
        Get
            Return Me.m_blnLongitudeSet
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Sub New(dblLatitude As Double, dblLongitude As Double)
        Me.m_dblLatitude = dblLatitude
        Me.m_blnLatitudeSet = True
        Me.m_dblLongitude = dblLongitude
        Me.m_blnLongitudeSet = True
    End Sub

    ''' <summary>
    ''' Writes longitude before latitude in the invariant culture, so 12.5 stays "12.5" even where
    ''' the locale uses a decimal comma. The Set flags are not checked, so an unset coordinate is
    ''' written as 0.
    ''' </summary>
    Public Function CompileJson() As String
        Return "{""lon"":" & Me.m_dblLongitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",""lat"":" & Me.m_dblLatitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & "}"
    End Function
End Class
