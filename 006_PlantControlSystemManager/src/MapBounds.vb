''' <summary>
''' Keeps the smallest and largest latitude and longitude seen across MapPoints, as a box given by
''' Min and Max. DataValid stays False and Min and Max stay unset until the first Extend call, which
''' seeds both corners from that point. Later calls widen each coordinate independently. Extending
''' with (10, 20) and then (5, 30) gives Min (5, 20) and Max (10, 30).
''' </summary>
Public Class MapBounds
    Private m_blnDataValid As Boolean
    Private m_mpMin As MapPoint
    Private m_mpMax As MapPoint

    Public ReadOnly Property DataValid() As Boolean
        Get
            Return m_blnDataValid
        End Get
    End Property
    Public ReadOnly Property Min() As MapPoint
        Get
            Return m_mpMin
        End Get
    End Property
    Public ReadOnly Property Max() As MapPoint
        Get
            Return m_mpMax
        End Get
    End Property

    Public Sub Extend(ByVal mpPoint As MapPoint)
        If (m_blnDataValid = True) Then
            If (mpPoint.Latitude < m_mpMin.Latitude) Then
                m_mpMin.Latitude = mpPoint.Latitude
            End If
            If (mpPoint.Longitude < m_mpMin.Longitude) Then
                m_mpMin.Longitude = mpPoint.Longitude
            End If

            If (mpPoint.Latitude > m_mpMax.Latitude) Then
                m_mpMax.Latitude = mpPoint.Latitude
            End If
            If (mpPoint.Longitude > m_mpMax.Longitude) Then
                m_mpMax.Longitude = mpPoint.Longitude
            End If
        Else
            ' Fresh points are built instead of storing mpPoint, so later widening never changes
            ' the caller's point.
            m_mpMin = New MapPoint(mpPoint.Latitude, mpPoint.Longitude)
            m_mpMax = New MapPoint(mpPoint.Latitude, mpPoint.Longitude)
            m_blnDataValid = True
        End If
    End Sub
    Public Sub Extend(ByVal lstPoints As List(Of MapPoint))
        For Each mpPoint As MapPoint In lstPoints
            Me.Extend(mpPoint)
        Next
    End Sub
End Class
