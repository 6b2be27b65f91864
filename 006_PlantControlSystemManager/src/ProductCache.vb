''' <summary>
''' Every product with its suppliers, loaded once and shared by the product selector, the price
''' break product list and the product menu editor.
''' </summary>
Friend Module ProductCache

    ''' <summary>
    ''' Nothing means not loaded. ProductList loads it on first use and after each ClearCache.
    ''' </summary>
    Private m_lstProducts As List(Of Product)

    Public ReadOnly Property ProductList As List(Of Product)
        Get
            If m_lstProducts Is Nothing Then PopulateCache()
            Return m_lstProducts
        End Get
    End Property

    ''' <summary>
    ''' The next read of ProductList reloads everything from the database.
    ''' </summary>
    Public Sub ClearCache()
        m_lstProducts = Nothing
    End Sub

    ''' <summary>
    ''' Builds the whole list before assigning it, so readers see either the old list or the
    ''' complete new one.
    ''' </summary>
    Public Sub PopulateCache()
        Dim dsProduct As clsDsProduct
        Dim dsProductSuppliers As clsDsProductSuppliers
        Dim dicSuppliers As New Dictionary(Of String, clsDbSupplier.clsDrSupplier)
        Dim dicProductSuppliers As New Dictionary(Of String, List(Of clsDbSupplier.clsDrSupplier))
        Dim lstProducts As New List(Of Product)

        Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            dsProduct = clsDbProduct.GetDataSet(scConnection)
            dsProductSuppliers = clsDbProductSuppliers.GetDataSetSort("[ProductSuppliersOrder]", scConnection, CType(Nothing, SqlClient.SqlTransaction))
        End Using
        ' If two supplier rows share a code, the later one replaces the earlier in the dictionary.
        For Each drSupplier As clsDbSupplier.clsDrSupplier In clsDbSupplier.GetDataSet().Supplier
            dicSuppliers(drSupplier.fldSupplierCode) = drSupplier
        Next

        ' Each product's suppliers, in ProductSuppliersOrder.
        For Each drLink As clsDbProductSuppliers.clsDrProductSuppliers In dsProductSuppliers.ProductSuppliers
            ' A link is dropped if either code is null or its supplier code has no row in the
            ' supplier table.
            If Not drLink.IsfldProductCodeNull AndAlso Not drLink.IsfldSupplierCodeNull AndAlso dicSuppliers.ContainsKey(drLink.fldSupplierCode) Then
                If Not dicProductSuppliers.ContainsKey(drLink.fldProductCode) Then dicProductSuppliers(drLink.fldProductCode) = New List(Of clsDbSupplier.clsDrSupplier)
                dicProductSuppliers(drLink.fldProductCode).Add(dicSuppliers(drLink.fldSupplierCode))
            End If
        Next

        For Each drProduct As clsDbProduct.clsDrProduct In dsProduct.Product
            Dim lstSuppliers As List(Of clsDbSupplier.clsDrSupplier) = Nothing
            ' Products with no surviving links get Nothing as their supplier list, not an empty
            ' list.
            dicProductSuppliers.TryGetValue(drProduct.fldProductCode, lstSuppliers)
            lstProducts.Add(New Product(drProduct, lstSuppliers) With {.Row = drProduct})
        Next
        ' The Row property is set after the constructor runs, so the constructor cannot rely on
        ' it.
        m_lstProducts = lstProducts
    End Sub

End Module
