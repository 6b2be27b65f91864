Option Strict On
Option Explicit On

Imports System.Security.Principal
Imports System.Data.SqlClient

Public Class clsUser
    Private m_shtOperatorCode As Short = -1
    Private m_strOperatorName As String = ""
    Private m_blnOperatorIsMaster As Boolean = False
    Private m_strOperatorMSAGraderCode As String = ""
    Private m_lstPermissions As New List(Of String)
    Private m_blnLoggedIn As Boolean = False

    ''' <summary>
    ''' Get the Operator Code.
    ''' </summary>
    ''' <value>The short representing the Operator Code.</value>
    ''' <returns>The short representing the Operator Code.</returns>
    Public ReadOnly Property OperatorCode() As Short
        Get
            Return m_shtOperatorCode
        End Get
    End Property

    ''' <summary>
    ''' Get the Operator Name
    ''' </summary>
    ''' <value>The String representing the Operator Name.</value>
    Public ReadOnly Property OperatorName() As String
        Get
            Return m_strOperatorName
        End Get
    End Property

    ''' <summary>
    ''' Get an indication of whether the Operator is a Master.
    ''' </summary>
    ''' <value>The bool representing whether the Operator is a Master.</value>
    Public ReadOnly Property OperatorIsMaster() As Boolean
        Get
            Return m_blnOperatorIsMaster
        End Get
    End Property

    ' New code 06/10/2016
    Public ReadOnly Property OperatorMSAGraderCode() As String
        Get
            Return m_strOperatorMSAGraderCode
        End Get
    End Property
    ' End new code

    ''' <summary>
    ''' Get the LoggedIn
    ''' </summary>
    ''' <value>The LoggedIn value.</value>
    ''' <returns>The bool representing whether the class is logged in.</returns>
    Public ReadOnly Property LoggedIn() As Boolean
        Get
            Return m_blnLoggedIn
        End Get
    End Property

    ''' <summary>
    ''' Load user data if password is correct.
    ''' </summary>
    ''' <returns>Whether the Operator was successfully logged in.</returns>
    Public Function Login(ByVal shtOperatorCode As Short, ByVal strPassword As String) As Boolean
        If m_blnLoggedIn = True Then
            Throw New InvalidOperationException("Somebody is already logged in.")
        End If

        Dim drUser As DataRow = clsDbOperator.GetDataRow(New SqlParameter() {New SqlParameter("@fldOperatorCode", shtOperatorCode), _
                                                                             New SqlParameter("@fldOperatorPassword", strPassword), _
                                                                             New SqlParameter("@fldOperatorActive", True)})

        If (Not drUser Is Nothing) Then
            m_shtOperatorCode = CType(drUser("fldOperatorCode"), Short)
            m_strOperatorName = CType(drUser("fldOperatorName"), String)
            m_blnOperatorIsMaster = CType(drUser("fldOperatorMaster"), Boolean)
            ' New code 25/03/2014
            If drUser.IsNull("fldOperatorMSAGraderCode") Then
                m_strOperatorMSAGraderCode = ""
            Else
                m_strOperatorMSAGraderCode = CStr(drUser("fldOperatorMSAGraderCode"))
            End If
            LoadPermissions(m_shtOperatorCode)
            m_blnLoggedIn = True
        End If
        Login = m_blnLoggedIn
    End Function

    ''' <summary>
    ''' Check if the current Windows user is associated with an operator.
    ''' </summary>
    ''' <returns>Whether the Operator was successfully logged in.</returns>
    Public Function Login() As Boolean
        If m_blnLoggedIn = True Then
            Throw New InvalidOperationException("Somebody is already logged in.")
        End If

        Dim strSID As String = WindowsIdentity.GetCurrent().User.Value
        Dim strDomainUser As String = WindowsIdentity.GetCurrent().Name
        If strDomainUser.Contains("\") Then
            ' Name format: "DOMAIN\USER"

            ' Isolate the name past the beginning "DOMAIN\" substring.
            strDomainUser = strDomainUser.Substring(strDomainUser.LastIndexOf("\"c) + 1)
        Else
            ' Name format: "User@domain"
        End If

        Dim drUser As DataRow = clsDbOperator.GetDataRow(New SqlParameter() {New SqlParameter("@fldOperatorDomainUser", strDomainUser), _
                                                                             New SqlParameter("@fldOperatorActive", True)})
        If (Not drUser Is Nothing) Then
            If Not drUser.IsNull("fldOperatorDomainIdentifier") AndAlso Not String.IsNullOrEmpty(CStr(drUser("fldOperatorDomainIdentifier"))) AndAlso CStr(drUser("fldOperatorDomainIdentifier")) <> strSID Then
                Return False
            End If

            m_shtOperatorCode = CType(drUser("fldOperatorCode"), Short)
            m_strOperatorName = CType(drUser("fldOperatorName"), String)
            m_blnOperatorIsMaster = CType(drUser("fldOperatorMaster"), Boolean)
            ' New code 25/03/2014
            If drUser.IsNull("fldOperatorMSAGraderCode") Then
                m_strOperatorMSAGraderCode = ""
            Else
                m_strOperatorMSAGraderCode = CStr(drUser("fldOperatorMSAGraderCode"))
            End If
            LoadPermissions(m_shtOperatorCode)
            m_blnLoggedIn = True
        End If
        Login = m_blnLoggedIn
    End Function

    ''' <summary>
    ''' Logs out currently logged-in Operator.
    ''' </summary>
    Public Sub Logout()
        m_shtOperatorCode = -1
        m_strOperatorName = ""
        m_blnOperatorIsMaster = False
        m_strOperatorMSAGraderCode = ""
        m_lstPermissions.Clear()
        m_blnLoggedIn = False
    End Sub

    ''' <summary>
    ''' Checks if the logged-in operator has the specified permission.
    ''' </summary>
    ''' <param name="strPermission">The display name of the permission.</param>
    ''' <returns>True if the operator has the specified permission, false if not.</returns>
    <DebuggerStepThrough()> Public Function QueryPermission(ByVal strPermission As String) As Boolean
        Return (m_blnOperatorIsMaster OrElse m_lstPermissions.Exists(Function(p As String) p.ToUpper() = strPermission.ToUpper()))
    End Function

    ''' <summary>
    ''' Converts the complete list of the permissions of the current user into a comma-separated string.
    ''' </summary>
    ''' <returns>The converted string.</returns>
    Public Function CompilePermissionListString() As String
        Return String.Join(", ", m_lstPermissions.ToArray())
    End Function

    ''' <summary>
    ''' Loads the list of permissions of the current user for future reference.
    ''' </summary>
    ''' <param name="shtOperatorCode">The operator for which to look the permissions for.</param>
    Private Sub LoadPermissions(ByVal shtOperatorCode As Short)
        Dim dicAccess As New Dictionary(Of Long, String)

        ' Load the permission options first.
        Using dt As DataTable = clsDbAccess.GetDataTable(New SqlParameter() {New SqlParameter("@fldAccessActive", True)})
            For Each row As DataRow In dt.Rows
                dicAccess.Add(CLng(row("fldAccessID")), CStr(row("fldAccessDescription")))
            Next
        End Using

        ' Clear the list with the current users permissions.
        m_lstPermissions.Clear()

        ' Load the permissions that have been granted for this user.
        Using dt As DataTable = clsDbOperatorAccess.GetDataTable(New SqlParameter() {New SqlParameter("@fldOperatorCode", shtOperatorCode), _
                                                                                     New SqlParameter("@fldOperatorAccessGranted", True)})
            For Each row As DataRow In dt.Rows
                If dicAccess.ContainsKey(CLng(row("fldAccessID"))) Then
                    m_lstPermissions.Add(dicAccess(CLng(row("fldAccessID"))))
                End If
            Next
        End Using
    End Sub
End Class
