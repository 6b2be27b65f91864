Imports System.Data.SqlClient
Imports System.IO

''' <summary>Log in against the [Operator] table of a new database made by the seed script, and the database profiles kept in the settings file.</summary>
Public Class StartupLoginTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>
    ''' This uses its own catalog names, so its Operator, Access and OperatorAccess tables are
    ''' separate from the Config tests' catalogs.
    ''' </summary>
    Public Sub New(ByVal server As SqlServerFixture)
        modGlobals.Connection = New clsConnectionProfile("Test", server.ConnectionString("LoginPCS"), server.ConnectionString("LoginRALBETO"))
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'Operator'", cn)
                ' Seeding runs only when Operator is missing, so the seed script and the inserts
                ' below happen once per fixture, not once per test.
                If CInt(cmd.ExecuteScalar()) > 0 Then Return
            End Using
            ' The seed script is read from the Seed folder beside the assembly holding clsUser and
            ' sent as one command. The login tests depend on it creating operator 1, named
            ' Administrator, with the password used in the first test.
            Using cmd As New SqlCommand(File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(clsUser).Assembly.Location), "Seed", "PCS Seed.sql")), cn)
                cmd.ExecuteNonQuery()
            End Using
            ' Operator 2 has a known password but fldOperatorActive 0. InactiveOperatorIsRefused
            ' uses it to show that a matching password alone is not enough.
            Using cmd As New SqlCommand("INSERT INTO [Operator] ([fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive]) VALUES (@Code, @Name, @Password, 0, 0)", cn)
                cmd.Parameters.AddWithValue("@Code", CShort(2))
                cmd.Parameters.AddWithValue("@Name", "Former")
                cmd.Parameters.AddWithValue("@Password", "secret")
                cmd.ExecuteNonQuery()
            End Using
            ' @@IDENTITY returns the identity value just generated by the Access insert, which
            ' links the new Reports access to operator 1 with the grant flag set.
            Using cmd As New SqlCommand("INSERT INTO [Access] ([fldAccessDescription], [fldAccessActive]) VALUES (@Description, 1); " &
                                        "INSERT INTO [OperatorAccess] ([fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted]) VALUES (1, @@IDENTITY, 1)", cn)
                cmd.Parameters.AddWithValue("@Description", "Reports")
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SeededOperatorLogsInWithPermissions()
        Dim objUser As New clsUser
        Assert.True(objUser.Login(CShort(1), "admin"))
        Assert.Equal("Administrator", objUser.OperatorName)
        ' The expected value is exactly "Reports", so operator 1 must have no other granted
        ' access.
        Assert.Equal("Reports", objUser.CompilePermissionListString())
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Dim objUser As New clsUser
        Assert.False(objUser.Login(CShort(1), "wrong"))
        ' A refused login must also leave LoggedIn false, not just return False.
        Assert.False(objUser.LoggedIn)
    End Sub

    <Fact>
    Public Sub InactiveOperatorIsRefused()
        Assert.False(New clsUser().Login(CShort(2), "secret"))
    End Sub

    <Fact>
    Public Sub ProfileIsSavedAndReloaded()
        ' Environment variables apply to the whole test process, so the old value is kept here and
        ' put back in Finally.
        Dim strOldDataHome As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "pcs-settings-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", strFolder)   ' Mono's local application data folder
        Try
            Dim objSaved As New clsSettings
            objSaved.ConnectionProfiles.Add(New clsConnectionProfile("Plant", "Data Source=127.0.0.1,14330;Initial Catalog=PCS;User ID=sa;Password=pw",
                                                                     "Data Source=127.0.0.1,14330;Initial Catalog=RALBETO;User ID=sa;Password=pw"))
            objSaved.SaveSettings()

            ' Single throws unless exactly one profile comes back, which holds because the
            ' settings folder starts out new and empty.
            Dim cpLoaded As clsConnectionProfile = clsSettings.LoadSettings().ConnectionProfiles.Single()
            Assert.Equal("Plant", cpLoaded.ProfileName)
            ' Server holds the Data Source value, port and comma included.
            Assert.Equal("127.0.0.1,14330", cpLoaded.Pcs.Server)
            Assert.Equal("RALBETO", cpLoaded.Ralbeto.DataStore)
            Assert.Equal("pw", cpLoaded.Ralbeto.Password)
        Finally
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", strOldDataHome)
            If Directory.Exists(strFolder) Then Directory.Delete(strFolder, True)
        End Try
    End Sub

    <Fact>
    Public Sub DatabaseDialogOpensWithNoProfiles()
        ' Resetting the global settings to a new clsSettings makes the dialog's profile list start
        ' empty.
        modGlobals.Settings = New clsSettings
        Using frm As New frmConfigDatabase
            ' The form must be shown before Visible reads True. The Using block disposes it
            ' afterwards.
            frm.Show()
            Assert.True(frm.Visible)
            Assert.Equal(0, frm.lbProfiles.Items.Count)
        End Using
    End Sub

End Class
