' Keeps a named profile holding two connection strings, each stored inside its own
' clsConnectionString object, and raises PropertyChanged when ProfileName or either string setter
' changes a value. The string properties read and write through those objects, while Pcs and
' Ralbeto hand out the objects themselves and are left out of XML serialization.
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' Only the string properties are serialized; the Pcs and Ralbeto objects are rebuilt from them.
''' </summary>
<Serializable>
Public Class clsConnectionProfile
	Implements INotifyPropertyChanged

	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	Private m_strProfileName As String = "(default)"
	Public Property ProfileName() As String
		Get
			Return m_strProfileName
		End Get
		Set(value As String)
			' VB string equality treats Nothing and an empty string as equal, so replacing one
			' with the other is skipped and raises no event.
			If value = m_strProfileName Then Exit Property
			m_strProfileName = value
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ProfileName"))
		End Set
	End Property

	''' <summary>
	''' Edits made directly through the Pcs object change this string without raising
	''' PropertyChanged.
	''' </summary>
	Private m_csPcs As New clsConnectionString
	Public Property PcsConnectionString() As String
		Get
			Return m_csPcs.ConnectionString
		End Get
		Set(value As String)
			If value = m_csPcs.ConnectionString Then Exit Property
			m_csPcs.ConnectionString = value
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PcsConnectionString"))
		End Set
	End Property

	Private m_csRalbeto As New clsConnectionString
	Public Property RalbetoConnectionString() As String
		Get
			Return m_csRalbeto.ConnectionString
		End Get
		Set(value As String)
			If value = m_csRalbeto.ConnectionString Then Exit Property
			m_csRalbeto.ConnectionString = value
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("RalbetoConnectionString"))
		End Set
	End Property

	<XmlIgnore> _
	Public ReadOnly Property Pcs() As clsConnectionString
		Get
			Return m_csPcs
		End Get
	End Property

	<XmlIgnore> _
	Public ReadOnly Property Ralbeto() As clsConnectionString
		Get
			Return m_csRalbeto
		End Get
	End Property

	Public Sub New()
	End Sub

	''' <summary>
	''' Going through the property setters keeps the objects in step with the strings; events raised
	''' here reach no handlers yet.
	''' </summary>
	Public Sub New(ByVal strName As String, ByVal strPcs As String, ByVal strRalbeto As String)
		Me.ProfileName = strName
		Me.PcsConnectionString = strPcs
		Me.RalbetoConnectionString = strRalbeto
	End Sub

	Public Overrides Function ToString() As String
		Return ProfileName
	End Function
End Class
