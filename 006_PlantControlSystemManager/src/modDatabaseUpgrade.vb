' Compares the version stored under the PODDatabaseVersion config key in two databases, PCS and
' RALBETO, with the entry assembly's version. If either is older, it shows frmDatabaseUpgrade and
' then stamps both databases with the assembly version. CheckAndUpgradeDatabase is the entry
' point: CheckDatabaseUpgradeNeeded reads the versions and seeds missing keys, and
' PerformDatabaseUpgrade runs the dialog. UpdateDatabaseVersion writes only after that dialog
' returns OK. Each step opens and closes its own connections.
Imports System.Data.SqlClient
Imports System.Reflection
Module modDatabaseUpgrade
    ''' <summary>
    ''' Declared without an As clause, so the True or False result comes back as Object; it is True
    ''' when nothing needed upgrading.
    ''' </summary>
    Public Function CheckAndUpgradeDatabase(ByVal strConnectionStringPCS As String, ByVal strConnectionStringRALBETO As String)
        If CheckDatabaseUpgradeNeeded(strConnectionStringPCS, strConnectionStringRALBETO) Then Return PerformDatabaseUpgrade(strConnectionStringPCS, strConnectionStringRALBETO) Else Return True
    End Function

    Public Function PerformDatabaseUpgrade(ByVal strConnectionStringPCS As String, ByVal strConnectionStringRALBETO As String) As Boolean
        Using f As New frmDatabaseUpgrade
            f.ConnectionStringPCS = strConnectionStringPCS
            f.ConnectionStringRALBETO = strConnectionStringRALBETO
            ' Any result other than OK returns False before the versions are written, so a later
            ' check still finds the old version.
            If f.ShowDialog <> Windows.Forms.DialogResult.OK Then Return False
        End Using

        UpdateDatabaseVersion(strConnectionStringPCS, strConnectionStringRALBETO)


        Return True

    End Function

    Public Function CheckDatabaseUpgradeNeeded(ByVal strConnectionStringPCS As String, ByVal strConnectionStringRALBETO As String) As Boolean
        Dim CurrentVersionPCS As Version
        Using ConPCS As New SqlClient.SqlConnection(strConnectionStringPCS)
            ConPCS.Open()
            Dim DrConfig As clsDbConfig.clsDrConfig = clsDbConfig.GetDataRow(ConPCS, "PODDatabaseVersion")
            If DrConfig Is Nothing Then
                clsDbConfig.Insert(ConPCS, "PODDatabaseVersion", "0.0.0.0", String.Empty)
                CurrentVersionPCS = New Version(0, 0, 0, 0)
            Else
                ' The Version constructor throws if the stored value is not a valid dotted version
                ' string.
                CurrentVersionPCS = New Version(DrConfig.fldConfigValue)
            End If
            ConPCS.Close()
        End Using


        Dim CurrentVersionRALBETO As Version
        Using conRALBETO As New SqlClient.SqlConnection(strConnectionStringRALBETO)
            conRALBETO.Open()
            Dim drConfig As clsRalbetoDbConfig.clsRalbetoDrConfig = clsRalbetoDbConfig.GetDataRow(conRALBETO, "PODDatabaseVersion")
            If drConfig Is Nothing Then
                clsRalbetoDbConfig.Insert(conRALBETO, "PODDatabaseVersion", "0.0.0.0")
                CurrentVersionRALBETO = New Version(0, 0, 0, 0)
            Else
                CurrentVersionRALBETO = New Version(drConfig.fldConfigValue)
            End If
            conRALBETO.Close()
        End Using

        Return CurrentVersionPCS < Assembly.GetEntryAssembly.GetName.Version OrElse CurrentVersionRALBETO < Assembly.GetEntryAssembly.GetName.Version
    End Function

    Private Sub UpdateDatabaseVersion(ByVal strConnectionStringPCS As String, ByVal strConnectionStringRALBETO As String)

        Using ConPCS As New SqlClient.SqlConnection(strConnectionStringPCS)
            ConPCS.Open()
            ' Both databases are stamped with the assembly version, including one that was already
            ' current.
            clsDbConfig.Update(ConPCS, "PODDatabaseVersion", New SqlClient.SqlParameter() {clsDbConfig.ParamfldConfigValue(Assembly.GetEntryAssembly.GetName.Version.ToString)})
            ConPCS.Close()
        End Using

        Using ConRALBETO As New SqlClient.SqlConnection(strConnectionStringRALBETO)
            ConRALBETO.Open()
            clsRalbetoDbConfig.Update(ConRALBETO, "PODDatabaseVersion", New SqlClient.SqlParameter() {clsRalbetoDbConfig.ParamfldConfigValue(Assembly.GetEntryAssembly.GetName.Version.ToString)})
            ConRALBETO.Close()
        End Using


    End Sub

End Module
