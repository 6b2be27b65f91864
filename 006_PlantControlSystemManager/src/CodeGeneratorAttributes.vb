''' <summary>
''' Marks code written by the code generator: the generator's run (guid and time stamp) and the
''' template the member came from. The marks carry no behaviour.
''' </summary>
<AttributeUsage(AttributeTargets.All, AllowMultiple:=False, Inherited:=False)> _
Friend NotInheritable Class CodeDescriptionAttribute
    Inherits Attribute

    Private ReadOnly m_strDescription As String

    Public Sub New(ByVal strDescription As String)
        m_strDescription = strDescription
    End Sub

    Public ReadOnly Property Description() As String
        Get
            Return m_strDescription
        End Get
    End Property

End Class

<AttributeUsage(AttributeTargets.All, AllowMultiple:=False, Inherited:=False)> _
Friend NotInheritable Class CodeOriginalAttribute
    Inherits Attribute

    Private ReadOnly m_strOriginal As String

    Public Sub New(ByVal strOriginal As String)
        m_strOriginal = strOriginal
    End Sub

    Public ReadOnly Property Original() As String
        Get
            Return m_strOriginal
        End Get
    End Property

End Class
