Namespace dsPodDeliveriesTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Class DeliveriesTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlClient.SqlDataAdapter
        
        Private _connection As Global.System.Data.SqlClient.SqlConnection
        
        Private _transaction As Global.System.Data.SqlClient.SqlTransaction
        
        Private _commandCollection() As Global.System.Data.SqlClient.SqlCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlClient.SqlDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlClient.SqlConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlClient.SqlCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Friend Property Transaction() As Global.System.Data.SqlClient.SqlTransaction
            Get
                Return Me._transaction
            End Get
            Set
                Me._transaction = value
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    Me.CommandCollection(i).Transaction = Me._transaction
                    i = (i + 1)
                Loop
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.DeleteCommand) Is Nothing)) Then
                    Me.Adapter.DeleteCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.InsertCommand) Is Nothing)) Then
                    Me.Adapter.InsertCommand.Transaction = Me._transaction
                End If
                If ((Not (Me.Adapter) Is Nothing)  _
                            AndAlso (Not (Me.Adapter.UpdateCommand) Is Nothing)) Then
                    Me.Adapter.UpdateCommand.Transaction = Me._transaction
                End If
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlClient.SqlCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlClient.SqlDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "Deliveries"
            tableMapping.ColumnMappings.Add("DeliveryEventID", "DeliveryEventID")
            tableMapping.ColumnMappings.Add("DeliveryAcceptPerson", "DeliveryAcceptPerson")
            tableMapping.ColumnMappings.Add("DeliveryAcceptSignature", "DeliveryAcceptSignature")
            tableMapping.ColumnMappings.Add("PaymentType", "PaymentType")
            tableMapping.ColumnMappings.Add("PaymentAmount", "PaymentAmount")
            tableMapping.ColumnMappings.Add("DeliveryAcceptTimestamp", "DeliveryAcceptTimestamp")
            tableMapping.ColumnMappings.Add("DeliverEmployeeID", "DeliverEmployeeID")
            tableMapping.ColumnMappings.Add("DeliveredCartonCount", "DeliveredCartonCount")
            tableMapping.ColumnMappings.Add("DeliveredHookCount", "DeliveredHookCount")
            tableMapping.ColumnMappings.Add("DeliveryPriority", "DeliveryPriority")
            tableMapping.ColumnMappings.Add("DeliveryInstructions", "DeliveryInstructions")
            tableMapping.ColumnMappings.Add("DeliveryID", "DeliveryID")
            tableMapping.ColumnMappings.Add("DeliveryDate", "DeliveryDate")
            tableMapping.ColumnMappings.Add("DeliveryInactive", "DeliveryInactive")
            tableMapping.ColumnMappings.Add("VehicleID", "VehicleID")
            tableMapping.ColumnMappings.Add("CarPlate", "CarPlate")
            tableMapping.ColumnMappings.Add("VehicleModel", "VehicleModel")
            tableMapping.ColumnMappings.Add("VehicleNote", "VehicleNote")
            tableMapping.ColumnMappings.Add("VehicleInactive", "VehicleInactive")
            tableMapping.ColumnMappings.Add("VehicleCapacity", "VehicleCapacity")
            tableMapping.ColumnMappings.Add("OrderID", "OrderID")
            tableMapping.ColumnMappings.Add("OrderedDate", "OrderedDate")
            tableMapping.ColumnMappings.Add("OrderInstructions", "OrderInstructions")
            tableMapping.ColumnMappings.Add("OrderPackaged", "OrderPackaged")
            tableMapping.ColumnMappings.Add("OrderPickup", "OrderPickup")
            tableMapping.ColumnMappings.Add("OrderCheckoutDate", "OrderCheckoutDate")
            tableMapping.ColumnMappings.Add("OrderInactive", "OrderInactive")
            tableMapping.ColumnMappings.Add("OrderNo", "OrderNo")
            tableMapping.ColumnMappings.Add("OrderHalfPackaged", "OrderHalfPackaged")
            tableMapping.ColumnMappings.Add("OrderNote", "OrderNote")
            tableMapping.ColumnMappings.Add("OrderDelivery", "OrderDelivery")
            tableMapping.ColumnMappings.Add("OrderExported", "OrderExported")
            tableMapping.ColumnMappings.Add("OrderReady", "OrderReady")
            tableMapping.ColumnMappings.Add("OrderHookCount", "OrderHookCount")
            tableMapping.ColumnMappings.Add("OrderCartonCount", "OrderCartonCount")
            tableMapping.ColumnMappings.Add("OrderAccountID", "OrderAccountID")
            tableMapping.ColumnMappings.Add("OrderSlip", "OrderSlip")
            tableMapping.ColumnMappings.Add("CompanyID", "CompanyID")
            tableMapping.ColumnMappings.Add("CompanyName", "CompanyName")
            tableMapping.ColumnMappings.Add("CompanyAddress", "CompanyAddress")
            tableMapping.ColumnMappings.Add("CompanyPricingLevel", "CompanyPricingLevel")
            tableMapping.ColumnMappings.Add("CompanyInactive", "CompanyInactive")
            tableMapping.ColumnMappings.Add("CompanyWebsite", "CompanyWebsite")
            tableMapping.ColumnMappings.Add("CompanyTruckRunNo", "CompanyTruckRunNo")
            tableMapping.ColumnMappings.Add("CompanyCode", "CompanyCode")
            tableMapping.ColumnMappings.Add("CompanyPostalAddress", "CompanyPostalAddress")
            tableMapping.ColumnMappings.Add("CompanyStatus", "CompanyStatus")
            tableMapping.ColumnMappings.Add("CompanyEditDate", "CompanyEditDate")
            tableMapping.ColumnMappings.Add("CompanyRebate", "CompanyRebate")
            tableMapping.ColumnMappings.Add("GroupID", "GroupID")
            tableMapping.ColumnMappings.Add("CompanyCreditDays", "CompanyCreditDays")
            tableMapping.ColumnMappings.Add("CompanyRequiresOrderNo", "CompanyRequiresOrderNo")
            tableMapping.ColumnMappings.Add("CompanyEmailAddress", "CompanyEmailAddress")
            tableMapping.ColumnMappings.Add("CompanyFax", "CompanyFax")
            tableMapping.ColumnMappings.Add("CompanyTel", "CompanyTel")
            tableMapping.ColumnMappings.Add("CompanyCustomText1", "CompanyCustomText1")
            tableMapping.ColumnMappings.Add("CompanyCustomText2", "CompanyCustomText2")
            tableMapping.ColumnMappings.Add("CompanyCustomText3", "CompanyCustomText3")
            tableMapping.ColumnMappings.Add("CompanyCustomText4", "CompanyCustomText4")
            tableMapping.ColumnMappings.Add("CompanyCustomText5", "CompanyCustomText5")
            tableMapping.ColumnMappings.Add("CompanyStandingOrderNoDate", "CompanyStandingOrderNoDate")
            tableMapping.ColumnMappings.Add("CompanyStandingOrderNo", "CompanyStandingOrderNo")
            tableMapping.ColumnMappings.Add("CompanyNote", "CompanyNote")
            tableMapping.ColumnMappings.Add("SuburbID", "SuburbID")
            tableMapping.ColumnMappings.Add("SuburbName", "SuburbName")
            tableMapping.ColumnMappings.Add("SuburbPostcode", "SuburbPostcode")
            tableMapping.ColumnMappings.Add("StateID", "StateID")
            tableMapping.ColumnMappings.Add("StateName", "StateName")
            tableMapping.ColumnMappings.Add("CompanyTypeID", "CompanyTypeID")
            tableMapping.ColumnMappings.Add("CompanyTypeDesc", "CompanyTypeDesc")
            tableMapping.ColumnMappings.Add("CompanyTypeInactive", "CompanyTypeInactive")
            tableMapping.ColumnMappings.Add("EmployeeID", "EmployeeID")
            tableMapping.ColumnMappings.Add("EmployeeFirstName", "EmployeeFirstName")
            tableMapping.ColumnMappings.Add("EmployeeLastName", "EmployeeLastName")
            tableMapping.ColumnMappings.Add("EmployeePhone", "EmployeePhone")
            tableMapping.ColumnMappings.Add("EmployeeNote", "EmployeeNote")
            tableMapping.ColumnMappings.Add("EmployeeInactive", "EmployeeInactive")
            tableMapping.ColumnMappings.Add("EmployeePosition", "EmployeePosition")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = "Data Source=dbserver.example\SQLEXPRESS;Initial Catalog=RALBETO;Persist Security Info=True;"& _ 
                "User ID=sa"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT"& _ 
                Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"de.[DeliveryEventID], de.[DeliveryAcceptPerson], de.[DeliveryAcceptS"& _ 
                "ignature], de.[PaymentType], de.[PaymentAmount],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"de.[Delive"& _ 
                "ryAcceptTimestamp], de.[DeliverEmployeeID], de.[DeliveredCartonCount], de.[Deliv"& _ 
                "eredHookCount],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"dd.[DeliveryPriority], dd.[DeliveryInstruct"& _ 
                "ions],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"d.[DeliveryID], d.[DeliveryDate], d.[DeliveryInactive]"& _ 
                ","&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"v.[VehicleID], v.[CarPlate], v.[VehicleModel], v.[VehicleNote],"& _ 
                " v.[VehicleInactive], v.[VehicleCapacity],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"o.[OrderID], o.[O"& _ 
                "rderedDate], o.[OrderInstructions], o.[OrderPackaged], o.[OrderPickup], o.[Order"& _ 
                "CheckoutDate],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"o.[OrderInactive], o.[OrderNo], o.[OrderHalfP"& _ 
                "ackaged], o.[OrderNote], o.[OrderDelivery], o.[OrderExported],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"o.[OrderReady], o.[OrderHookCount], o.[OrderCartonCount], o.[Order"& _ 
                "AccountID], o.[OrderSlip],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"c.[CompanyID], c.[CompanyName], c."& _ 
                "[CompanyAddress], c.[CompanyPricingLevel], c.[CompanyInactive], c.[CompanyWebsit"& _ 
                "e],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"c.[CompanyTruckRunNo], c.[CompanyCode], c.[CompanyPostalAd"& _ 
                "dress], c.[CompanyStatus], c.[CompanyEditDate],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"c.[CompanyRe"& _ 
                "bate], c.[GroupID], c.[CompanyCreditDays], c.[CompanyRequiresOrderNo], c.[Compan"& _ 
                "yEmailAddress],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"c.[CompanyFax], c.[CompanyTel], c.[CompanyCust"& _ 
                "omText1], c.[CompanyCustomText2], c.[CompanyCustomText3],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"c."& _ 
                "[CompanyCustomText4], c.[CompanyCustomText5], c.[CompanyStandingOrderNoDate], c."& _ 
                "[CompanyStandingOrderNo],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"c.[CompanyNote],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"su.[Sub"& _ 
                "urbID], su.[SuburbName], su.[SuburbPostcode],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"st.[StateID], st"& _ 
                ".[StateName],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"ct.[CompanyTypeID], ct.[CompanyTypeDesc], ct.[Co"& _ 
                "mpanyTypeInactive],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"e.[EmployeeID], e.[EmployeeFirstName], "& _ 
                "e.[EmployeeLastName], e.[EmployeePhone], e.[EmployeeNote], e.[EmployeeInactive],"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"ep.[EmployeePosition]"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"FR"& _ 
                "OM [DeliveryEvent] de"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN [Orders] o ON o.[OrderID] ="& _ 
                " de.[OrderID]"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN [Delivery] d ON d.[DeliveryID] = de"& _ 
                ".[DeliveryID]"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN [DeliveryDetails] dd ON dd.[OrderID]"& _ 
                " = de.[OrderID] AND dd.[DeliveryID] = de.[DeliveryID]"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER J"& _ 
                "OIN [Vehicle] v ON v.[VehicleID] = d.[VehicleID]"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOI"& _ 
                "N [Company] c ON c.[CompanyID] = o.[CompanyID]"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN [S"& _ 
                "uburb] su ON su.[SuburbID] = c.[SuburbID]"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN [State] st"& _ 
                " ON st.[StateID] = c.[StateID]"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN [CompanyType] ct O"& _ 
                "N ct.[CompanyTypeID] = c.[CompanyTypeID]"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN [Employee]"& _ 
                " e ON e.[EmployeeID] = de.[DeliverEmployeeID]"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN [Em"& _ 
                "ployeePosition] ep ON ep.[EmployeePositionID] = e.[EmployeePositionID]"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"ORDER BY de.[DeliveryAcceptTimestamp] A"& _ 
                "SC"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As dsPodDeliveries.DeliveriesDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
        Public Overloads Overridable Function GetData() As dsPodDeliveries.DeliveriesDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Dim dataTable As dsPodDeliveries.DeliveriesDataTable = New dsPodDeliveries.DeliveriesDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
    End Class
    
End Namespace
