''' <summary>The Ralbeto data classes look rows up in a typed table they already hold, without a database.</summary>
Public Class RalbetoDataClassesTests

    <Fact>
    Public Sub LookupFindsTypedRowByQuotedTextAndNothingForMissingID()
        Dim dtProduct As New clsRalbetoDbProduct.clsRalbetoDtProduct()
        For intID As Integer = 1 To 2
            Dim drRow As DataRow = dtProduct.NewRow()
            For Each dcColumn As DataColumn In dtProduct.Columns
                If dcColumn.AllowDBNull Then Continue For
                drRow(dcColumn) = If(dcColumn.DataType Is GetType(String), CObj(""), Activator.CreateInstance(dcColumn.DataType))
            Next
            drRow(clsRalbetoDbProduct.FieldNameProductID) = intID
            drRow(clsRalbetoDbProduct.FieldNameProductDescription) = If(intID = 2, "O'Neil lamb", "Beef")
            dtProduct.Rows.Add(drRow)
        Next

        Dim drFound As clsRalbetoDbProduct.clsRalbetoDrProduct = clsRalbetoDbProduct.LookupDataRowFromTable(dtProduct, clsRalbetoDbProduct.ParamProductDescription("O'Neil lamb"))
        Assert.Equal(2, drFound.ProductID)
        Assert.Null(clsRalbetoDbProduct.LookupDataRowFromTable(dtProduct, clsRalbetoDbProduct.ParamProductID(3)))
    End Sub

End Class
