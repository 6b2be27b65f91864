Imports System.Data.SqlClient
Imports System.IO
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree

''' <summary>
''' frmMain's menu tree and ribbon driven through the events frmMain handles,
''' and its status bar. frmMain opens as at the start: its Load asks for the login, which is cancelled here.
''' </summary>
Public Class FrameMenuAndRibbonTests
    Implements IClassFixture(Of SqlServerFixture)

    Public Sub New(ByVal server As SqlServerFixture)
        modGlobals.Connection = New clsConnectionProfile("Test", server.ConnectionString("FramePCS"), server.ConnectionString("FrameRALBETO"))
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'GiftCard'", cn)
                If CInt(cmd.ExecuteScalar()) > 0 Then Return
            End Using
            Dim strFolder As String = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
            Using cmd As New SqlCommand(File.ReadAllText(Path.Combine(strFolder, "Seed", "PCS Seed.sql")), cn)
                cmd.ExecuteNonQuery()
            End Using
            SchemaTables.CreateTables(modGlobals.Connection.PcsConnectionString, "PCS")
        End Using
    End Sub

    ''' <summary>Shows frmMain with settings in a new folder; the login that its Load opens is cancelled.</summary>
    Private Shared Function ShowMain(ByVal strUpdateFolder As String) As frmMain
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Path.GetTempPath(), "pcs-frame-" & Guid.NewGuid().ToString("N")))
        modGlobals.Settings = New clsSettings With {.AutoUpdateBasePath = strUpdateFolder, .LoginOperatorPassword = "admin"}
        Dim frm As New frmMain
        Using tmrCancel As New Timer With {.Interval = 200}
            AddHandler tmrCancel.Tick, Sub()
                                           For Each frmLogin As frmLogin In Application.OpenForms.OfType(Of frmLogin)().ToList()
                                               frmLogin.butCancel.PerformClick()
                                           Next
                                       End Sub
            tmrCancel.Start()
            frm.Show()
        End Using
        Return frm
    End Function

    ''' <summary>One of frmMain's controls (its designer keeps them private).</summary>
    Private Shared Function Part(Of T)(ByVal frm As frmMain, ByVal strName As String) As T
        Return CType(GetType(frmMain).GetProperty(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), T)
    End Function

    <Fact>
    Public Sub TreeNodeOpensItsScreenAndLogOutClosesIt()
        Using frm As frmMain = ShowMain(Path.GetTempPath())
            Dim utMain As UltraTree = Part(Of UltraTree)(frm, "utMain"), utmManager As UltraToolbarsManager = Part(Of UltraToolbarsManager)(frm, "utmManager")
            Assert.False(Part(Of UltraExplorerBar)(frm, "uebMenu").Enabled)
            Assert.False(utMain.Visible)

            ' Enabled and shown as a login leaves it; the user's first click gives the tree the focus, which must select nothing itself.
            Part(Of UltraExplorerBar)(frm, "uebMenu").Enabled = True
            utMain.Visible = True
            utMain.Focus()
            Application.DoEvents()
            ' "Point of Sale" has no key: its first keyed child, Gift Cards, is selected and its screen opens.
            DirectCast(utMain.Nodes(0), UltraTreeNode).Selected = True
            Assert.Equal("POSGiftCards", utMain.SelectedNodes(0).Key)
            Assert.IsType(Of frmPosGiftCards)(frm.ActiveMdiChild)
            Assert.Equal("Gift Cards", utmManager.Ribbon.SelectedTab.Caption)

            Assert.True(g_objCurrentUser.Login(CShort(1), "admin"))
            DirectCast(utmManager.Tools("Log Out"), ButtonTool).PerformClick()
            Assert.Empty(frm.MdiChildren)
            Assert.False(utMain.Visible)
            Assert.Equal("", modGlobals.Settings.LoginOperatorPassword)
            Assert.True(utmManager.Tools("Log In").SharedProps.Visible)
            Assert.False(Part(Of UltraStatusBar)(frm, "usbMain").Panels("User").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateNoticeShowsInTheStatusBarOfTheShownWindow()
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "pcs-updates-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strFolder)
        Using frm As frmMain = ShowMain(strFolder)
            Dim usbMain As UltraStatusBar = Part(Of UltraStatusBar)(frm, "usbMain")
            ' The check at the start finds no update list; a later check (every 4 hours) finds a newer version.
            File.WriteAllLines(Path.Combine(strFolder, "updates.txt"), {"99.0.0.0", "setup.exe"})
            GetType(frmMain).GetMethod("CheckForUpdateTimerExpire", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {Nothing})
            Application.DoEvents()
            Assert.Equal("Update available", usbMain.Panels("Update").Text)
            Assert.True(usbMain.Items(0).Visible)
        End Using
    End Sub

End Class
