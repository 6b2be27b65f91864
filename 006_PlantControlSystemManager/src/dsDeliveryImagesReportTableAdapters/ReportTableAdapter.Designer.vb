Option Strict Off
Option Explicit On

Namespace dsDeliveryImagesReportTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Class ReportTableAdapter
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
            tableMapping.DataSetTable = "Report"
            tableMapping.ColumnMappings.Add("DeliveryID", "DeliveryID")
            tableMapping.ColumnMappings.Add("VehicleID", "VehicleID")
            tableMapping.ColumnMappings.Add("EmployeeID", "EmployeeID")
            tableMapping.ColumnMappings.Add("DeliveryDate", "DeliveryDate")
            tableMapping.ColumnMappings.Add("DeliveryInactive", "DeliveryInactive")
            tableMapping.ColumnMappings.Add("DeliveryID1", "DeliveryID1")
            tableMapping.ColumnMappings.Add("OrderID", "OrderID")
            tableMapping.ColumnMappings.Add("DeliveryPriority", "DeliveryPriority")
            tableMapping.ColumnMappings.Add("DeliveryInstructions", "DeliveryInstructions")
            tableMapping.ColumnMappings.Add("DeliveryAcceptPerson", "DeliveryAcceptPerson")
            tableMapping.ColumnMappings.Add("DeliveryAcceptSignature", "DeliveryAcceptSignature")
            tableMapping.ColumnMappings.Add("DeliveryComplete", "DeliveryComplete")
            tableMapping.ColumnMappings.Add("PaymentType", "PaymentType")
            tableMapping.ColumnMappings.Add("PaymentAmount", "PaymentAmount")
            tableMapping.ColumnMappings.Add("CompanyID", "CompanyID")
            tableMapping.ColumnMappings.Add("SuburbID", "SuburbID")
            tableMapping.ColumnMappings.Add("CompanyName", "CompanyName")
            tableMapping.ColumnMappings.Add("CompanyAddress", "CompanyAddress")
            tableMapping.ColumnMappings.Add("StateID", "StateID")
            tableMapping.ColumnMappings.Add("CompanyPricingLevel", "CompanyPricingLevel")
            tableMapping.ColumnMappings.Add("CompanyInactive", "CompanyInactive")
            tableMapping.ColumnMappings.Add("CompanyWebsite", "CompanyWebsite")
            tableMapping.ColumnMappings.Add("CompanyTruckRunNo", "CompanyTruckRunNo")
            tableMapping.ColumnMappings.Add("CompanyDeliveryPriority", "CompanyDeliveryPriority")
            tableMapping.ColumnMappings.Add("CompanyTerminalNo", "CompanyTerminalNo")
            tableMapping.ColumnMappings.Add("CompanyTypeID", "CompanyTypeID")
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
            tableMapping.ColumnMappings.Add("CompanyCustomText3", "CompanyCustomText3")
            tableMapping.ColumnMappings.Add("CompanyCustomText2", "CompanyCustomText2")
            tableMapping.ColumnMappings.Add("CompanyCustomText1", "CompanyCustomText1")
            tableMapping.ColumnMappings.Add("CompanyCustomText5", "CompanyCustomText5")
            tableMapping.ColumnMappings.Add("CompanyCustomText4", "CompanyCustomText4")
            tableMapping.ColumnMappings.Add("CompanyStandingOrderNoDate", "CompanyStandingOrderNoDate")
            tableMapping.ColumnMappings.Add("CompanyStandingOrderNo", "CompanyStandingOrderNo")
            tableMapping.ColumnMappings.Add("CompanyNote", "CompanyNote")
            tableMapping.ColumnMappings.Add("SuburbID1", "SuburbID1")
            tableMapping.ColumnMappings.Add("SuburbName", "SuburbName")
            tableMapping.ColumnMappings.Add("SuburbPostcode", "SuburbPostcode")
            tableMapping.ColumnMappings.Add("StateID1", "StateID1")
            tableMapping.ColumnMappings.Add("StateName", "StateName")
            tableMapping.ColumnMappings.Add("EmployeeID1", "EmployeeID1")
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
            tableMapping.ColumnMappings.Add("OrderLockDateTime", "OrderLockDateTime")
            tableMapping.ColumnMappings.Add("OrderLocked", "OrderLocked")
            tableMapping.ColumnMappings.Add("OrderID1", "OrderID1")
            tableMapping.ColumnMappings.Add("CompanyID1", "CompanyID1")
            tableMapping.ColumnMappings.Add("DeliveredCartonCount", "DeliveredCartonCount")
            tableMapping.ColumnMappings.Add("DeliveredHookCount", "DeliveredHookCount")
            tableMapping.ColumnMappings.Add("DeliveryAcceptTimestamp", "DeliveryAcceptTimestamp")
            tableMapping.ColumnMappings.Add("EmployeeFirstName", "EmployeeFirstName")
            tableMapping.ColumnMappings.Add("EmployeeLastName", "EmployeeLastName")
            tableMapping.ColumnMappings.Add("EmployeePhone", "EmployeePhone")
            tableMapping.ColumnMappings.Add("EmployeePositionID", "EmployeePositionID")
            tableMapping.ColumnMappings.Add("EmployeeNote", "EmployeeNote")
            tableMapping.ColumnMappings.Add("EmployeeInactive", "EmployeeInactive")
            tableMapping.ColumnMappings.Add("EmployeeDomainUser", "EmployeeDomainUser")
            tableMapping.ColumnMappings.Add("EmployeeMaster", "EmployeeMaster")
            tableMapping.ColumnMappings.Add("EmployeeID2", "EmployeeID2")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlClient.SqlConnection()
            Me._connection.ConnectionString = "Data Source=(local)\SQLEXPRESS;Initial Catalog=RALBETO;User ID=sa;Password=YOUR_PASSWORD"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlClient.SqlCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.SqlClient.SqlCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT d.*, e.*, o.*, dd.*, c.*, su.*, st.*"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"FROM Delivery d INNER JOIN DeliveryDetails dd ON dd.Del"& _ 
                "iveryID = d.DeliveryID"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN Employee e ON d.EmployeeID = e.Employ"& _ 
                "eeID"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN Orders o ON o.OrderID = dd.OrderID"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN Com"& _ 
                "pany c ON c.CompanyID = o.CompanyID"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN Suburb su ON su.SuburbID = c.Suburb"& _ 
                "ID"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"INNER JOIN State st ON st.StateID = c.StateID"
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As dsDeliveryImagesReport.ReportDataTable) As Integer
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
        Public Overloads Overridable Function GetData() As dsDeliveryImagesReport.ReportDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Dim dataTable As dsDeliveryImagesReport.ReportDataTable = New dsDeliveryImagesReport.ReportDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
    End Class
    
End Namespace
