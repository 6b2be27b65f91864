Option Strict Off
Option Explicit On

Partial Public Class dsDeliveryReport
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ReportDataTable
        Inherits Global.System.Data.TypedTableBase(Of ReportRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ReportDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnDummyLinkID = MyBase.Columns("DummyLinkID")
            Me.columnDeliveryID = MyBase.Columns("DeliveryID")
            Me.columnVehicleID = MyBase.Columns("VehicleID")
            Me.columnEmployeeID = MyBase.Columns("EmployeeID")
            Me.columnDeliveryDate = MyBase.Columns("DeliveryDate")
            Me.columnDeliveryInactive = MyBase.Columns("DeliveryInactive")
            Me.columnDeliveryID1 = MyBase.Columns("DeliveryID1")
            Me.columnOrderID = MyBase.Columns("OrderID")
            Me.columnDeliveryPriority = MyBase.Columns("DeliveryPriority")
            Me.columnDeliveryInstructions = MyBase.Columns("DeliveryInstructions")
            Me.columnDeliveryAcceptPerson = MyBase.Columns("DeliveryAcceptPerson")
            Me.columnDeliveryAcceptSignature = MyBase.Columns("DeliveryAcceptSignature")
            Me.columnDeliveryComplete = MyBase.Columns("DeliveryComplete")
            Me.columnPaymentType = MyBase.Columns("PaymentType")
            Me.columnPaymentAmount = MyBase.Columns("PaymentAmount")
            Me.columnCompanyID = MyBase.Columns("CompanyID")
            Me.columnSuburbID = MyBase.Columns("SuburbID")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnCompanyAddress = MyBase.Columns("CompanyAddress")
            Me.columnStateID = MyBase.Columns("StateID")
            Me.columnCompanyPricingLevel = MyBase.Columns("CompanyPricingLevel")
            Me.columnCompanyInactive = MyBase.Columns("CompanyInactive")
            Me.columnCompanyWebsite = MyBase.Columns("CompanyWebsite")
            Me.columnCompanyTruckRunNo = MyBase.Columns("CompanyTruckRunNo")
            Me.columnCompanyDeliveryPriority = MyBase.Columns("CompanyDeliveryPriority")
            Me.columnCompanyTerminalNo = MyBase.Columns("CompanyTerminalNo")
            Me.columnCompanyTypeID = MyBase.Columns("CompanyTypeID")
            Me.columnCompanyCode = MyBase.Columns("CompanyCode")
            Me.columnCompanyPostalAddress = MyBase.Columns("CompanyPostalAddress")
            Me.columnCompanyStatus = MyBase.Columns("CompanyStatus")
            Me.columnCompanyEditDate = MyBase.Columns("CompanyEditDate")
            Me.columnCompanyRebate = MyBase.Columns("CompanyRebate")
            Me.columnGroupID = MyBase.Columns("GroupID")
            Me.columnCompanyCreditDays = MyBase.Columns("CompanyCreditDays")
            Me.columnCompanyRequiresOrderNo = MyBase.Columns("CompanyRequiresOrderNo")
            Me.columnCompanyEmailAddress = MyBase.Columns("CompanyEmailAddress")
            Me.columnCompanyFax = MyBase.Columns("CompanyFax")
            Me.columnCompanyTel = MyBase.Columns("CompanyTel")
            Me.columnCompanyCustomText3 = MyBase.Columns("CompanyCustomText3")
            Me.columnCompanyCustomText2 = MyBase.Columns("CompanyCustomText2")
            Me.columnCompanyCustomText1 = MyBase.Columns("CompanyCustomText1")
            Me.columnCompanyCustomText5 = MyBase.Columns("CompanyCustomText5")
            Me.columnCompanyCustomText4 = MyBase.Columns("CompanyCustomText4")
            Me.columnCompanyStandingOrderNoDate = MyBase.Columns("CompanyStandingOrderNoDate")
            Me.columnCompanyStandingOrderNo = MyBase.Columns("CompanyStandingOrderNo")
            Me.columnCompanyNote = MyBase.Columns("CompanyNote")
            Me.columnSuburbID1 = MyBase.Columns("SuburbID1")
            Me.columnSuburbName = MyBase.Columns("SuburbName")
            Me.columnSuburbPostcode = MyBase.Columns("SuburbPostcode")
            Me.columnStateID1 = MyBase.Columns("StateID1")
            Me.columnStateName = MyBase.Columns("StateName")
            Me.columnEmployeeID1 = MyBase.Columns("EmployeeID1")
            Me.columnOrderedDate = MyBase.Columns("OrderedDate")
            Me.columnOrderInstructions = MyBase.Columns("OrderInstructions")
            Me.columnOrderPackaged = MyBase.Columns("OrderPackaged")
            Me.columnOrderPickup = MyBase.Columns("OrderPickup")
            Me.columnOrderCheckoutDate = MyBase.Columns("OrderCheckoutDate")
            Me.columnOrderInactive = MyBase.Columns("OrderInactive")
            Me.columnOrderNo = MyBase.Columns("OrderNo")
            Me.columnOrderHalfPackaged = MyBase.Columns("OrderHalfPackaged")
            Me.columnOrderNote = MyBase.Columns("OrderNote")
            Me.columnOrderDelivery = MyBase.Columns("OrderDelivery")
            Me.columnOrderExported = MyBase.Columns("OrderExported")
            Me.columnOrderReady = MyBase.Columns("OrderReady")
            Me.columnOrderHookCount = MyBase.Columns("OrderHookCount")
            Me.columnOrderCartonCount = MyBase.Columns("OrderCartonCount")
            Me.columnOrderAccountID = MyBase.Columns("OrderAccountID")
            Me.columnOrderSlip = MyBase.Columns("OrderSlip")
            Me.columnOrderLockDateTime = MyBase.Columns("OrderLockDateTime")
            Me.columnOrderLocked = MyBase.Columns("OrderLocked")
            Me.columnOrderID1 = MyBase.Columns("OrderID1")
            Me.columnCompanyID1 = MyBase.Columns("CompanyID1")
            Me.columnDeliveredCartonCount = MyBase.Columns("DeliveredCartonCount")
            Me.columnDeliveredHookCount = MyBase.Columns("DeliveredHookCount")
            Me.columnDeliveryAcceptTimestamp = MyBase.Columns("DeliveryAcceptTimestamp")
            Me.columnEmployeeFirstName = MyBase.Columns("EmployeeFirstName")
            Me.columnEmployeeLastName = MyBase.Columns("EmployeeLastName")
            Me.columnEmployeePhone = MyBase.Columns("EmployeePhone")
            Me.columnEmployeePositionID = MyBase.Columns("EmployeePositionID")
            Me.columnEmployeeNote = MyBase.Columns("EmployeeNote")
            Me.columnEmployeeInactive = MyBase.Columns("EmployeeInactive")
            Me.columnEmployeeDomainUser = MyBase.Columns("EmployeeDomainUser")
            Me.columnEmployeeMaster = MyBase.Columns("EmployeeMaster")
            Me.columnEmployeeID2 = MyBase.Columns("EmployeeID2")
            Me.columnLicensedAddressCountry = MyBase.Columns("LicensedAddressCountry")
            Me.columnLicensedAddressPostcode = MyBase.Columns("LicensedAddressPostcode")
            Me.columnLicensedAddressState = MyBase.Columns("LicensedAddressState")
            Me.columnLicensedAddressStreet = MyBase.Columns("LicensedAddressStreet")
            Me.columnLicensedAddressSuburb = MyBase.Columns("LicensedAddressSuburb")
            Me.columnLicensedCompany = MyBase.Columns("LicensedCompany")
            Me.columnLicensedCompanyABN = MyBase.Columns("LicensedCompanyABN")
            Me.columnLicensedEmail = MyBase.Columns("LicensedEmail")
            Me.columnLicensedTel = MyBase.Columns("LicensedTel")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Private Sub InitClass()
            Me.columnDummyLinkID = New Global.System.Data.DataColumn("DummyLinkID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDummyLinkID)
            Me.columnDeliveryID = New Global.System.Data.DataColumn("DeliveryID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveryID)
            Me.columnVehicleID = New Global.System.Data.DataColumn("VehicleID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVehicleID)
            Me.columnEmployeeID = New Global.System.Data.DataColumn("EmployeeID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmployeeID)
            Me.columnDeliveryDate = New Global.System.Data.DataColumn("DeliveryDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveryDate)
            Me.columnDeliveryInactive = New Global.System.Data.DataColumn("DeliveryInactive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveryInactive)
            Me.columnDeliveryID1 = New Global.System.Data.DataColumn("DeliveryID1", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveryID1)
            Me.columnOrderID = New Global.System.Data.DataColumn("OrderID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderID)
            Me.columnDeliveryPriority = New Global.System.Data.DataColumn("DeliveryPriority", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveryPriority)
            Me.columnDeliveryInstructions = New Global.System.Data.DataColumn("DeliveryInstructions", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveryInstructions)
            Me.columnDeliveryAcceptPerson = New Global.System.Data.DataColumn("DeliveryAcceptPerson", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveryAcceptPerson)
            Me.columnDeliveryAcceptSignature = New Global.System.Data.DataColumn("DeliveryAcceptSignature", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveryAcceptSignature)
            Me.columnDeliveryComplete = New Global.System.Data.DataColumn("DeliveryComplete", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveryComplete)
            Me.columnPaymentType = New Global.System.Data.DataColumn("PaymentType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPaymentType)
            Me.columnPaymentAmount = New Global.System.Data.DataColumn("PaymentAmount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPaymentAmount)
            Me.columnCompanyID = New Global.System.Data.DataColumn("CompanyID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyID)
            Me.columnSuburbID = New Global.System.Data.DataColumn("SuburbID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSuburbID)
            Me.columnCompanyName = New Global.System.Data.DataColumn("CompanyName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyName)
            Me.columnCompanyAddress = New Global.System.Data.DataColumn("CompanyAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyAddress)
            Me.columnStateID = New Global.System.Data.DataColumn("StateID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStateID)
            Me.columnCompanyPricingLevel = New Global.System.Data.DataColumn("CompanyPricingLevel", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyPricingLevel)
            Me.columnCompanyInactive = New Global.System.Data.DataColumn("CompanyInactive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyInactive)
            Me.columnCompanyWebsite = New Global.System.Data.DataColumn("CompanyWebsite", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyWebsite)
            Me.columnCompanyTruckRunNo = New Global.System.Data.DataColumn("CompanyTruckRunNo", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyTruckRunNo)
            Me.columnCompanyDeliveryPriority = New Global.System.Data.DataColumn("CompanyDeliveryPriority", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyDeliveryPriority)
            Me.columnCompanyTerminalNo = New Global.System.Data.DataColumn("CompanyTerminalNo", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyTerminalNo)
            Me.columnCompanyTypeID = New Global.System.Data.DataColumn("CompanyTypeID", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyTypeID)
            Me.columnCompanyCode = New Global.System.Data.DataColumn("CompanyCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyCode)
            Me.columnCompanyPostalAddress = New Global.System.Data.DataColumn("CompanyPostalAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyPostalAddress)
            Me.columnCompanyStatus = New Global.System.Data.DataColumn("CompanyStatus", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyStatus)
            Me.columnCompanyEditDate = New Global.System.Data.DataColumn("CompanyEditDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyEditDate)
            Me.columnCompanyRebate = New Global.System.Data.DataColumn("CompanyRebate", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyRebate)
            Me.columnGroupID = New Global.System.Data.DataColumn("GroupID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGroupID)
            Me.columnCompanyCreditDays = New Global.System.Data.DataColumn("CompanyCreditDays", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyCreditDays)
            Me.columnCompanyRequiresOrderNo = New Global.System.Data.DataColumn("CompanyRequiresOrderNo", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyRequiresOrderNo)
            Me.columnCompanyEmailAddress = New Global.System.Data.DataColumn("CompanyEmailAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyEmailAddress)
            Me.columnCompanyFax = New Global.System.Data.DataColumn("CompanyFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyFax)
            Me.columnCompanyTel = New Global.System.Data.DataColumn("CompanyTel", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyTel)
            Me.columnCompanyCustomText3 = New Global.System.Data.DataColumn("CompanyCustomText3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyCustomText3)
            Me.columnCompanyCustomText2 = New Global.System.Data.DataColumn("CompanyCustomText2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyCustomText2)
            Me.columnCompanyCustomText1 = New Global.System.Data.DataColumn("CompanyCustomText1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyCustomText1)
            Me.columnCompanyCustomText5 = New Global.System.Data.DataColumn("CompanyCustomText5", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyCustomText5)
            Me.columnCompanyCustomText4 = New Global.System.Data.DataColumn("CompanyCustomText4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyCustomText4)
            Me.columnCompanyStandingOrderNoDate = New Global.System.Data.DataColumn("CompanyStandingOrderNoDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyStandingOrderNoDate)
            Me.columnCompanyStandingOrderNo = New Global.System.Data.DataColumn("CompanyStandingOrderNo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyStandingOrderNo)
            Me.columnCompanyNote = New Global.System.Data.DataColumn("CompanyNote", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyNote)
            Me.columnSuburbID1 = New Global.System.Data.DataColumn("SuburbID1", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSuburbID1)
            Me.columnSuburbName = New Global.System.Data.DataColumn("SuburbName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSuburbName)
            Me.columnSuburbPostcode = New Global.System.Data.DataColumn("SuburbPostcode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSuburbPostcode)
            Me.columnStateID1 = New Global.System.Data.DataColumn("StateID1", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStateID1)
            Me.columnStateName = New Global.System.Data.DataColumn("StateName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStateName)
            Me.columnEmployeeID1 = New Global.System.Data.DataColumn("EmployeeID1", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmployeeID1)
            Me.columnOrderedDate = New Global.System.Data.DataColumn("OrderedDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderedDate)
            Me.columnOrderInstructions = New Global.System.Data.DataColumn("OrderInstructions", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderInstructions)
            Me.columnOrderPackaged = New Global.System.Data.DataColumn("OrderPackaged", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderPackaged)
            Me.columnOrderPickup = New Global.System.Data.DataColumn("OrderPickup", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderPickup)
            Me.columnOrderCheckoutDate = New Global.System.Data.DataColumn("OrderCheckoutDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderCheckoutDate)
            Me.columnOrderInactive = New Global.System.Data.DataColumn("OrderInactive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderInactive)
            Me.columnOrderNo = New Global.System.Data.DataColumn("OrderNo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderNo)
            Me.columnOrderHalfPackaged = New Global.System.Data.DataColumn("OrderHalfPackaged", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderHalfPackaged)
            Me.columnOrderNote = New Global.System.Data.DataColumn("OrderNote", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderNote)
            Me.columnOrderDelivery = New Global.System.Data.DataColumn("OrderDelivery", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderDelivery)
            Me.columnOrderExported = New Global.System.Data.DataColumn("OrderExported", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderExported)
            Me.columnOrderReady = New Global.System.Data.DataColumn("OrderReady", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderReady)
            Me.columnOrderHookCount = New Global.System.Data.DataColumn("OrderHookCount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderHookCount)
            Me.columnOrderCartonCount = New Global.System.Data.DataColumn("OrderCartonCount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderCartonCount)
            Me.columnOrderAccountID = New Global.System.Data.DataColumn("OrderAccountID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderAccountID)
            Me.columnOrderSlip = New Global.System.Data.DataColumn("OrderSlip", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderSlip)
            Me.columnOrderLockDateTime = New Global.System.Data.DataColumn("OrderLockDateTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderLockDateTime)
            Me.columnOrderLocked = New Global.System.Data.DataColumn("OrderLocked", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderLocked)
            Me.columnOrderID1 = New Global.System.Data.DataColumn("OrderID1", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrderID1)
            Me.columnCompanyID1 = New Global.System.Data.DataColumn("CompanyID1", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyID1)
            Me.columnDeliveredCartonCount = New Global.System.Data.DataColumn("DeliveredCartonCount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveredCartonCount)
            Me.columnDeliveredHookCount = New Global.System.Data.DataColumn("DeliveredHookCount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveredHookCount)
            Me.columnDeliveryAcceptTimestamp = New Global.System.Data.DataColumn("DeliveryAcceptTimestamp", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeliveryAcceptTimestamp)
            Me.columnEmployeeFirstName = New Global.System.Data.DataColumn("EmployeeFirstName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmployeeFirstName)
            Me.columnEmployeeLastName = New Global.System.Data.DataColumn("EmployeeLastName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmployeeLastName)
            Me.columnEmployeePhone = New Global.System.Data.DataColumn("EmployeePhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmployeePhone)
            Me.columnEmployeePositionID = New Global.System.Data.DataColumn("EmployeePositionID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmployeePositionID)
            Me.columnEmployeeNote = New Global.System.Data.DataColumn("EmployeeNote", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmployeeNote)
            Me.columnEmployeeInactive = New Global.System.Data.DataColumn("EmployeeInactive", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmployeeInactive)
            Me.columnEmployeeDomainUser = New Global.System.Data.DataColumn("EmployeeDomainUser", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmployeeDomainUser)
            Me.columnEmployeeMaster = New Global.System.Data.DataColumn("EmployeeMaster", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmployeeMaster)
            Me.columnEmployeeID2 = New Global.System.Data.DataColumn("EmployeeID2", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmployeeID2)
            Me.columnLicensedAddressCountry = New Global.System.Data.DataColumn("LicensedAddressCountry", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLicensedAddressCountry)
            Me.columnLicensedAddressPostcode = New Global.System.Data.DataColumn("LicensedAddressPostcode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLicensedAddressPostcode)
            Me.columnLicensedAddressState = New Global.System.Data.DataColumn("LicensedAddressState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLicensedAddressState)
            Me.columnLicensedAddressStreet = New Global.System.Data.DataColumn("LicensedAddressStreet", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLicensedAddressStreet)
            Me.columnLicensedAddressSuburb = New Global.System.Data.DataColumn("LicensedAddressSuburb", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLicensedAddressSuburb)
            Me.columnLicensedCompany = New Global.System.Data.DataColumn("LicensedCompany", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLicensedCompany)
            Me.columnLicensedCompanyABN = New Global.System.Data.DataColumn("LicensedCompanyABN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLicensedCompanyABN)
            Me.columnLicensedEmail = New Global.System.Data.DataColumn("LicensedEmail", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLicensedEmail)
            Me.columnLicensedTel = New Global.System.Data.DataColumn("LicensedTel", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLicensedTel)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnDeliveryID, Me.columnOrderID, Me.columnDeliveryID1, Me.columnOrderID1, Me.columnCompanyID1, Me.columnSuburbID1, Me.columnStateID1}, true))
            Me.columnDummyLinkID.AllowDBNull = false
            Me.columnDeliveryID.AutoIncrement = true
            Me.columnDeliveryID.AutoIncrementSeed = -1
            Me.columnDeliveryID.AutoIncrementStep = -1
            Me.columnDeliveryID.AllowDBNull = false
            Me.columnDeliveryID.ReadOnly = true
            Me.columnVehicleID.AllowDBNull = false
            Me.columnEmployeeID.AllowDBNull = false
            Me.columnDeliveryDate.AllowDBNull = false
            Me.columnDeliveryInactive.AllowDBNull = false
            Me.columnDeliveryID1.AllowDBNull = false
            Me.columnOrderID.AllowDBNull = false
            Me.columnDeliveryPriority.AllowDBNull = false
            Me.columnDeliveryInstructions.AllowDBNull = false
            Me.columnDeliveryInstructions.MaxLength = 500
            Me.columnDeliveryAcceptPerson.MaxLength = 50
            Me.columnDeliveryComplete.AllowDBNull = false
            Me.columnPaymentType.MaxLength = 20
            Me.columnCompanyID.AutoIncrement = true
            Me.columnCompanyID.AutoIncrementSeed = -1
            Me.columnCompanyID.AutoIncrementStep = -1
            Me.columnCompanyID.ReadOnly = true
            Me.columnSuburbID.AllowDBNull = false
            Me.columnCompanyName.AllowDBNull = false
            Me.columnCompanyName.MaxLength = 50
            Me.columnCompanyAddress.AllowDBNull = false
            Me.columnCompanyAddress.MaxLength = 200
            Me.columnStateID.AllowDBNull = false
            Me.columnCompanyPricingLevel.AllowDBNull = false
            Me.columnCompanyInactive.AllowDBNull = false
            Me.columnCompanyWebsite.AllowDBNull = false
            Me.columnCompanyWebsite.MaxLength = 80
            Me.columnCompanyTruckRunNo.AllowDBNull = false
            Me.columnCompanyDeliveryPriority.AllowDBNull = false
            Me.columnCompanyTerminalNo.AllowDBNull = false
            Me.columnCompanyTypeID.AllowDBNull = false
            Me.columnCompanyCode.AllowDBNull = false
            Me.columnCompanyCode.MaxLength = 20
            Me.columnCompanyPostalAddress.MaxLength = 200
            Me.columnCompanyCreditDays.MaxLength = 50
            Me.columnCompanyEmailAddress.MaxLength = 250
            Me.columnCompanyFax.MaxLength = 50
            Me.columnCompanyTel.MaxLength = 50
            Me.columnCompanyCustomText3.MaxLength = 200
            Me.columnCompanyCustomText2.MaxLength = 200
            Me.columnCompanyCustomText1.MaxLength = 200
            Me.columnCompanyCustomText5.MaxLength = 200
            Me.columnCompanyCustomText4.MaxLength = 200
            Me.columnCompanyStandingOrderNo.MaxLength = 20
            Me.columnCompanyNote.MaxLength = 200
            Me.columnSuburbID1.AutoIncrement = true
            Me.columnSuburbID1.AutoIncrementSeed = -1
            Me.columnSuburbID1.AutoIncrementStep = -1
            Me.columnSuburbID1.AllowDBNull = false
            Me.columnSuburbID1.ReadOnly = true
            Me.columnSuburbName.AllowDBNull = false
            Me.columnSuburbName.MaxLength = 50
            Me.columnSuburbPostcode.AllowDBNull = false
            Me.columnSuburbPostcode.MaxLength = 10
            Me.columnStateID1.AutoIncrement = true
            Me.columnStateID1.AutoIncrementSeed = -1
            Me.columnStateID1.AutoIncrementStep = -1
            Me.columnStateID1.AllowDBNull = false
            Me.columnStateID1.ReadOnly = true
            Me.columnStateName.AllowDBNull = false
            Me.columnStateName.MaxLength = 50
            Me.columnEmployeeID1.AllowDBNull = false
            Me.columnOrderedDate.AllowDBNull = false
            Me.columnOrderInstructions.AllowDBNull = false
            Me.columnOrderInstructions.MaxLength = 500
            Me.columnOrderPackaged.AllowDBNull = false
            Me.columnOrderPickup.AllowDBNull = false
            Me.columnOrderCheckoutDate.AllowDBNull = false
            Me.columnOrderInactive.AllowDBNull = false
            Me.columnOrderNo.AllowDBNull = false
            Me.columnOrderNo.MaxLength = 24
            Me.columnOrderHalfPackaged.AllowDBNull = false
            Me.columnOrderNote.AllowDBNull = false
            Me.columnOrderNote.MaxLength = 500
            Me.columnOrderDelivery.AllowDBNull = false
            Me.columnOrderAccountID.MaxLength = 50
            Me.columnOrderID1.AllowDBNull = false
            Me.columnCompanyID1.AutoIncrement = true
            Me.columnCompanyID1.AutoIncrementSeed = -1
            Me.columnCompanyID1.AutoIncrementStep = -1
            Me.columnCompanyID1.AllowDBNull = false
            Me.columnCompanyID1.ReadOnly = true
            Me.columnEmployeeFirstName.AllowDBNull = false
            Me.columnEmployeeFirstName.MaxLength = 50
            Me.columnEmployeeLastName.AllowDBNull = false
            Me.columnEmployeeLastName.MaxLength = 50
            Me.columnEmployeePhone.AllowDBNull = false
            Me.columnEmployeePhone.MaxLength = 15
            Me.columnEmployeePositionID.AllowDBNull = false
            Me.columnEmployeeNote.AllowDBNull = false
            Me.columnEmployeeNote.MaxLength = 500
            Me.columnEmployeeInactive.AllowDBNull = false
            Me.columnEmployeeDomainUser.MaxLength = 50
            Me.columnEmployeeID2.AllowDBNull = false
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Function NewReportRow() As ReportRow
            Return CType(Me.NewRow,ReportRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ReportRow(builder)
        End Function
        
    End Class
    
End Class
