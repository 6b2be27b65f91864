Partial Friend NotInheritable Class clsRalbetoDbProduct
    
    Partial Friend Class clsRalbetoDtProduct
        Inherits Global.System.Data.TypedTableBase(Of clsRalbetoDrProduct)
        
        Public Delegate Sub ProductRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtProductRowChangeEventArgs)
        
        
        
        Private Sub InitClass()
            Me.m_dcProductID = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcProductID)
            Me.m_dcProductPLUCode = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductPLUCode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductPLUCode.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcProductPLUCode)
            Me.m_dcProductTypeID = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductTypeID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductTypeID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcProductTypeID)
            Me.m_dcProductDescription = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductDescription, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductDescription.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcProductDescription)
            Me.m_dcProductPackagingID = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductPackagingID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductPackagingID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcProductPackagingID)
            Me.m_dcProductPrice = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductPrice, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductPrice.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcProductPrice)
            Me.m_dcPriceLvl1 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl1, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl1.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl1)
            Me.m_dcPriceLvl2 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl2, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl2.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl2)
            Me.m_dcPriceLvl3 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl3, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl3.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl3)
            Me.m_dcPriceLvl4 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl4, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl4.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl4)
            Me.m_dcPriceLvl5 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl5, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl5.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl5)
            Me.m_dcPriceLvl6 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl6, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl6.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl6)
            Me.m_dcPriceLvl7 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl7, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl7.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl7)
            Me.m_dcPriceLvl8 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl8, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl8.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl8)
            Me.m_dcPriceLvl9 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl9, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl9.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl9)
            Me.m_dcPriceLvl10 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl10, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl10.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl10)
            Me.m_dcPriceLvl11 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl11, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl11.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl11)
            Me.m_dcPriceLvl12 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl12, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl12.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl12)
            Me.m_dcPriceLvl13 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl13, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl13.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl13)
            Me.m_dcPriceLvl14 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl14, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl14.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl14)
            Me.m_dcPriceLvl15 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl15, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl15.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl15)
            Me.m_dcPriceLvl16 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl16, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl16.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl16)
            Me.m_dcPriceLvl17 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl17, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl17.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl17)
            Me.m_dcPriceLvl18 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl18, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl18.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl18)
            Me.m_dcPriceLvl19 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl19, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl19.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl19)
            Me.m_dcPriceLvl20 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl20, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl20.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcPriceLvl20)
            Me.m_dcProductInactive = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductInactive, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductInactive.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcProductInactive)
            Me.m_dcProductWeightBased = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductWeightBased, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductWeightBased.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcProductWeightBased)
            Me.m_dcProductEANBarcode = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductEANBarcode, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductEANBarcode.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcProductEANBarcode)
            Me.m_dcCyhperType = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameCyhperType, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcCyhperType.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcCyhperType)
            Me.m_dcCompanyTypeID = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameCompanyTypeID, GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcCompanyTypeID.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcCompanyTypeID)
            Me.m_dcProductAccountingCode = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductAccountingCode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductAccountingCode.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcProductAccountingCode)
            Me.m_dcProductTax = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductTax, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductTax.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductTax)
            Me.m_dcProductLocationID = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductLocationID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductLocationID.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductLocationID)
            Me.m_dcProductWeight = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductWeight, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductWeight.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductWeight)
            Me.m_dcProductTypeOrder = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductTypeOrder, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductTypeOrder.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductTypeOrder)
            Me.m_dcSpecieCode = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameSpecieCode, GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcSpecieCode.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcSpecieCode)
            Me.m_dcProductAreaID = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductAreaID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductAreaID.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductAreaID)
            Me.m_dcProductGroupID = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductGroupID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductGroupID.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductGroupID)
            Me.m_dcProductCost = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductCost, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductCost.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductCost)
            Me.m_dcProductOrderWarn = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductOrderWarn, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductOrderWarn.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductOrderWarn)
            Me.m_dcProductCustomText1 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductCustomText1, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductCustomText1.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductCustomText1)
            Me.m_dcProductCustomText2 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductCustomText2, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductCustomText2.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductCustomText2)
            Me.m_dcProductCustomerCode = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductCustomerCode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductCustomerCode.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductCustomerCode)
            Me.m_dcProductIsSynch = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductIsSynch, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductIsSynch.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductIsSynch)
            Me.m_dcPackSizeID = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePackSizeID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPackSizeID.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcPackSizeID)
            Me.m_dcProductLastSyncBL = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductLastSyncBL, GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductLastSyncBL.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductLastSyncBL)
            Me.m_dcProductLastSyncBN = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductLastSyncBN, GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductLastSyncBN.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductLastSyncBN)
            Me.m_dcProductLastSyncFS = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductLastSyncFS, GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductLastSyncFS.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductLastSyncFS)
            Me.m_dcProductBrandName = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductBrandName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductBrandName.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcProductBrandName)
            Me.m_dcUnitOfMeasureID = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameUnitOfMeasureID, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcUnitOfMeasureID.AllowDBNull = true
            MyBase.Columns.Add(Me.m_dcUnitOfMeasureID)
            Me.m_dcProductCurrentQTY = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductCurrentQTY, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductCurrentQTY.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductCurrentQTY)
            Me.m_dcProductCurrentWeight = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductCurrentWeight, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductCurrentWeight.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductCurrentWeight)
            Me.m_dcPriceLvl21 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl21, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl21.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPriceLvl21)
            Me.m_dcPriceLvl22 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl22, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl22.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPriceLvl22)
            Me.m_dcPriceLvl23 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl23, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl23.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPriceLvl23)
            Me.m_dcPriceLvl24 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl24, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl24.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPriceLvl24)
            Me.m_dcPriceLvl25 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl25, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl25.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPriceLvl25)
            Me.m_dcPriceLvl26 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl26, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl26.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPriceLvl26)
            Me.m_dcPriceLvl27 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl27, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl27.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPriceLvl27)
            Me.m_dcPriceLvl28 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl28, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl28.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPriceLvl28)
            Me.m_dcPriceLvl29 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl29, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl29.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPriceLvl29)
            Me.m_dcPriceLvl30 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNamePriceLvl30, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcPriceLvl30.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcPriceLvl30)
            Me.m_dcProductCustomText3 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductCustomText3, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductCustomText3.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductCustomText3)
            Me.m_dcProductCustomText4 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductCustomText4, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductCustomText4.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductCustomText4)
            Me.m_dcProductCustomText5 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductCustomText5, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductCustomText5.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcProductCustomText5)
            Me.m_dcProductReplacementCode1 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductReplacementCode1, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductReplacementCode1.AllowDBNull = true
            Me.Columns.Add(Me.m_dcProductReplacementCode1)
            Me.m_dcProductReplacementCode2 = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductReplacementCode2, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductReplacementCode2.AllowDBNull = true
            Me.Columns.Add(Me.m_dcProductReplacementCode2)
            Me.m_dcProductMinPrice = New Global.System.Data.DataColumn(clsRalbetoDbProduct.FieldNameProductMinPrice, GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcProductMinPrice.AllowDBNull = true
            Me.Columns.Add(Me.m_dcProductMinPrice)
        End Sub
        
        Public Function NewProductRow() As clsRalbetoDrProduct
            Return CType(Me.NewRow,clsRalbetoDrProduct)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsRalbetoDrProduct(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsRalbetoDrProduct)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ProductRowChangedEvent) Is Nothing) Then
                RaiseEvent ProductRowChanged(Me, New clsRalbetoDtProductRowChangeEventArgs(CType(e.Row,clsRalbetoDrProduct), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ProductRowChangingEvent) Is Nothing) Then
                RaiseEvent ProductRowChanging(Me, New clsRalbetoDtProductRowChangeEventArgs(CType(e.Row,clsRalbetoDrProduct), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ProductRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProductRowDeleted(Me, New clsRalbetoDtProductRowChangeEventArgs(CType(e.Row,clsRalbetoDrProduct), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ProductRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProductRowDeleting(Me, New clsRalbetoDtProductRowChangeEventArgs(CType(e.Row,clsRalbetoDrProduct), e.Action))
            End If
        End Sub
        
        Public Sub RemoveProductRow(ByVal row As clsRalbetoDrProduct)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    Partial Friend Class clsRalbetoDrProduct
        Inherits DataRow
        
        Private m_dtProduct As clsRalbetoDtProduct
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtProduct = CType(Me.Table,clsRalbetoDtProduct)
        End Sub
        
        Public Property ProductID As Integer
            Get
                Return CType(Me(Me.m_dtProduct.ProductIDColumn),Integer)
            End Get
            Set
                Me(Me.m_dtProduct.ProductIDColumn) = value
            End Set
        End Property
        
        Public Property ProductPLUCode As String
            Get
                Return CType(Me(Me.m_dtProduct.ProductPLUCodeColumn),String)
            End Get
            Set
                Me(Me.m_dtProduct.ProductPLUCodeColumn) = value
            End Set
        End Property
        
        Public Property ProductTypeID As Integer
            Get
                Return CType(Me(Me.m_dtProduct.ProductTypeIDColumn),Integer)
            End Get
            Set
                Me(Me.m_dtProduct.ProductTypeIDColumn) = value
            End Set
        End Property
        
        Public Property ProductDescription As String
            Get
                Return CType(Me(Me.m_dtProduct.ProductDescriptionColumn),String)
            End Get
            Set
                Me(Me.m_dtProduct.ProductDescriptionColumn) = value
            End Set
        End Property
        
        Public Property ProductPackagingID As Integer
            Get
                Return CType(Me(Me.m_dtProduct.ProductPackagingIDColumn),Integer)
            End Get
            Set
                Me(Me.m_dtProduct.ProductPackagingIDColumn) = value
            End Set
        End Property
        
        Public Property ProductPrice As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.ProductPriceColumn), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.ProductPriceColumn) = value
            End Set
        End Property
        
        Public Property PriceLvl1 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl1Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl1Column) = value
            End Set
        End Property
        
        Public Property PriceLvl2 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl2Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl2Column) = value
            End Set
        End Property
        
        Public Property PriceLvl3 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl3Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl3Column) = value
            End Set
        End Property
        
        Public Property PriceLvl4 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl4Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl4Column) = value
            End Set
        End Property
        
        Public Property PriceLvl5 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl5Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl5Column) = value
            End Set
        End Property
        
        Public Property PriceLvl6 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl6Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl6Column) = value
            End Set
        End Property
        
        Public Property PriceLvl7 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl7Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl7Column) = value
            End Set
        End Property
        
        Public Property PriceLvl8 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl8Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl8Column) = value
            End Set
        End Property
        
        Public Property PriceLvl9 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl9Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl9Column) = value
            End Set
        End Property
        
        Public Property PriceLvl10 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl10Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl10Column) = value
            End Set
        End Property
        
        Public Property PriceLvl11 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl11Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl11Column) = value
            End Set
        End Property
        
        Public Property PriceLvl12 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl12Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl12Column) = value
            End Set
        End Property
        
        Public Property PriceLvl13 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl13Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl13Column) = value
            End Set
        End Property
        
        Public Property PriceLvl14 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl14Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl14Column) = value
            End Set
        End Property
        
        Public Property PriceLvl15 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl15Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl15Column) = value
            End Set
        End Property
        
        Public Property PriceLvl16 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl16Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl16Column) = value
            End Set
        End Property
        
        Public Property PriceLvl17 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl17Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl17Column) = value
            End Set
        End Property
        
        Public Property PriceLvl18 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl18Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl18Column) = value
            End Set
        End Property
        
        Public Property PriceLvl19 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl19Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl19Column) = value
            End Set
        End Property
        
        Public Property PriceLvl20 As Decimal
            Get
                Return CType(Me(Me.m_dtProduct.PriceLvl20Column), Decimal)
            End Get
            Set(value As Decimal)
                Me(Me.m_dtProduct.PriceLvl20Column) = value
            End Set
        End Property
        
        Public Property ProductInactive As Boolean
            Get
                Return CType(Me(Me.m_dtProduct.ProductInactiveColumn),Boolean)
            End Get
            Set
                Me(Me.m_dtProduct.ProductInactiveColumn) = value
            End Set
        End Property
        
        Public Property ProductWeightBased As Boolean
            Get
                Return CType(Me(Me.m_dtProduct.ProductWeightBasedColumn),Boolean)
            End Get
            Set
                Me(Me.m_dtProduct.ProductWeightBasedColumn) = value
            End Set
        End Property
        
        Public Property ProductEANBarcode As Long
            Get
                Return CType(Me(Me.m_dtProduct.ProductEANBarcodeColumn),Long)
            End Get
            Set
                Me(Me.m_dtProduct.ProductEANBarcodeColumn) = value
            End Set
        End Property
        
        Public Property CyhperType As String
            Get
                Return CType(Me(Me.m_dtProduct.CyhperTypeColumn),String)
            End Get
            Set
                Me(Me.m_dtProduct.CyhperTypeColumn) = value
            End Set
        End Property
        
        Public Property CompanyTypeID As Short
            Get
                Try 
                    Return CType(Me(Me.m_dtProduct.CompanyTypeIDColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CompanyTypeID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.m_dtProduct.CompanyTypeIDColumn) = value
            End Set
        End Property
        
        Public Function IsCompanyTypeIDNull() As Boolean
            Return Me.IsNull(Me.m_dtProduct.CompanyTypeIDColumn)
        End Function
        
        Public Sub SetCompanyTypeIDNull()
            Me(Me.m_dtProduct.CompanyTypeIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Property ProductAccountingCode As String
            Get
                Return CType(Me(Me.m_dtProduct.ProductAccountingCodeColumn),String)
            End Get
            Set
                Me(Me.m_dtProduct.ProductAccountingCodeColumn) = value
            End Set
        End Property
        
        
    End Class
    
End Class
