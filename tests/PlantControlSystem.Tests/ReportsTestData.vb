Imports System.Data.SqlClient
Imports System.IO
Imports DatabaseUpgrade

''' <summary>
''' Gives a second (RALBETO) database the program's own schema and a few rows for the delivery, returns and
''' hooks-on-loan screens: one driver, vehicle and customer, one delivered order with a signature and a photo,
''' one return with a photo, and the Licensed* keys the reports read.
''' </summary>
Friend Module ReportsTestData

    ''' <summary>
    ''' Set by CreateRalbetoDatabase and read by Insert for each table's columns, so
    ''' CreateRalbetoDatabase must run before SeedReportRows; otherwise FindTable is called on
    ''' Nothing and the seeding fails.
    ''' </summary>
    Private m_dbSchema As Database

    Public Sub CreateRalbetoDatabase(ByVal strConnectionString As String)
        ' No table names are passed, so every table of the RALBETO schema file that the database
        ' lacks is made, and all of them come back for Insert to read.
        m_dbSchema = SchemaTables.CreateTables(strConnectionString, "RALBETO")
    End Sub

    Public Sub SeedReportRows(ByVal strConnectionString As String)
        Using cn As New SqlConnection(strConnectionString)
            cn.Open()
            ' Each key K becomes the Config row "LicensedK" with the value "Licensed K"; for
            ' example, "Company" gives LicensedCompany = "Licensed Company", which the delivery
            ' report test reads back.
            For Each strKey As String In {"AddressCountry", "AddressPostcode", "AddressState", "AddressStreet", "AddressSuburb", "Company", "CompanyABN", "Email", "Tel"}
                Insert(cn, "Config", "fldConfigKey", "Licensed" & strKey, "fldConfigValue", "Licensed " & strKey)
            Next
            ' The literal 1s used as foreign keys below rely on each row here being the first in
            ' its table, so that its identity value is 1.
            Insert(cn, "EmployeePosition", "EmployeePosition", "Driver")
            Insert(cn, "Employee", "EmployeeFirstName", "Dan", "EmployeeLastName", "Driver", "EmployeePositionID", 1)
            Insert(cn, "Vehicle", "CarPlate", "ABC123", "VehicleModel", "Van")
            Insert(cn, "State", "StateName", "NSW")
            Insert(cn, "Suburb", "SuburbName", "Newtown", "SuburbPostcode", "2042")
            Insert(cn, "CompanyType", "CompanyTypeDesc", "Retail")
            ' Four hooks on loan give the hooks-on-loan screen a company to list by default.
            Insert(cn, "Company", "CompanyName", "Corner Butcher", "CompanyAddress", "1 King St", "SuburbID", 1, "StateID", 1, "CompanyTypeID", 1, "HooksOnLoan", 4)
            Insert(cn, "Product", "ProductDescription", "Lamb leg", "ProductWeightBased", True)
            Insert(cn, "Orders", "CompanyID", 1, "OrderNo", "ORD-1", "OrderDelivery", True, "OrderedDate", Date.Today)
            Insert(cn, "OrdersDetails", "OrderID", 1, "ProductID", 1, "OrderItemWeight", 12.5D, "OrderItemQuantity", 3D)
            Insert(cn, "Delivery", "VehicleID", 1, "EmployeeID", 1, "DeliveryDate", Date.Today)
            Insert(cn, "DeliveryDetails", "DeliveryID", 1, "OrderID", 1, "DeliveryPriority", 1, "DeliveryInstructions", "Back door")
            ' The signature is ImageBytes(Color.Navy); the test that clears it restores it with
            ' the same call, so the report tests keep seeing a PNG signature.
            Insert(cn, "DeliveryEvent", "DeliveryID", 1, "OrderID", 1, "DeliveryAcceptPerson", "Sam Shop", "DeliveryAcceptSignature", ImageBytes(Color.Navy),
                   "PaymentType", "Cash", "PaymentAmount", 42.5D, "DeliveryAcceptTimestamp", Date.Now, "DeliverEmployeeID", 1, "DeliveredCartonCount", 2, "DeliveredHookCount", 1)
            ' The return names its customer by text in CompanyName, not by a Company key.
            Insert(cn, "Returns", "VehicleID", 1, "EmployeeID", 1, "CompanyName", "Corner Butcher", "InvoiceNo", "INV-7", "TimeStamp", Date.Now, "CartonCount", 1, "Notes", "Damaged carton")
            ' One photo is tied to return 1 and one to delivery event 1. If the link column left
            ' out here has one of Insert's default types, it gets that plain value rather than
            ' NULL.
            Insert(cn, "Photos", "VehicleID", 1, "EmployeeID", 1, "Image", ImageBytes(Color.DarkRed), "ReturnID", 1, "TimeStamp", Date.Now)
            Insert(cn, "Photos", "VehicleID", 1, "EmployeeID", 1, "Image", ImageBytes(Color.DarkGreen), "DeliveryEventID", 1, "TimeStamp", Date.Now)
        End Using
    End Sub

    ''' <summary>A small picture with a stroke across it, as PNG bytes.</summary>
    Public Function ImageBytes(ByVal clr As Color) As Byte()
        Using bmp As New Bitmap(160, 80)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ' A navy, dark red or dark green stroke, 4 pixels wide, from (10, 60) to (150, 20)
                ' on a white 160 by 80 picture, makes each image easy to tell apart.
                g.DrawLine(New Pen(clr, 4), 10, 60, 150, 20)
            End Using
            Using ms As New MemoryStream()
                ' The save runs after the Graphics is disposed, so the stroke is in the bitmap.
                ' ToArray copies the whole stream, whatever its position.
                bmp.Save(ms, Imaging.ImageFormat.Png)
                Return ms.ToArray()
            End Using
        End Using
    End Function

    ''' <summary>Inserts a row, giving every NOT NULL-like column the schema names a plain value unless one is given.</summary>
    Private Sub Insert(ByVal cn As SqlConnection, ByVal strTable As String, ByVal ParamArray aobjPairs As Object())
        ' Names compare without case, so a value given as "carplate" still stops the default for
        ' column CarPlate and no column is listed twice.
        Dim dicValues As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        ' Arguments alternate name, value; an odd count makes aobjPairs(i + 1) run past the end.
        For i As Integer = 0 To aobjPairs.Length - 1 Step 2
            dicValues(CStr(aobjPairs(i))) = aobjPairs(i + 1)
        Next
        For Each col As Column In m_dbSchema.FindTable(strTable).Columns
            ' Identity columns are never given, because SQL Server assigns them.
            If col.Identity OrElse dicValues.ContainsKey(col.Name) Then Continue For
            ' A type matched by none of the branches (a binary or float column, say) is left out
            ' of the INSERT, so the database's own default or NULL applies. Example:
            ' "nvarchar(50)" gets "", "smallint" gets 0 and "decimal(18,2)" gets 0.
            Dim strType As String = col.Type.ToLowerInvariant()
            If strType.Contains("char") Then
                dicValues(col.Name) = ""
            ElseIf strType = "bit" Then
                dicValues(col.Name) = False
            ElseIf strType = "datetime" Then
                dicValues(col.Name) = Date.Today
            ElseIf strType.Contains("int") OrElse strType = "money" OrElse strType.StartsWith("decimal") Then
                dicValues(col.Name) = 0
            End If
        Next
        ' Columns and parameters come from the same dictionary, so key i pairs with @pi; with
        ' three values the text ends "VALUES (@p0, @p1, @p2)".
        Using cm As New SqlCommand("INSERT INTO [" & strTable & "] ([" & String.Join("], [", dicValues.Keys) & "]) VALUES (@p" & String.Join(", @p", Enumerable.Range(0, dicValues.Count)) & ")", cn)
            Dim i As Integer = 0
            For Each kv As KeyValuePair(Of String, Object) In dicValues
                ' AddWithValue takes the SQL type from each value's .NET type, such as Byte() for
                ' the images or Decimal for 12.5D.
                cm.Parameters.AddWithValue("@p" & i, kv.Value)
                i += 1
            Next
            cm.ExecuteNonQuery()
        End Using
    End Sub

End Module
