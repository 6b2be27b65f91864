Friend Module modGlobals
    ''' <summary>
    ''' Set in Main before the main window opens, either loaded or newly created.
    ''' </summary>
    Public Settings As clsSettings

    Public Connection As clsConnectionProfile   ' Current connectivity settings to be used by the application upon login

    Public g_strSiteName As String      ' Customer Site Name
    Public g_objCurrentUser As New clsUser
    Public g_strCustomization As String
End Module
