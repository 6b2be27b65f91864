' Keeps a SQL Server connection string and its five parts (server, integrated security flag, user
' name, password, database) in step, raising PropertyChanged for each value that actually changes.
' Setting ConnectionString parses the text with SqlConnectionStringBuilder and copies the parts
' into the fields. Setting any part rebuilds the whole string from all five current parts through
' SaveConnectionString. Only ConnectionString is written by XmlSerializer, since the parts carry
' XmlIgnore, so on deserialization its setter re-derives every part. IntegratedSecurityInteger
' exposes the same flag as an integer.
Option Strict On
Option Explicit On

Imports System.Xml.Serialization
Imports System.Data.SqlClient

<Serializable()> Public Class clsConnectionString
    Implements System.ComponentModel.INotifyPropertyChanged
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    'Private Variables
    Private m_strConnectionString As String = ""
    Private m_strServer As String = ""
    Private m_blnIntegratedSecurity As Boolean = False
    Private m_strUsername As String = ""
    Private m_strPassword As String = ""
    Private m_strDataStore As String = ""
    Private m_intTimeout As Integer = 15    'The EntitiesOffline mght not support this field

    'Public Properties
    Public Property ConnectionString() As String
        Get
            Return m_strConnectionString
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and "" as equal, so assigning Nothing to an
            ' empty instance raises no event. LoadConnectionString runs before the field is
            ' stored, so text the builder rejects throws and the stored string stays unchanged.
            ' The stored value is the caller's text, not the builder's reformatted version.
            If value <> m_strConnectionString Then
                'Load new parameters
                LoadConnectionString(value)
                'Save
                m_strConnectionString = value
                'Raise Event
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("ConnectionString"))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each part setter hands its new value straight to SaveConnectionString with the other current
    ''' fields, so the ConnectionString event fires before this field is updated; a handler on that
    ''' event that reads Server still sees the old value.
    ''' </summary>
    <XmlIgnore()> Public Property Server() As String
        Get
            Return m_strServer
        End Get
        Set(ByVal value As String)
            If value <> m_strServer Then
                'Save - which in turn updates ConnectionString and raises the PropertyChanged Event
                SaveConnectionString(value, m_blnIntegratedSecurity, m_strUsername, m_strPassword, m_strDataStore)
                'Save
                m_strServer = value
                'Raise Event
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Server"))
            End If
        End Set
    End Property
    <XmlIgnore()> Public Property IntegratedSecurity() As Boolean
        Get
            Return m_blnIntegratedSecurity
        End Get
        Set(ByVal value As Boolean)
            If value <> m_blnIntegratedSecurity Then
                'Save - which in turn updates ConnectionString and raises the PropertyChanged Event
                SaveConnectionString(m_strServer, value, m_strUsername, m_strPassword, m_strDataStore)
                'Save
                m_blnIntegratedSecurity = value
                'Raise Events
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IntegratedSecurity"))
                ' Both names are raised because IntegratedSecurityInteger is computed from the
                ' same field.
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IntegratedSecurityInteger"))
            End If
        End Set
    End Property
    <XmlIgnore()> Public Property IntegratedSecurityInteger() As Integer
        Get
            ' The mapping is inverted: True gives 0 and False gives 1.
            If m_blnIntegratedSecurity = True Then
                Return 0
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Integer)
            Dim blnIntegratedSecurity As Boolean
            ' Only 1 selects a SQL login; 0 and every other value, e.g. 2 or -1, select integrated
            ' security, so setting 2 reads back as 0.
            Select Case value
                Case 0
                    blnIntegratedSecurity = True
                Case 1
                    blnIntegratedSecurity = False
                Case Else
                    blnIntegratedSecurity = True
            End Select
            If blnIntegratedSecurity <> m_blnIntegratedSecurity Then
                'Save - which in turn updates ConnectionString and raises the PropertyChanged Event
                SaveConnectionString(m_strServer, blnIntegratedSecurity, m_strUsername, m_strPassword, m_strDataStore)
                'Save
                m_blnIntegratedSecurity = blnIntegratedSecurity
                'Raise Events
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IntegratedSecurity"))
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IntegratedSecurityInteger"))
            End If
        End Set
    End Property
    <XmlIgnore()> Public Property Username() As String
        Get
            Return m_strUsername
        End Get
        Set(ByVal value As String)
            If value <> m_strUsername Then
                'Save - which in turn updates ConnectionString and raises the PropertyChanged Event
                SaveConnectionString(m_strServer, m_blnIntegratedSecurity, value, m_strPassword, m_strDataStore)
                'Save
                m_strUsername = value
                'Raise Event
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Username"))
            End If
        End Set
    End Property
    <XmlIgnore()> Public Property Password() As String
        Get
            Return m_strPassword
        End Get
        Set(ByVal value As String)
            If value <> m_strPassword Then
                'Save - which in turn updates ConnectionString and raises the PropertyChanged Event
                SaveConnectionString(m_strServer, m_blnIntegratedSecurity, m_strUsername, value, m_strDataStore)
                'Save
                m_strPassword = value
                'Raise Event
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Password"))
            End If
        End Set
    End Property
    <XmlIgnore()> Public Property DataStore() As String
        Get
            Return m_strDataStore
        End Get
        Set(ByVal value As String)
            If value <> m_strDataStore Then
                'Save - which in turn updates ConnectionString and raises the PropertyChanged Event
                SaveConnectionString(m_strServer, m_blnIntegratedSecurity, m_strUsername, m_strPassword, value)
                'Save
                m_strDataStore = value
                'Raise Event
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("DataStore"))
            End If
        End Set
    End Property

    'Constructors
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Goes through the property setter so the parts are parsed and events raised; passing "" or
    ''' Nothing leaves every field at its default.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        Me.ConnectionString = strConnectionString
    End Sub

    'Private Methods
    Private Sub LoadConnectionString(ByVal strConnectionString As String)
        'Load properties from settings
        Dim SqlBuilder As New SqlConnectionStringBuilder
        ' Parsing happens here, before any field is touched, so a malformed string throws without
        ' leaving the parts half updated.
        SqlBuilder.ConnectionString = strConnectionString
        ' A keyword missing from the string yields the builder's default of "" or False, which
        ' clears the matching field. Each part is compared separately, so a string differing only
        ' in its password raises only Password here.
        If SqlBuilder.DataSource <> m_strServer Then
            m_strServer = SqlBuilder.DataSource
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Server"))
        End If
        If SqlBuilder.IntegratedSecurity <> m_blnIntegratedSecurity Then
            m_blnIntegratedSecurity = SqlBuilder.IntegratedSecurity
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IntegratedSecurity"))
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("IntegratedSecurityInteger"))
        End If
        If SqlBuilder.UserID <> m_strUsername Then
            m_strUsername = SqlBuilder.UserID
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Username"))
        End If
        If SqlBuilder.Password <> m_strPassword Then
            m_strPassword = SqlBuilder.Password
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Password"))
        End If
        If SqlBuilder.InitialCatalog <> m_strDataStore Then
            m_strDataStore = SqlBuilder.InitialCatalog
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("DataStore"))
        End If
        'Timeout ConnectTimeout isnt saved or loaded by this class
    End Sub
    ''' <summary>
    ''' Starts from a fresh builder rather than the stored text, so any keyword outside these five,
    ''' such as a pooling or encryption option set through ConnectionString, is dropped the first
    ''' time any part changes.
    ''' </summary>
    Private Sub SaveConnectionString(ByVal strServer As String, ByVal blnIntegratedSecurity As Boolean, ByVal strUsername As String, ByVal strPassword As String, ByVal strDataStore As String)
        Dim SqlBuilder As New System.Data.SqlClient.SqlConnectionStringBuilder
        SqlBuilder.DataSource = strServer
        SqlBuilder.IntegratedSecurity = blnIntegratedSecurity
        SqlBuilder.UserID = strUsername
        SqlBuilder.Password = strPassword
        SqlBuilder.InitialCatalog = strDataStore
        SqlBuilder.ConnectTimeout = 15 'Always save connect timeout, though it is currently not saved or loaded by this class
        'Save new connection string
        If SqlBuilder.ConnectionString <> m_strConnectionString Then
            ' The stored text may still be the caller's raw string, so the first rebuild usually
            ' differs from it even when no part changed in meaning, for example because it now
            ' includes the connect timeout.
            m_strConnectionString = SqlBuilder.ConnectionString
            'Raise Event
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("ConnectionString"))
        End If
    End Sub
End Class
