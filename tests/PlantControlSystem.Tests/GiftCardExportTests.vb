Imports System.IO

''' <summary>The gift card screen's Export and Import jobs go through modCsv.</summary>
Public Class GiftCardExportTests

    <Fact>
    Public Sub ExportedCardsReadBackWithQuotedFields()
        Dim dtCards As New DataTable("GiftCard")
        dtCards.Columns.Add("Code", GetType(String))
        dtCards.Columns.Add("Note", GetType(String))
        dtCards.Rows.Add("1234567890", "Value, ""gold"" card")
        dtCards.Rows.Add("2222", "")

        Dim msFile As New MemoryStream()
        modCsv.WriteDataTableToCsv(msFile, dtCards, True)

        Dim dtRead As DataTable = modCsv.ReadCsvToDataTable(New MemoryStream(msFile.ToArray()), True)
        Assert.Equal(2, dtRead.Rows.Count)
        Assert.Equal("Code", dtRead.Columns(0).ColumnName)
        Assert.Equal("Value, ""gold"" card", dtRead.Rows(0)("Note"))
        Assert.Equal("2222", dtRead.Rows(1)("Code"))
    End Sub

End Class
