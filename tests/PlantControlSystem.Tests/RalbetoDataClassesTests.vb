''' <summary>The Ralbeto and PCS data classes look rows up in a typed table they already hold, without a database.</summary>
Public Class RalbetoDataClassesTests

    <Fact>
    Public Sub LookupFindsTypedRowByQuotedTextAndNothingForMissingID()
        Dim dtProduct As New clsRalbetoDbProduct.clsRalbetoDtProduct()
        For intID As Integer = 1 To 2
            Dim drRow As DataRow = dtProduct.NewRow()
            For Each dcColumn As DataColumn In dtProduct.Columns
                If dcColumn.AllowDBNull Then Continue For
                ' Every non-nullable column gets an empty string or its type's default value,
                ' because Rows.Add rejects a row that leaves such a column null.
                drRow(dcColumn) = If(dcColumn.DataType Is GetType(String), CObj(""), Activator.CreateInstance(dcColumn.DataType))
            Next
            drRow(clsRalbetoDbProduct.FieldNameProductID) = intID
            ' Row 2's description contains a single quote, so the lookup below shows a value with
            ' a quote in it still matches.
            drRow(clsRalbetoDbProduct.FieldNameProductDescription) = If(intID = 2, "O'Neil lamb", "Beef")
            dtProduct.Rows.Add(drRow)
        Next

        Dim drFound As clsRalbetoDbProduct.clsRalbetoDrProduct = clsRalbetoDbProduct.LookupDataRowFromTable(dtProduct, clsRalbetoDbProduct.ParamProductDescription("O'Neil lamb"))
        Assert.Equal(2, drFound.ProductID)
        ' ID 3 was never added, so the lookup returns Nothing rather than throwing.
        Assert.Null(clsRalbetoDbProduct.LookupDataRowFromTable(dtProduct, clsRalbetoDbProduct.ParamProductID(3)))
    End Sub

    <Fact>
    Public Sub LookupFindsRowByDateWithMilliseconds()
        Dim dtDelivery As New clsDbDelivery.clsDtDelivery()
        Dim datDespatch As Date = New Date(2026, 3, 4, 13, 5, 6, 123)
        For intID As Integer = 1 To 2
            Dim drRow As DataRow = dtDelivery.NewRow()
            For Each dcColumn As DataColumn In dtDelivery.Columns
                If dcColumn.AllowDBNull Then Continue For
                drRow(dcColumn) = If(dcColumn.DataType Is GetType(String), CObj(""), Activator.CreateInstance(dcColumn.DataType))
            Next
            drRow(clsDbDelivery.FieldNamefldDeliveryID) = intID
            ' Row 1 falls one day before datDespatch and row 2 exactly on it, milliseconds
            ' included.
            drRow(clsDbDelivery.FieldNamefldDeliveryDespatchDate) = datDespatch.AddDays(intID - 2)
            dtDelivery.Rows.Add(drRow)
        Next

        Dim drFound As clsDbDelivery.clsDrDelivery = clsDbDelivery.LookupDataRowFromTable(dtDelivery, clsDbDelivery.ParamfldDeliveryDespatchDate(datDespatch))
        ' The delivery ID is typed as Long, hence the 2L.
        Assert.Equal(2L, drFound.fldDeliveryID)
    End Sub

End Class
