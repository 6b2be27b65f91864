Imports System.Data.SqlClient
Imports System.IO

''' <summary>The database upgrade run at login, on new databases made by the seed scripts.</summary>
Public Class DatabaseUpgradeTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>
    ''' The fixture is shared by every test in the class. Each test asks it for connection strings
    ''' by database name and uses names of its own (NewPCS and NewRALBETO, OldPCS and OldRALBETO),
    ''' so one test's upgrade never sees another test's tables.
    ''' </summary>
    Private ReadOnly m_server As SqlServerFixture

    Public Sub New(ByVal server As SqlServerFixture)
        m_server = server
    End Sub

    ''' <summary>
    ''' Resolves a name against the folder of the assembly holding clsUser. The seed scripts and
    ''' schema XML files are read from that folder, so they must be there.
    ''' </summary>
    Private Shared Function BinFile(ByVal strName As String) As String
        Return Path.Combine(Path.GetDirectoryName(GetType(clsUser).Assembly.Location), strName)
    End Function

    ''' <summary>
    ''' Opens a connection just for this call and sends the whole script text as a single batch.
    ''' </summary>
    Private Shared Sub Execute(ByVal strConnection As String, ByVal strSQL As String)
        Using cn As New SqlConnection(strConnection)
            cn.Open()
            Using cmd As New SqlCommand(strSQL, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>The scripts that would still be needed to bring the database up to its schema file.</summary>
    Private Shared Function RemainingScripts(ByVal strConnection As String, ByVal strSchemaFile As String) As List(Of String)
        ' Reads the live schema through the open connection and compares it with the schema loaded
        ' from the XML file. An empty list means the database already matches that file.
        Using cn As New SqlConnection(strConnection)
            cn.Open()
            Return Global.DatabaseUpgrade.Schema.GenerateUpgradeScripts(Global.DatabaseUpgrade.Schema.GetDatabaseSchema(cn, Nothing),
                                                                        Global.DatabaseUpgrade.Schema.LoadSchemaFromFile(BinFile(strSchemaFile)), New List(Of String))
        End Using
    End Function

    ''' <summary>
    ''' The upgrade dialog that login shows, committed as DatabaseUpgrade.UpgradeDatabase does (UpgradeDatabase itself
    ''' compares with the entry assembly's version, which xunit's test domain has not); returns both change logs.
    ''' </summary>
    Private Shared Function RunUpgradeDialog(ByVal strPcs As String, ByVal strRalbeto As String) As List(Of String)
        ' Each database gets its own connection and transaction, and the dialog works inside them.
        ' They are committed only after ShowDialog returns OK. If the assert fails, disposing the
        ' transactions uncommitted rolls them back. The PCS log comes first in the returned list,
        ' then the RALBETO one.
        Using cnPcs As New SqlConnection(strPcs), cnRalbeto As New SqlConnection(strRalbeto)
            cnPcs.Open()
            cnRalbeto.Open()
            Using stPcs As SqlTransaction = cnPcs.BeginTransaction(), stRalbeto As SqlTransaction = cnRalbeto.BeginTransaction()
                Using frm As New frmDatabaseUpgrade With {.ConnectionPCS = cnPcs, .TransactionPCS = stPcs, .ConnectionRALBETO = cnRalbeto, .TransactionRALBETO = stRalbeto}
                    Assert.Equal(DialogResult.OK, frm.ShowDialog())
                    stPcs.Commit()
                    stRalbeto.Commit()
                    Return frm.ChangeLogPCS.Concat(frm.ChangeLogRALBETO).ToList()
                End Using
            End Using
        End Using
    End Function

    <Fact>
    Public Sub NewDatabasesGetEveryTableOnce()
        Dim strPcs As String = m_server.ConnectionString("NewPCS"), strRalbeto As String = m_server.ConnectionString("NewRALBETO")
        Execute(strPcs, File.ReadAllText(BinFile(Path.Combine("Seed", "PCS Seed.sql"))))
        Execute(strRalbeto, File.ReadAllText(BinFile(Path.Combine("Seed", "RALBETO Seed.sql"))))

        ' The seed scripts leave Agent out, so the first upgrade must create it.
        Assert.Contains("Created table Agent", RunUpgradeDialog(strPcs, strRalbeto))

        ' After one upgrade both databases match their schema files, and a second dialog run logs
        ' no change at all.
        Assert.Empty(RemainingScripts(strPcs, "PCS Database.xml"))
        Assert.Empty(RemainingScripts(strRalbeto, "RALBETO Database.xml"))
        Assert.Empty(RunUpgradeDialog(strPcs, strRalbeto))
    End Sub

    <Fact>
    Public Sub MissingColumnIsAddedAndRowsKept()
        Dim strPcs As String = m_server.ConnectionString("OldPCS"), strRalbeto As String = m_server.ConnectionString("OldRALBETO")
        ' The seed and an old two-column Agent table with one row go in as one batch, so the
        ' upgrade has to alter the table rather than create it.
        Execute(strPcs, File.ReadAllText(BinFile(Path.Combine("Seed", "PCS Seed.sql"))) &
                "CREATE TABLE [Agent] ([fldAgentID] bigint IDENTITY(1,1) NOT NULL PRIMARY KEY, [fldAgentCode] varchar(255) NULL); " &
                "INSERT INTO [Agent] ([fldAgentCode]) VALUES ('A1')")
        Execute(strRalbeto, File.ReadAllText(BinFile(Path.Combine("Seed", "RALBETO Seed.sql"))))

        Assert.Contains("Added column Agent.fldAgentName", RunUpgradeDialog(strPcs, strRalbeto))

        Using cn As New SqlConnection(strPcs)
            cn.Open()
            ' The existing row survives the alteration, with NULL in the added column.
            Using cmd As New SqlCommand("SELECT [fldAgentCode] FROM [Agent] WHERE [fldAgentName] IS NULL", cn)
                Assert.Equal("A1", cmd.ExecuteScalar())
            End Using
        End Using
        Assert.Empty(RemainingScripts(strPcs, "PCS Database.xml"))
    End Sub

End Class
