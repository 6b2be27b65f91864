''' <summary>
''' Holds one device's map trace: an ordered list of points for the line, a separate list of
''' markers, a title, a colour and two last-seen strings. CompileJson writes all of these as one
''' JSON object, handing the point arrays to MapDisplayPointList and escaping text and colour
''' through its private helpers.
''' </summary>
Public Class MapDisplayPath
    Private m_lstPoints As MapDisplayPointList
    Private m_lstMarkers As MapDisplayPointList
    Private m_strTitle As String
    Private m_cColor As Color
    Private m_strLastSeen As String
    Private m_strLastSeenFuzzy As String

    Public ReadOnly Property Points() As MapDisplayPointList
        Get
            Return Me.m_lstPoints
        End Get
    End Property

    Public ReadOnly Property Markers() As MapDisplayPointList
        Get
            Return Me.m_lstMarkers
        End Get
    End Property

    Public Property Title() As String
        Get
            Return Me.m_strTitle
        End Get
        Set(value As String)
            Me.m_strTitle = value
        End Set
    End Property

    Public Property Color() As Color
        Get
            Return Me.m_cColor
        End Get
        Set(value As Color)
            Me.m_cColor = value
        End Set
    End Property

    Public Property LastSeen() As String
        Get
            Return Me.m_strLastSeen
        End Get
        Set(value As String)
            Me.m_strLastSeen = value
        End Set
    End Property

    Public Property LastSeenFuzzy() As String
        Get
            Return Me.m_strLastSeenFuzzy
        End Get
        Set(value As String)
            Me.m_strLastSeenFuzzy = value
        End Set
    End Property

    ''' <summary>
    ''' Both lists are created here and never replaced, so Points and Markers are never Nothing, and
    ''' callers fill them in place through the read-only properties.
    ''' </summary>
    Public Sub New()
        Me.m_lstPoints = New MapDisplayPointList
        Me.m_lstMarkers = New MapDisplayPointList
    End Sub

    Public Sub New(strTitle As String, cColor As Color)
        ' Chains to the parameterless constructor, so the lists exist before the title and colour
        ' are set.
        Me.New()

        Me.m_strTitle = strTitle
        Me.m_cColor = cColor
    End Sub

    Public Function CompileJson() As String
        Dim lstFields As List(Of String)

        lstFields = New List(Of String)
        lstFields.Add("""points"":" & Me.m_lstPoints.CompileJson())
        lstFields.Add("""markers"":" & Me.m_lstMarkers.CompileJson())
        lstFields.Add("""title"":" & StringToJson(Me.m_strTitle))
        lstFields.Add("""color"":" & ColorToJson(Me.m_cColor))
        lstFields.Add("""lastSeen"":" & StringToJson(Me.m_strLastSeen))
        lstFields.Add("""lastSeenFuzzy"":" & StringToJson(Me.m_strLastSeenFuzzy))

        Return "{" & String.Join(",", lstFields.ToArray()) & "}"
    End Function

    Private Function StringToJson(strValue As String) As String
        Return """" & strValue.Replace("\", "\\").Replace("/", "\/").Replace(vbBack, "\b").Replace(vbFormFeed, "\f").Replace(vbLf, "\n").Replace(vbCr, "\r").Replace(vbTab, "\t").Replace(vbVerticalTab, "\u000b").Replace("'", "\u0027").Replace("""", "\""") & """"
    End Function

    Private Function ColorToJson(cColor As Color) As String
        ' Each channel is written as two uppercase hex digits, so red 255, green 0 and blue 128
        ' give "#FF0080"; alpha is dropped.
        Return """#" & Color.R.ToString("X2") & Color.G.ToString("X2") & Color.B.ToString("X2") & """"
    End Function
End Class
