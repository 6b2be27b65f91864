''' <summary>
''' Attribute that carries a configuration name and an optional description. Both are set only by a
''' constructor and are exposed read-only. The one-argument constructor sets the description to an
''' empty string rather than leaving it Nothing.
''' </summary>
Public Class ConfigEntryAttribute
    Inherits Attribute

#Region "Member Variables"
    Private _ConfigName As String
    Private _ConfigDescription As String
#End Region

#Region "Accessors"
    Public ReadOnly Property ConfigName() As String
        Get
            Return _ConfigName
        End Get
    End Property
    Public ReadOnly Property ConfigDescription() As String
        Get
            Return _ConfigDescription
        End Get
    End Property
#End Region

    Public Sub New(ByVal strConfigName As String)
        _ConfigName = strConfigName
        _ConfigDescription = String.Empty
    End Sub
    Public Sub New(ByVal strConfigName As String, ByVal strConfigDescription As String)
        _ConfigName = strConfigName
        _ConfigDescription = strConfigDescription
    End Sub

End Class
