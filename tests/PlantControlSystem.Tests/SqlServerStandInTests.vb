Imports System.Data.SqlClient

''' <summary>Values go to the SQL Server stand-in through Mono's SqlClient and come back with their .NET types.</summary>
Public Class SqlServerStandInTests
    Implements IClassFixture(Of SqlServerFixture)

    Private ReadOnly m_server As SqlServerFixture

    Public Sub New(ByVal server As SqlServerFixture)
        m_server = server
    End Sub

    <Fact>
    Public Sub TypedColumnsFillWithTheirTypesAndIdentityIsReturned()
        Dim gValue As Guid = Guid.NewGuid()
        Using cn As New SqlConnection(m_server.ConnectionString("Types"))
            cn.Open()
            Using cmd As New SqlCommand("CREATE TABLE [Sample] ([ID] int IDENTITY(1,1) NOT NULL, [Active] bit NOT NULL, [Price] money NULL, " &
                                        "[Made] datetime NULL, [Ref] uniqueidentifier NULL, [Data] varbinary(max) NULL, CONSTRAINT [PK_Sample] PRIMARY KEY ([ID]))", cn)
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As New SqlCommand("INSERT INTO [Sample] ([Active], [Price], [Made], [Ref], [Data]) VALUES (@Active, @Price, @Made, @Ref, @Data)", cn)
                cmd.Parameters.Add("@Active", SqlDbType.Bit).Value = True
                cmd.Parameters.Add("@Price", SqlDbType.Money).Value = 12.3456D
                cmd.Parameters.Add("@Made", SqlDbType.DateTime).Value = New Date(2024, 5, 6, 7, 8, 9)
                cmd.Parameters.Add("@Ref", SqlDbType.UniqueIdentifier).Value = gValue
                cmd.Parameters.Add("@Data", SqlDbType.VarBinary).Value = New Byte() {1, 2, 3}
                Assert.Equal(1, cmd.ExecuteNonQuery())
            End Using
            Using cmd As New SqlCommand("SELECT @@Identity", cn)
                Assert.Equal(1D, cmd.ExecuteScalar())
            End Using
            Dim dtSample As New DataTable
            Using daSample As New SqlDataAdapter("SELECT [ID], [Active], [Price], [Made], [Ref], [Data] FROM [Sample]", cn)
                daSample.Fill(dtSample)
            End Using
            Assert.Equal({1, True, 12.3456D, New Date(2024, 5, 6, 7, 8, 9), gValue, New Byte() {1, 2, 3}}, dtSample.Rows(0).ItemArray)
            Assert.Equal({GetType(Integer), GetType(Boolean), GetType(Decimal), GetType(Date), GetType(Guid), GetType(Byte())},
                         dtSample.Columns.Cast(Of DataColumn).Select(Function(dc) dc.DataType).ToArray())
        End Using
    End Sub

End Class
