''' <summary>
''' Holds connection profiles in list order and looks them up by ProfileName. GetProfile returns the
''' first exact match and throws KeyNotFoundException if there is none, and GetProfileNames copies
''' the names in order, duplicates included.
''' </summary>
<Serializable> _
Public Class clsConnectionProfileCollection
	Inherits List(Of clsConnectionProfile)
	Public Sub New()
	End Sub

	Public Sub New(ByVal ParamArray acpProfiles As clsConnectionProfile())
		Me.AddRange(acpProfiles)
	End Sub

	Public Function GetProfile(ByVal strName As String) As clsConnectionProfile
		For Each cpProfile In Me
			If cpProfile.ProfileName = strName Then Return cpProfile
		Next

		Throw New KeyNotFoundException("Profile name not found.")
	End Function

	Public Function GetProfileNames() As List(Of String)
		Dim aNames As New List(Of String)
		For Each cpProfile In Me
			aNames.Add(cpProfile.ProfileName)
		Next
		Return aNames
	End Function
End Class
