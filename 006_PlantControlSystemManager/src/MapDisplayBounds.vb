''' <summary>
''' Tracks the minimum and maximum display coordinates over MapDisplayPoints and writes them out as
''' JSON. Unlike MapBounds, it starts with two empty points and relies on their LatitudeSet and
''' LongitudeSet flags. Each coordinate is taken from the first point that has it set, and only
''' after that is it compared.
''' </summary>
Public Class MapDisplayBounds
    Private m_mdpMinBound As MapDisplayPoint
    Private m_mdpMaxBound As MapDisplayPoint

    Public ReadOnly Property MinBound() As MapDisplayPoint
        Get
            Return m_mdpMinBound
        End Get
    End Property
    Public ReadOnly Property MaxBound() As MapDisplayPoint
        Get
            Return m_mdpMaxBound
        End Get
    End Property

    Public Sub New()
        m_mdpMinBound = New MapDisplayPoint
        m_mdpMaxBound = New MapDisplayPoint
    End Sub

    ''' <summary>
    ''' The four tests are independent, so one point can widen the minimum latitude and the maximum
    ''' longitude in the same call; a tie leaves the bound unchanged.
    ''' </summary>
    Public Sub Extend(ByVal mdpPoint As MapDisplayPoint)
        If (((mdpPoint.LatitudeSet = True) AndAlso (m_mdpMinBound.LatitudeSet = False)) _
                OrElse (mdpPoint.Latitude < m_mdpMinBound.Latitude)) Then
            m_mdpMinBound.Latitude = mdpPoint.Latitude
        End If
        If (((mdpPoint.LongitudeSet = True) AndAlso (m_mdpMinBound.LongitudeSet = False)) _
                OrElse (mdpPoint.Longitude < m_mdpMinBound.Longitude)) Then
            m_mdpMinBound.Longitude = mdpPoint.Longitude
        End If

        If (((mdpPoint.LatitudeSet = True) AndAlso (m_mdpMaxBound.LatitudeSet = False)) _
                OrElse (mdpPoint.Latitude > m_mdpMaxBound.Latitude)) Then
            m_mdpMaxBound.Latitude = mdpPoint.Latitude
        End If
        If (((mdpPoint.LongitudeSet = True) AndAlso (m_mdpMaxBound.LongitudeSet = False)) _
                OrElse (mdpPoint.Longitude > m_mdpMaxBound.Longitude)) Then
            m_mdpMaxBound.Longitude = mdpPoint.Longitude
        End If
    End Sub

    ''' <summary>
    ''' Produces an object with max written before min, each rendered by
    ''' MapDisplayPoint.CompileJson.
    ''' </summary>
    Public Function CompileJson() As String
        Return "{" &
                """max"":" & m_mdpMaxBound.CompileJson & "," &
                 """min"":" & m_mdpMinBound.CompileJson &
            "}"
    End Function
End Class
