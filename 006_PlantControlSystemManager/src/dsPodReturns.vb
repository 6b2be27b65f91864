''' <summary>
''' Typed data set of the returns report (ReturnReport.rpt): one Report row per photo of a return, with the
''' return's query columns, the photo and the licensed company's details.
''' </summary>
Partial Public Class dsPodReturns
    Inherits Global.System.Data.DataSet

    Partial Public Class ReportDataTable
        Inherits Global.System.Data.TypedTableBase(Of ReportRow)

        ''' <summary>
        ''' Adds 32 columns by name and type. The ReportRow properties read them back by these
        ''' names, so a renamed column needs its property renamed too. No column sets AllowDBNull,
        ''' so every column accepts DBNull.
        ''' </summary>
        Public Sub New()
            Me.TableName = "Report"
            Me.Columns.Add("ReturnID", GetType(Integer))
            Me.Columns.Add("VehicleID", GetType(Integer))
            Me.Columns.Add("EmployeeID", GetType(Integer))
            Me.Columns.Add("CompanyName", GetType(String))
            Me.Columns.Add("InvoiceNo", GetType(String))
            Me.Columns.Add("Timestamp", GetType(Date))
            Me.Columns.Add("CartonCount", GetType(Integer))
            Me.Columns.Add("HookCount", GetType(Integer))
            Me.Columns.Add("Notes", GetType(String))
            Me.Columns.Add("Emailed", GetType(Boolean))
            Me.Columns.Add("FailureReason", GetType(String))
            Me.Columns.Add("CarPlate", GetType(String))
            Me.Columns.Add("VehicleModel", GetType(String))
            Me.Columns.Add("VehicleNote", GetType(String))
            Me.Columns.Add("VehicleCapacity", GetType(Integer))
            Me.Columns.Add("EmployeeFirstName", GetType(String))
            Me.Columns.Add("EmployeeLastName", GetType(String))
            Me.Columns.Add("EmployeePhone", GetType(String))
            Me.Columns.Add("EmployeePositionID", GetType(Integer))
            Me.Columns.Add("EmployeeNote", GetType(String))
            Me.Columns.Add("EmployeeMaster", GetType(Boolean))
            Me.Columns.Add("EmployeePosition", GetType(String))
            Me.Columns.Add("Image", GetType(Byte()))
            Me.Columns.Add("LicensedAddressCountry", GetType(String))
            Me.Columns.Add("LicensedAddressPostcode", GetType(String))
            Me.Columns.Add("LicensedAddressState", GetType(String))
            Me.Columns.Add("LicensedAddressStreet", GetType(String))
            Me.Columns.Add("LicensedAddressSuburb", GetType(String))
            Me.Columns.Add("LicensedCompany", GetType(String))
            Me.Columns.Add("LicensedCompanyABN", GetType(String))
            Me.Columns.Add("LicensedEmail", GetType(String))
            Me.Columns.Add("LicensedTel", GetType(String))
        End Sub

        ''' <summary>
        ''' The base table calls this when it needs a new table of the same kind, so copies stay
        ''' ReportDataTable and get their columns from the constructor.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ReportDataTable()
        End Function

        ''' <summary>
        ''' Makes NewRow and loaded rows ReportRow objects, which the base TypedTableBase(Of
        ''' ReportRow) hands out when the table is enumerated.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ReportRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row class this table uses, matching NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ReportRow)
        End Function

    End Class

    Partial Public Class ReportRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Friend, so rows come only from the table's NewRowFromBuilder and always belong to a
        ''' table.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' Only ReturnID, Image and the Licensed columns have properties; the others are read by
        ''' name through the row indexer. Casting DBNull to Integer throws, so a row with no
        ''' ReturnID fails here.
        ''' </summary>
        Public ReadOnly Property ReturnID() As Integer
            Get
                Return CType(Me("ReturnID"), Integer)
            End Get
        End Property

        ''' <summary>
        ''' Holds the photo's bytes. The getter throws on DBNull, so callers check IsNull("Image")
        ''' before reading it.
        ''' </summary>
        Public Property Image() As Byte()
            Get
                Return CType(Me("Image"), Byte())
            End Get
            Set(ByVal value As Byte())
                Me("Image") = value
            End Set
        End Property

        ''' <summary>
        ''' Clears the photo by storing DBNull, after which the Image getter cannot be used until a
        ''' new array is set.
        ''' </summary>
        Public Sub SetImageNull()
            Me("Image") = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' CType of DBNull to String throws InvalidCastException, so each Licensed getter needs a
        ''' value in its column. The setters store whatever text they are given.
        ''' </summary>
        Public Property LicensedAddressCountry() As String
            Get
                Return CType(Me("LicensedAddressCountry"), String)
            End Get
            Set(ByVal value As String)
                Me("LicensedAddressCountry") = value
            End Set
        End Property

        Public Property LicensedAddressPostcode() As String
            Get
                Return CType(Me("LicensedAddressPostcode"), String)
            End Get
            Set(ByVal value As String)
                Me("LicensedAddressPostcode") = value
            End Set
        End Property

        Public Property LicensedAddressState() As String
            Get
                Return CType(Me("LicensedAddressState"), String)
            End Get
            Set(ByVal value As String)
                Me("LicensedAddressState") = value
            End Set
        End Property

        Public Property LicensedAddressStreet() As String
            Get
                Return CType(Me("LicensedAddressStreet"), String)
            End Get
            Set(ByVal value As String)
                Me("LicensedAddressStreet") = value
            End Set
        End Property

        Public Property LicensedAddressSuburb() As String
            Get
                Return CType(Me("LicensedAddressSuburb"), String)
            End Get
            Set(ByVal value As String)
                Me("LicensedAddressSuburb") = value
            End Set
        End Property

        Public Property LicensedCompany() As String
            Get
                Return CType(Me("LicensedCompany"), String)
            End Get
            Set(ByVal value As String)
                Me("LicensedCompany") = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as text, like the other Licensed columns, so the value is stored exactly as set,
        ''' with no number conversion.
        ''' </summary>
        Public Property LicensedCompanyABN() As String
            Get
                Return CType(Me("LicensedCompanyABN"), String)
            End Get
            Set(ByVal value As String)
                Me("LicensedCompanyABN") = value
            End Set
        End Property

        Public Property LicensedEmail() As String
            Get
                Return CType(Me("LicensedEmail"), String)
            End Get
            Set(ByVal value As String)
                Me("LicensedEmail") = value
            End Set
        End Property

        ''' <summary>
        ''' A string column, so spaces, brackets or a leading plus in the number survive unchanged.
        ''' </summary>
        Public Property LicensedTel() As String
            Get
                Return CType(Me("LicensedTel"), String)
            End Get
            Set(ByVal value As String)
                Me("LicensedTel") = value
            End Set
        End Property

    End Class

End Class
