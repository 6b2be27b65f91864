' Builds a strongly typed company table and its row type on top of ADO.NET's DataTable. InitClass
' creates the 54 columns in a fixed order and caches each one in an m_dc field. InitVars re-binds
' those fields by name when the schema is copied rather than built. AddCompanyRow fills a new row
' by position in that same order. Every row is created through NewRowFromBuilder, which lets the
' CType casts in NewCompanyRow, AddCompanyRow and the four row-event overrides succeed; those
' overrides relay each base notification as a typed event. Column order is the contract shared by
' InitClass and AddCompanyRow, so both must change together.
Imports System.Data

Partial Friend NotInheritable Class clsRalbetoDbCompany

    Partial Friend Class clsRalbetoDtCompany
        Inherits TypedTableBase(Of clsRalbetoDrCompany)

        ''' <summary>
        ''' These events carry the row already typed as clsRalbetoDrCompany. They fire after the
        ''' matching base DataTable event.
        ''' </summary>
        Public Event CompanyRowChanged As CompanyRowChangeEventHandler
        Public Event CompanyRowDeleting As CompanyRowChangeEventHandler
        Public Event CompanyRowDeleted As CompanyRowChangeEventHandler

        ''' <summary>
        ''' Appends a row the caller built, usually one from NewCompanyRow, and raises RowChanging
        ''' and RowChanged with action Add. The 13 columns from CompanyID to CompanyCode disallow
        ''' DBNull and InitClass gives them no default value, so adding a fresh row before all of
        ''' them are filled throws NoNullAllowedException. A row that already belongs to this table,
        ''' or to another table, is rejected with ArgumentException.
        ''' </summary>
        Public Sub AddCompanyRow(ByVal row As clsRalbetoDrCompany)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and appends a row in one call, and the parameters map to columns by
        ''' position, not by name. Each value-typed parameter, such as CompanyEditDate, GroupID or
        ''' CountryID, always stores a value even though its column allows DBNull. To leave such a
        ''' column null, create the row with NewCompanyRow, put DBNull.Value in that column through
        ''' the base indexer, then pass the row to the other overload.
        ''' </summary>
        Public Function AddCompanyRow( _
                    ByVal CompanyID As Integer, _
                    ByVal SuburbID As Integer, _
                    ByVal CompanyName As String, _
                    ByVal CompanyAddress As String, _
                    ByVal StateID As Integer, _
                    ByVal CompanyPricingLevel As Short, _
                    ByVal CompanyInactive As Boolean, _
                    ByVal CompanyWebsite As String, _
                    ByVal CompanyTruckRunNo As Integer, _
                    ByVal CompanyDeliveryPriority As Integer, _
                    ByVal CompanyTerminalNo As Short, _
                    ByVal CompanyTypeID As Short, _
                    ByVal CompanyCode As String, _
                    ByVal CompanyPostalAddress As String, _
                    ByVal CompanyStatus As Short, _
                    ByVal CompanyEditDate As Date, _
                    ByVal CompanyRebate As Decimal, _
                    ByVal GroupID As Integer, _
                    ByVal CompanyCreditDays As String, _
                    ByVal CompanyRequiresOrderNo As Boolean, _
                    ByVal CompanyEmailAddress As String, _
                    ByVal CompanyFax As String, _
                    ByVal CompanyTel As String, _
                    ByVal CompanyCustomText3 As String, _
                    ByVal CompanyCustomText2 As String, _
                    ByVal CompanyCustomText1 As String, _
                    ByVal CompanyCustomText5 As String, _
                    ByVal CompanyCustomText4 As String, _
                    ByVal CompanyStandingOrderNoDate As Date, _
                    ByVal CompanyStandingOrderNo As String, _
                    ByVal CompanyNote As String, _
                    ByVal CompanyIsSynch As Boolean, _
                    ByVal CompanyIsEnableCarton As Boolean, _
                    ByVal HQID As Integer, _
                    ByVal CompanyReferenceCode As String, _
                    ByVal HooksOnLoan As Integer, _
                    ByVal CompanyDiscount As Decimal, _
                    ByVal CompanyOrderNote As String, _
                    ByVal CompanySalesNote As String, _
                    ByVal CompanyEntity As String, _
                    ByVal CompanyPostcode As String, _
                    ByVal CompanyContact As String, _
                    ByVal CountryID As System.Guid, _
                    ByVal ExcludeExport As Boolean, _
                    ByVal CompanyNotifyBackOrder As Boolean, _
                    ByVal CompanyReqCtnPacking As Boolean, _
                    ByVal SiteID As Integer, _
                    ByVal CompanyModified As Date, _
                    ByVal CompanyEmailOnExport As Boolean, _
                    ByVal CompanyMargin As Decimal, _
                    ByVal CompanyExoAccNo As String, _
                    ByVal CompanyConsumerKey As String, _
                    ByVal CompanyConsumerSecret As String, _
                    ByVal CompanyABN As String _
                ) As clsRalbetoDrCompany

            ' NewRow goes through NewRowFromBuilder, so this cast holds. The row stays detached,
            ' outside Rows, until the Add below.
            Dim rowCompany As clsRalbetoDrCompany = CType(Me.NewRow, clsRalbetoDrCompany)

            ' Element i of this array is stored in column ordinal i, so the order here must match
            ' the order of the Add calls in InitClass. Worked example: CompanyCode is element 12
            ' and lands in the thirteenth column. The string columns CompanyCustomText3, 2, 1, 5
            ' and 4 occupy ordinals 23 to 27 in that listed order. Swapping CompanyCustomText1 and
            ' CompanyCustomText3 here would therefore store each value in the other's column
            ' without any error, because both are String.
            Dim columnValuesArray() As Object = New Object() { _
                    CompanyID, _
                    SuburbID, _
                    CompanyName, _
                    CompanyAddress, _
                    StateID, _
                    CompanyPricingLevel, _
                    CompanyInactive, _
                    CompanyWebsite, _
                    CompanyTruckRunNo, _
                    CompanyDeliveryPriority, _
                    CompanyTerminalNo, _
                    CompanyTypeID, _
                    CompanyCode, _
                    CompanyPostalAddress, _
                    CompanyStatus, _
                    CompanyEditDate, _
                    CompanyRebate, _
                    GroupID, _
                    CompanyCreditDays, _
                    CompanyRequiresOrderNo, _
                    CompanyEmailAddress, _
                    CompanyFax, _
                    CompanyTel, _
                    CompanyCustomText3, _
                    CompanyCustomText2, _
                    CompanyCustomText1, _
                    CompanyCustomText5, _
                    CompanyCustomText4, _
                    CompanyStandingOrderNoDate, _
                    CompanyStandingOrderNo, _
                    CompanyNote, _
                    CompanyIsSynch, _
                    CompanyIsEnableCarton, _
                    HQID, _
                    CompanyReferenceCode, _
                    HooksOnLoan, _
                    CompanyDiscount, _
                    CompanyOrderNote, _
                    CompanySalesNote, _
                    CompanyEntity, _
                    CompanyPostcode, _
                    CompanyContact, _
                    CountryID, _
                    ExcludeExport, _
                    CompanyNotifyBackOrder, _
                    CompanyReqCtnPacking, _
                    SiteID, _
                    CompanyModified, _
                    CompanyEmailOnExport, _
                    CompanyMargin, _
                    CompanyExoAccNo, _
                    CompanyConsumerKey, _
                    CompanyConsumerSecret, _
                    CompanyABN _
                }

            ' Assigning ItemArray stores each element in its column, checked against that column's
            ' DataType. An element that cannot be stored there throws ArgumentException before the
            ' Add, so nothing is appended and nothing is returned.
            rowCompany.ItemArray = columnValuesArray
            ' The AllowDBNull rules on CompanyID through CompanyCode, and any constraints on the
            ' table, are enforced at this point. If Add throws, the row stays detached and the
            ' exception reaches the caller.
            Me.Rows.Add(rowCompany)
            ' The returned row is the attached instance. Later edits through it change this table
            ' directly and raise the typed change events.
            Return rowCompany

        End Function

        ''' <summary>
        ''' Copies the schema only, not the rows. MyBase.Clone obtains the blank instance through
        ''' CreateInstance, so the result is a clsRalbetoDtCompany and the cast holds. The base copy
        ''' cannot reach this class's private m_dc fields, so InitVars then binds them to the
        ''' clone's own columns. Without that call, the typed column fields of the copy would not
        ''' refer to the copy's columns.
        ''' </summary>
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As clsRalbetoDtCompany = CType(MyBase.Clone, clsRalbetoDtCompany)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base class calls this whenever it needs a blank table of this type, for example
        ''' inside Clone. Returning the typed class is what lets Clone's cast succeed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New clsRalbetoDtCompany()
        End Function

        ''' <summary>
        ''' Looks up each column by name in the current Columns collection and caches it in its
        ''' field, for schemas that InitClass did not build, such as the one Clone copies. The
        ''' string indexer of DataColumnCollection returns Nothing for an absent name, so a schema
        ''' that lacks a column leaves that field Nothing instead of failing here. The failure
        ''' appears only later, where the field is used.
        ''' </summary>
        Friend Sub InitVars()
            ' Each lookup uses the same FieldName constant that InitClass used to create the
            ' column, so a name changed in one place but not the other leaves the field Nothing.
            Me.m_dcCompanyID = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyID)
            Me.m_dcSuburbID = MyBase.Columns(clsRalbetoDbCompany.FieldNameSuburbID)
            Me.m_dcCompanyName = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyName)
            Me.m_dcCompanyAddress = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyAddress)
            Me.m_dcStateID = MyBase.Columns(clsRalbetoDbCompany.FieldNameStateID)
            Me.m_dcCompanyPricingLevel = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyPricingLevel)
            Me.m_dcCompanyInactive = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyInactive)
            Me.m_dcCompanyWebsite = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyWebsite)
            Me.m_dcCompanyTruckRunNo = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyTruckRunNo)
            Me.m_dcCompanyDeliveryPriority = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyDeliveryPriority)
            Me.m_dcCompanyTerminalNo = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyTerminalNo)
            Me.m_dcCompanyTypeID = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyTypeID)
            Me.m_dcCompanyCode = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyCode)
            Me.m_dcCompanyPostalAddress = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyPostalAddress)
            Me.m_dcCompanyStatus = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyStatus)
            Me.m_dcCompanyEditDate = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyEditDate)
            Me.m_dcCompanyRebate = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyRebate)
            Me.m_dcGroupID = MyBase.Columns(clsRalbetoDbCompany.FieldNameGroupID)
            Me.m_dcCompanyCreditDays = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyCreditDays)
            Me.m_dcCompanyRequiresOrderNo = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyRequiresOrderNo)
            Me.m_dcCompanyEmailAddress = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyEmailAddress)
            Me.m_dcCompanyFax = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyFax)
            Me.m_dcCompanyTel = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyTel)
            Me.m_dcCompanyCustomText3 = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyCustomText3)
            Me.m_dcCompanyCustomText2 = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyCustomText2)
            Me.m_dcCompanyCustomText1 = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyCustomText1)
            Me.m_dcCompanyCustomText5 = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyCustomText5)
            Me.m_dcCompanyCustomText4 = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyCustomText4)
            Me.m_dcCompanyStandingOrderNoDate = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyStandingOrderNoDate)
            Me.m_dcCompanyStandingOrderNo = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyStandingOrderNo)
            Me.m_dcCompanyNote = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyNote)
            Me.m_dcCompanyIsSynch = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyIsSynch)
            Me.m_dcCompanyIsEnableCarton = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyIsEnableCarton)
            Me.m_dcHQID = MyBase.Columns(clsRalbetoDbCompany.FieldNameHQID)
            Me.m_dcCompanyReferenceCode = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyReferenceCode)
            Me.m_dcHooksOnLoan = MyBase.Columns(clsRalbetoDbCompany.FieldNameHooksOnLoan)
            Me.m_dcCompanyDiscount = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyDiscount)
            Me.m_dcCompanyOrderNote = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyOrderNote)
            Me.m_dcCompanySalesNote = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanySalesNote)
            Me.m_dcCompanyEntity = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyEntity)
            Me.m_dcCompanyPostcode = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyPostcode)
            Me.m_dcCompanyContact = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyContact)
            Me.m_dcCountryID = MyBase.Columns(clsRalbetoDbCompany.FieldNameCountryID)
            Me.m_dcExcludeExport = MyBase.Columns(clsRalbetoDbCompany.FieldNameExcludeExport)
            Me.m_dcCompanyNotifyBackOrder = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyNotifyBackOrder)
            Me.m_dcCompanyReqCtnPacking = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyReqCtnPacking)
            Me.m_dcSiteID = MyBase.Columns(clsRalbetoDbCompany.FieldNameSiteID)
            Me.m_dcCompanyModified = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyModified)
            Me.m_dcCompanyEmailOnExport = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyEmailOnExport)
            Me.m_dcCompanyMargin = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyMargin)
            Me.m_dcCompanyExoAccNo = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyExoAccNo)
            Me.m_dcCompanyConsumerKey = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyConsumerKey)
            Me.m_dcCompanyConsumerSecret = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyConsumerSecret)
            Me.m_dcCompanyABN = MyBase.Columns(clsRalbetoDbCompany.FieldNameCompanyABN)
        End Sub

        ''' <summary>
        ''' Builds the schema from scratch: it creates each of the 54 columns, sets its nullability
        ''' and adds it, and the Add fixes the column's ordinal. AddCompanyRow's value array depends
        ''' on the order of these Add calls, so a new column must be added here and placed at the
        ''' matching position there. Columns CompanyID through CompanyCode, ordinals 0 to 12,
        ''' disallow DBNull and every later column allows it. Running this on a table that already
        ''' holds these columns would throw DuplicateNameException at the first Add.
        ''' </summary>
        Private Sub InitClass()
            ' A Nothing expression makes this a plain stored column rather than a computed one.
            ' MappingType.Element means the column is written as a child element when the table is
            ' serialized to XML.
            Me.m_dcCompanyID = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            ' InitClass adds no unique constraint on CompanyID; only its nullability is enforced
            ' from here.
            Me.m_dcCompanyID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyID)
            Me.m_dcSuburbID = New DataColumn(clsRalbetoDbCompany.FieldNameSuburbID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcSuburbID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcSuburbID)
            Me.m_dcCompanyName = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyName, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyName.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyName)
            Me.m_dcCompanyAddress = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyAddress, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyAddress.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyAddress)
            Me.m_dcStateID = New DataColumn(clsRalbetoDbCompany.FieldNameStateID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcStateID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcStateID)
            Me.m_dcCompanyPricingLevel = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyPricingLevel, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyPricingLevel.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyPricingLevel)
            Me.m_dcCompanyInactive = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyInactive, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyInactive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyInactive)
            Me.m_dcCompanyWebsite = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyWebsite, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyWebsite.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyWebsite)
            Me.m_dcCompanyTruckRunNo = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyTruckRunNo, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyTruckRunNo.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyTruckRunNo)
            Me.m_dcCompanyDeliveryPriority = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyDeliveryPriority, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyDeliveryPriority.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyDeliveryPriority)
            Me.m_dcCompanyTerminalNo = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyTerminalNo, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyTerminalNo.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyTerminalNo)
            Me.m_dcCompanyTypeID = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyTypeID, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyTypeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyTypeID)
            Me.m_dcCompanyCode = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyCode.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcCompanyCode)
            Me.m_dcCompanyPostalAddress = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyPostalAddress, GetType(System.String), Nothing, System.Data.MappingType.Element)
            ' CompanyPostalAddress, ordinal 13, is the first nullable column. From here on each
            ' column sets AllowDBNull True, so a row may leave it empty.
            Me.m_dcCompanyPostalAddress.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyPostalAddress)
            Me.m_dcCompanyStatus = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyStatus, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyStatus.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyStatus)
            Me.m_dcCompanyEditDate = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyEditDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyEditDate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyEditDate)
            Me.m_dcCompanyRebate = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyRebate, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyRebate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyRebate)
            Me.m_dcGroupID = New DataColumn(clsRalbetoDbCompany.FieldNameGroupID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcGroupID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcGroupID)
            Me.m_dcCompanyCreditDays = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyCreditDays, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyCreditDays.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyCreditDays)
            Me.m_dcCompanyRequiresOrderNo = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyRequiresOrderNo, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyRequiresOrderNo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyRequiresOrderNo)
            Me.m_dcCompanyEmailAddress = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyEmailAddress, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyEmailAddress.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyEmailAddress)
            Me.m_dcCompanyFax = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyFax, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyFax.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyFax)
            Me.m_dcCompanyTel = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyTel, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyTel.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyTel)
            Me.m_dcCompanyCustomText3 = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyCustomText3, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyCustomText3.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyCustomText3)
            Me.m_dcCompanyCustomText2 = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyCustomText2, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyCustomText2.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyCustomText2)
            Me.m_dcCompanyCustomText1 = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyCustomText1, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyCustomText1.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyCustomText1)
            Me.m_dcCompanyCustomText5 = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyCustomText5, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyCustomText5.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyCustomText5)
            Me.m_dcCompanyCustomText4 = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyCustomText4, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyCustomText4.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyCustomText4)
            Me.m_dcCompanyStandingOrderNoDate = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyStandingOrderNoDate, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyStandingOrderNoDate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyStandingOrderNoDate)
            Me.m_dcCompanyStandingOrderNo = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyStandingOrderNo, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyStandingOrderNo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyStandingOrderNo)
            Me.m_dcCompanyNote = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyNote, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyNote.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyNote)
            Me.m_dcCompanyIsSynch = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyIsSynch, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyIsSynch.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyIsSynch)
            Me.m_dcCompanyIsEnableCarton = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyIsEnableCarton, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyIsEnableCarton.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyIsEnableCarton)
            Me.m_dcHQID = New DataColumn(clsRalbetoDbCompany.FieldNameHQID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcHQID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcHQID)
            Me.m_dcCompanyReferenceCode = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyReferenceCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyReferenceCode.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyReferenceCode)
            Me.m_dcHooksOnLoan = New DataColumn(clsRalbetoDbCompany.FieldNameHooksOnLoan, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcHooksOnLoan.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcHooksOnLoan)
            Me.m_dcCompanyDiscount = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyDiscount, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyDiscount.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyDiscount)
            Me.m_dcCompanyOrderNote = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyOrderNote, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyOrderNote.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyOrderNote)
            Me.m_dcCompanySalesNote = New DataColumn(clsRalbetoDbCompany.FieldNameCompanySalesNote, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanySalesNote.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanySalesNote)
            Me.m_dcCompanyEntity = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyEntity, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyEntity.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyEntity)
            Me.m_dcCompanyPostcode = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyPostcode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyPostcode.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyPostcode)
            Me.m_dcCompanyContact = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyContact, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyContact.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyContact)
            ' CountryID is the only Guid column, and AddCompanyRow takes a System.Guid for it, so
            ' the value arrives already in the column's type.
            Me.m_dcCountryID = New DataColumn(clsRalbetoDbCompany.FieldNameCountryID, GetType(System.Guid), Nothing, System.Data.MappingType.Element)
            Me.m_dcCountryID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCountryID)
            Me.m_dcExcludeExport = New DataColumn(clsRalbetoDbCompany.FieldNameExcludeExport, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcExcludeExport.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcExcludeExport)
            Me.m_dcCompanyNotifyBackOrder = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyNotifyBackOrder, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyNotifyBackOrder.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyNotifyBackOrder)
            Me.m_dcCompanyReqCtnPacking = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyReqCtnPacking, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyReqCtnPacking.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyReqCtnPacking)
            Me.m_dcSiteID = New DataColumn(clsRalbetoDbCompany.FieldNameSiteID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            Me.m_dcSiteID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcSiteID)
            Me.m_dcCompanyModified = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyModified, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyModified.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyModified)
            Me.m_dcCompanyEmailOnExport = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyEmailOnExport, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyEmailOnExport.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyEmailOnExport)
            Me.m_dcCompanyMargin = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyMargin, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyMargin.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyMargin)
            Me.m_dcCompanyExoAccNo = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyExoAccNo, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyExoAccNo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyExoAccNo)
            Me.m_dcCompanyConsumerKey = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyConsumerKey, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyConsumerKey.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyConsumerKey)
            Me.m_dcCompanyConsumerSecret = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyConsumerSecret, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyConsumerSecret.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyConsumerSecret)
            Me.m_dcCompanyABN = New DataColumn(clsRalbetoDbCompany.FieldNameCompanyABN, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCompanyABN.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcCompanyABN)
        End Sub

        ''' <summary>
        ''' Creates a detached row with this table's schema that is not in Rows until it is passed
        ''' to AddCompanyRow. InitClass sets no DefaultValue, so every column starts as DBNull, and
        ''' the 13 non-null columns must be set before the row is added.
        ''' </summary>
        Public Function NewCompanyRow() As clsRalbetoDrCompany
            Return CType(Me.NewRow, clsRalbetoDrCompany)
        End Function

        ''' <summary>
        ''' Every row this table creates, including those from NewRow and from loading data, is a
        ''' clsRalbetoDrCompany. The CType casts in this class rely on that.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            ' The builder carries the table and record slot that the base class prepared, and
            ' passing it on links the new row to this table.
            Return New clsRalbetoDrCompany(builder)
        End Function

        ''' <summary>
        ''' This tells the base DataTable which row type to use when it allocates row arrays, so
        ''' those arrays hold clsRalbetoDrCompany.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsRalbetoDrCompany)
        End Function

        ''' <summary>
        ''' Runs the base handler first, so ordinary RowChanged subscribers see the change before
        ''' the typed ones do. The test reads the hidden backing field that VB creates for the
        ''' CompanyRowChanged event. When nobody has subscribed, it skips building the typed event
        ''' args.
        ''' </summary>
        Protected Overloads Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CompanyRowChangedEvent) Is Nothing) Then
                ' The cast relies on NewRowFromBuilder. e.Action passes through unchanged, for
                ' example Add from AddCompanyRow or Change after an edit is committed.
                RaiseEvent CompanyRowChanged(Me, New clsRalbetoDtCompanyRowChangeEventArgs(CType(e.Row, clsRalbetoDrCompany), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a change is committed. An exception thrown by a CompanyRowChanging handler
        ''' propagates out of the Add or edit that caused it.
        ''' </summary>
        Protected Overloads Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CompanyRowChangingEvent) Is Nothing) Then
                RaiseEvent CompanyRowChanging(Me, New clsRalbetoDtCompanyRowChangeEventArgs(CType(e.Row, clsRalbetoDrCompany), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By this point the row is in the Deleted state, so a handler that reads the current
        ''' values of e.Row can get DeletedRowInaccessibleException. Values that are needed should
        ''' be captured in CompanyRowDeleting instead.
        ''' </summary>
        Protected Overloads Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CompanyRowDeletedEvent) Is Nothing) Then
                RaiseEvent CompanyRowDeleted(Me, New clsRalbetoDtCompanyRowChangeEventArgs(CType(e.Row, clsRalbetoDrCompany), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Fires before the row is marked deleted, so its values are still readable in a
        ''' CompanyRowDeleting handler.
        ''' </summary>
        Protected Overloads Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CompanyRowDeletingEvent) Is Nothing) Then
                RaiseEvent CompanyRowDeleting(Me, New clsRalbetoDtCompanyRowChangeEventArgs(CType(e.Row, clsRalbetoDrCompany), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove discards the row outright rather than marking it Deleted, so no pending
        ''' delete remains for a later save to act on. The row's Delete method is the choice when
        ''' the removal must be kept as a tracked change.
        ''' </summary>
        Public Sub RemoveCompanyRow(ByVal row As clsRalbetoDrCompany)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature shared by the typed events. e wraps the row already cast to
        ''' clsRalbetoDrCompany, together with the DataRowAction from the base event.
        ''' </summary>
        Public Delegate Sub CompanyRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtCompanyRowChangeEventArgs)

    End Class

    Partial Friend Class clsRalbetoDrCompany
        Inherits DataRow

        ''' <summary>
        ''' Holds the owning company table as clsRalbetoDtCompany rather than as the base DataTable.
        ''' </summary>
        Private m_dtCompany As clsRalbetoDtCompany

    End Class

End Class
