Imports System.Data.SqlClient

''' <summary>clsDbConfig keeps the [Config] table, and clsDbPCSList the producers, through the SQL Server stand-in.</summary>
Public Class SqlServerConfigTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>
    ''' xunit builds a new instance of this class for every test, but the fixture and its database
    ''' are shared by the whole class. So this constructor first points the global connection at the
    ''' PCS and RALBETO catalogs, and the data classes called below then use that connection without
    ''' being passed one.
    ''' </summary>
    Public Sub New(ByVal server As SqlServerFixture)
        modGlobals.Connection = New clsConnectionProfile("Test", server.ConnectionString("PCS"), server.ConnectionString("RALBETO"))
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'Config'", cn)
                ' Once an earlier test's constructor has made the table, this returns early, so
                ' CREATE TABLE runs only once per fixture.
                If CInt(cmd.ExecuteScalar()) > 0 Then Return
            End Using
            ' These column names are the ones the tests read back through clsDrConfig, such as
            ' fldConfigValue and ConfigDescription.
            Using cmd As New SqlCommand("CREATE TABLE [Config] ([fldConfigKey] varchar(50) NOT NULL PRIMARY KEY, [fldConfigValue] varchar(255) NULL, [ConfigDescription] nvarchar(255) NULL)", cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ConfigRowIsInsertedReadUpdatedAndDeleted()
        clsDbConfig.Insert("SiteName", "Plant 1", "Name of the site")
        Dim drRow As clsDbConfig.clsDrConfig = clsDbConfig.GetDataRow("SiteName")
        Assert.Equal("Plant 1", drRow.fldConfigValue)
        Assert.Equal("Name of the site", drRow.ConfigDescription)

        clsDbConfig.Update("SiteName", "Plant 2", "Renamed")
        Assert.Equal("Plant 2", clsDbConfig.GetDataRow("SiteName").fldConfigValue)

        ' Deleting the row leaves the shared catalog without the SiteName key, which is the
        ' primary key.
        clsDbConfig.Delete("SiteName")
        ' This test relies on GetDataRow returning Nothing when no row has the key.
        Assert.Null(clsDbConfig.GetDataRow("SiteName"))
    End Sub

    <Fact>
    Public Sub RolledBackInsertIsGone()
        Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Using stTransaction As SqlTransaction = cn.BeginTransaction()
                ' This overload writes on the caller's connection inside its transaction. The
                ' later read opens its own connection through the global profile, so it can only
                ' see committed rows.
                clsDbConfig.Insert(cn, stTransaction, "Pending", "1", Nothing)
                stTransaction.Rollback()
            End Using
        End Using
        Assert.Null(clsDbConfig.GetDataRow("Pending"))
    End Sub

    <Fact>
    Public Sub UpdatingOneProducerLeavesTheOtherAsItWas()
        SchemaTables.CreateTables(modGlobals.Connection.PcsConnectionString, "PCS", "PCSList")
        clsDbPCSList.Insert(1, "P1", "First Farm", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing)
        clsDbPCSList.Insert(2, "P2", "Second Farm", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing)

        ' Producer 1 has its name and active flag changed. The checks on producer 2 then show the
        ' update touched only the row with ID 1.
        clsDbPCSList.Update(1, "P1", "First Farm Renamed", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, Nothing, Nothing)

        Assert.Equal("First Farm Renamed", clsDbPCSList.GetDataRow(clsDbPCSList.ParamfldProducerID(1)).fldProducerName)
        Dim drOther As clsDbPCSList.clsDrPCSList = clsDbPCSList.GetDataRow(clsDbPCSList.ParamfldProducerID(2))
        Assert.NotNull(drOther)
        Assert.Equal("P2", drOther.fldProducerCode)
        Assert.Equal("Second Farm", drOther.fldProducerName)
        Assert.True(drOther.fldProducerActive)
    End Sub

End Class
