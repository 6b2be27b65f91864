' Writes one new row to the Company table and returns the identity value the database generated
' for it. The constant pairs at the top give each column's name and the SqlDbType used to bind it.
' Insert takes every column except CompanyID as an argument and binds each one to a named
' parameter. It then runs the INSERT and asks the same open connection for SELECT @@Identity,
' returning that number. Both commands share a single connection that exists only for the call, so
' nothing is kept between calls. Any failure other than a thread abort reaches the caller as an
' ApplicationException that wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

	'Table fields.
	Public Const FieldNameCompanyID As String = "CompanyID"
	Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.Int
	''' <summary>
	''' Each column has two constants: a FieldName holding the column name exactly as it is spelled
	''' in the table, and a FieldType holding its SqlDbType. Insert spells out its column list and
	''' parameter types as literals and does not read these constants. A rename or type change here
	''' must therefore also be made by hand in the SQL text and in the matching Parameters.Add call.
	''' </summary>
	Public Const FieldNameSuburbID As String = "SuburbID"
	Public Const FieldTypeSuburbID As SqlDbType = SqlDbType.Int
	Public Const FieldNameCompanyName As String = "CompanyName"
	Public Const FieldTypeCompanyName As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyAddress As String = "CompanyAddress"
	Public Const FieldTypeCompanyAddress As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameStateID As String = "StateID"
	Public Const FieldTypeStateID As SqlDbType = SqlDbType.Int
	Public Const FieldNameCompanyPricingLevel As String = "CompanyPricingLevel"
	''' <summary>
	''' SmallInt columns are filled from VB Short values, so they hold -32768 through 32767. A
	''' larger Integer has to be narrowed by the caller before it can be passed to Insert.
	''' </summary>
	Public Const FieldTypeCompanyPricingLevel As SqlDbType = SqlDbType.SmallInt
	Public Const FieldNameCompanyInactive As String = "CompanyInactive"
	''' <summary>
	''' Bit columns are filled from Boolean values: True is stored as 1 and False as 0.
	''' </summary>
	Public Const FieldTypeCompanyInactive As SqlDbType = SqlDbType.Bit
	Public Const FieldNameCompanyWebsite As String = "CompanyWebsite"
	Public Const FieldTypeCompanyWebsite As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyTruckRunNo As String = "CompanyTruckRunNo"
	Public Const FieldTypeCompanyTruckRunNo As SqlDbType = SqlDbType.Int
	Public Const FieldNameCompanyDeliveryPriority As String = "CompanyDeliveryPriority"
	Public Const FieldTypeCompanyDeliveryPriority As SqlDbType = SqlDbType.Int
	Public Const FieldNameCompanyTerminalNo As String = "CompanyTerminalNo"
	Public Const FieldTypeCompanyTerminalNo As SqlDbType = SqlDbType.SmallInt
	Public Const FieldNameCompanyTypeID As String = "CompanyTypeID"
	Public Const FieldTypeCompanyTypeID As SqlDbType = SqlDbType.SmallInt
	Public Const FieldNameCompanyCode As String = "CompanyCode"
	Public Const FieldTypeCompanyCode As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyPostalAddress As String = "CompanyPostalAddress"
	Public Const FieldTypeCompanyPostalAddress As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyStatus As String = "CompanyStatus"
	Public Const FieldTypeCompanyStatus As SqlDbType = SqlDbType.SmallInt
	Public Const FieldNameCompanyEditDate As String = "CompanyEditDate"
	''' <summary>
	''' DateTime columns are filled from VB Date values, but SQL DateTime covers a narrower range
	''' than VB Date. A value such as Date.MinValue therefore fails when the command runs.
	''' </summary>
	Public Const FieldTypeCompanyEditDate As SqlDbType = SqlDbType.DateTime
	Public Const FieldNameCompanyRebate As String = "CompanyRebate"
	''' <summary>
	''' Money columns keep four decimal places, so a rebate of 2.5 is stored as 2.5000.
	''' </summary>
	Public Const FieldTypeCompanyRebate As SqlDbType = SqlDbType.Money
	Public Const FieldNameGroupID As String = "GroupID"
	Public Const FieldTypeGroupID As SqlDbType = SqlDbType.Int
	Public Const FieldNameCompanyCreditDays As String = "CompanyCreditDays"
	''' <summary>
	''' CompanyCreditDays is stored as text and taken as a String. Any numeric meaning has to be
	''' parsed by whoever reads it.
	''' </summary>
	Public Const FieldTypeCompanyCreditDays As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyRequiresOrderNo As String = "CompanyRequiresOrderNo"
	Public Const FieldTypeCompanyRequiresOrderNo As SqlDbType = SqlDbType.Bit
	Public Const FieldNameCompanyEmailAddress As String = "CompanyEmailAddress"
	Public Const FieldTypeCompanyEmailAddress As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyFax As String = "CompanyFax"
	Public Const FieldTypeCompanyFax As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyTel As String = "CompanyTel"
	Public Const FieldTypeCompanyTel As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyCustomText3 As String = "CompanyCustomText3"
	Public Const FieldTypeCompanyCustomText3 As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyCustomText2 As String = "CompanyCustomText2"
	Public Const FieldTypeCompanyCustomText2 As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyCustomText1 As String = "CompanyCustomText1"
	Public Const FieldTypeCompanyCustomText1 As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyCustomText5 As String = "CompanyCustomText5"
	Public Const FieldTypeCompanyCustomText5 As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyCustomText4 As String = "CompanyCustomText4"
	Public Const FieldTypeCompanyCustomText4 As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyStandingOrderNoDate As String = "CompanyStandingOrderNoDate"
	Public Const FieldTypeCompanyStandingOrderNoDate As SqlDbType = SqlDbType.DateTime
	Public Const FieldNameCompanyStandingOrderNo As String = "CompanyStandingOrderNo"
	Public Const FieldTypeCompanyStandingOrderNo As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyNote As String = "CompanyNote"
	Public Const FieldTypeCompanyNote As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyIsSynch As String = "CompanyIsSynch"
	Public Const FieldTypeCompanyIsSynch As SqlDbType = SqlDbType.Bit
    Public Const FieldNameCompanyIsEnableCarton As String = "CompanyIsEnableCarton"
    Public Const FieldTypeCompanyIsEnableCarton As SqlDbType = SqlDbType.Bit
	Public Const FieldNameHQID As String = "HQID"
	Public Const FieldTypeHQID As SqlDbType = SqlDbType.Int
	Public Const FieldNameCompanyReferenceCode As String = "CompanyReferenceCode"
	Public Const FieldTypeCompanyReferenceCode As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameHooksOnLoan As String = "HooksOnLoan"
	Public Const FieldTypeHooksOnLoan As SqlDbType = SqlDbType.Int
	Public Const FieldNameCompanyDiscount As String = "CompanyDiscount"
	Public Const FieldTypeCompanyDiscount As SqlDbType = SqlDbType.Money
	Public Const FieldNameCompanyOrderNote As String = "CompanyOrderNote"
	Public Const FieldTypeCompanyOrderNote As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanySalesNote As String = "CompanySalesNote"
	Public Const FieldTypeCompanySalesNote As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyEntity As String = "CompanyEntity"
	Public Const FieldTypeCompanyEntity As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyPostcode As String = "CompanyPostcode"
	Public Const FieldTypeCompanyPostcode As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyContact As String = "CompanyContact"
	Public Const FieldTypeCompanyContact As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCountryID As String = "CountryID"
	''' <summary>
	''' CountryID is the only UniqueIdentifier column. Insert takes it as Guid?, so an empty value
	''' becomes NULL.
	''' </summary>
	Public Const FieldTypeCountryID As SqlDbType = SqlDbType.UniqueIdentifier
	Public Const FieldNameExcludeExport As String = "ExcludeExport"
	Public Const FieldTypeExcludeExport As SqlDbType = SqlDbType.Bit
	Public Const FieldNameCompanyNotifyBackOrder As String = "CompanyNotifyBackOrder"
	Public Const FieldTypeCompanyNotifyBackOrder As SqlDbType = SqlDbType.Bit
	Public Const FieldNameCompanyReqCtnPacking As String = "CompanyReqCtnPacking"
	Public Const FieldTypeCompanyReqCtnPacking As SqlDbType = SqlDbType.Bit
	Public Const FieldNameSiteID As String = "SiteID"
	Public Const FieldTypeSiteID As SqlDbType = SqlDbType.Int
	Public Const FieldNameCompanyModified As String = "CompanyModified"
	Public Const FieldTypeCompanyModified As SqlDbType = SqlDbType.DateTime
	Public Const FieldNameCompanyEmailOnExport As String = "CompanyEmailOnExport"
	Public Const FieldTypeCompanyEmailOnExport As SqlDbType = SqlDbType.Bit
    Public Const FieldNameCompanyMargin As String = "CompanyMargin"
    ''' <summary>
    ''' CompanyMargin is the only column bound as Decimal rather than Money.
    ''' </summary>
    Public Const FieldTypeCompanyMargin As SqlDbType = SqlDbType.Decimal
    Public Const FieldNameCompanyExoAccNo As String = "CompanyExoAccNo"
    ''' <summary>
    ''' The last four columns use NVarChar (Unicode text), while the earlier text columns use
    ''' VarChar. Insert's parameter types follow this split, so a new text column needs a binding
    ''' type that matches its table type.
    ''' </summary>
    Public Const FieldTypeCompanyExoAccNo As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameCompanyConsumerKey As String = "CompanyConsumerKey"
    Public Const FieldTypeCompanyConsumerKey As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameCompanyConsumerSecret As String = "CompanyConsumerSecret"
    Public Const FieldTypeCompanyConsumerSecret As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNameCompanyABN As String = "CompanyABN"
    Public Const FieldTypeCompanyABN As SqlDbType = SqlDbType.NVarChar


	Friend Shared Function Insert(ByVal intSuburbID As Integer, ByVal strCompanyName As String, ByVal strCompanyAddress As String, ByVal intStateID As Integer, ByVal shtCompanyPricingLevel As Short, ByVal blnCompanyInactive As Boolean, ByVal strCompanyWebsite As String, ByVal intCompanyTruckRunNo As Integer, ByVal intCompanyDeliveryPriority As Integer, ByVal shtCompanyTerminalNo As Short, ByVal shtCompanyTypeID As Short, ByVal strCompanyCode As String, ByVal strCompanyPostalAddress As String, ByVal shtCompanyStatus As Short?, ByVal dtCompanyEditDate As Date?, ByVal decCompanyRebate As Decimal?, ByVal intGroupID As Integer?, ByVal strCompanyCreditDays As String, ByVal blnCompanyRequiresOrderNo As Boolean?, ByVal strCompanyEmailAddress As String, ByVal strCompanyFax As String, ByVal strCompanyTel As String, ByVal strCompanyCustomText3 As String, ByVal strCompanyCustomText2 As String, ByVal strCompanyCustomText1 As String, ByVal strCompanyCustomText5 As String, ByVal strCompanyCustomText4 As String, ByVal dtCompanyStandingOrderNoDate As Date?, ByVal strCompanyStandingOrderNo As String, ByVal strCompanyNote As String, ByVal blnCompanyIsSynch As Boolean?, ByVal blnCompanyIsEnableCarton As Boolean?, ByVal intHQID As Integer?, ByVal strCompanyReferenceCode As String, ByVal intHooksOnLoan As Integer?, ByVal decCompanyDiscount As Decimal?, ByVal strCompanyOrderNote As String, ByVal strCompanySalesNote As String, ByVal strCompanyEntity As String, ByVal strCompanyPostcode As String, ByVal strCompanyContact As String, ByVal guidCountryID As Guid?, ByVal blnExcludeExport As Boolean?, ByVal blnCompanyNotifyBackOrder As Boolean?, ByVal blnCompanyReqCtnPacking As Boolean?, ByVal intSiteID As Integer?, ByVal dtCompanyModified As Date?, ByVal blnCompanyEmailOnExport As Boolean?, ByVal decCompanyMargin As Decimal?, ByVal strCompanyExoAccNo As String, ByVal strCompanyConsumerKey As String, ByVal strCompanyConsumerSecret As String, ByVal strCompanyABN As String) As Integer

        ' The column list and the VALUES list match one to one by position. Each @ name in VALUES
        ' must have a Parameters.Add call with the same name, because SqlClient binds parameters
        ' by name, not by the order they are added. Adding a column means editing both lists, the
        ' signature and one Add call.
        Const ksqlInsert As String = "INSERT INTO [Company] ([SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]) VALUES (@SuburbID, @CompanyName, @CompanyAddress, @StateID, @CompanyPricingLevel, @CompanyInactive, @CompanyWebsite, @CompanyTruckRunNo, @CompanyDeliveryPriority, @CompanyTerminalNo, @CompanyTypeID, @CompanyCode, @CompanyPostalAddress, @CompanyStatus, @CompanyEditDate, @CompanyRebate, @GroupID, @CompanyCreditDays, @CompanyRequiresOrderNo, @CompanyEmailAddress, @CompanyFax, @CompanyTel, @CompanyCustomText3, @CompanyCustomText2, @CompanyCustomText1, @CompanyCustomText5, @CompanyCustomText4, @CompanyStandingOrderNoDate, @CompanyStandingOrderNo, @CompanyNote, @CompanyIsSynch, @CompanyIsEnableCarton, @HQID, @CompanyReferenceCode, @HooksOnLoan, @CompanyDiscount, @CompanyOrderNote, @CompanySalesNote, @CompanyEntity, @CompanyPostcode, @CompanyContact, @CountryID, @ExcludeExport, @CompanyNotifyBackOrder, @CompanyReqCtnPacking, @SiteID, @CompanyModified, @CompanyEmailOnExport, @CompanyMargin, @CompanyExoAccNo, @CompanyConsumerKey, @CompanyConsumerSecret, @CompanyABN)"

		' Opening the connection is inside the Try, so an unreachable server or bad connection
		' string also comes out as the wrapped ApplicationException.
		Try

			' The connection is scoped to this call. The Using block disposes it even when an
			' exception leaves early, so no connection stays open after a failed insert.
			Using cnDatabase As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				cnDatabase.Open()

				Using cmdInsert As New SqlCommand(ksqlInsert, cnDatabase)
					' Allows 15 seconds for the INSERT. A timeout raises a SqlException, which the
					' Catch at the end wraps.
					cmdInsert.CommandTimeout = 15

					' These twelve values are assigned without a Nothing check. Value types cannot
					' be Nothing here. A String such as strCompanyName that is Nothing, however,
					' sets the parameter Value to null, which SqlClient treats as a parameter that
					' was not supplied, so the command fails instead of writing NULL. Callers must
					' pass a string for these columns, even an empty one.
					cmdInsert.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
					cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
					cmdInsert.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = strCompanyAddress
					cmdInsert.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
					' A Short maps to SmallInt and a Boolean to Bit, matching the FieldType
					' constants for these columns.
					cmdInsert.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = shtCompanyPricingLevel
					cmdInsert.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = blnCompanyInactive
					cmdInsert.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite
					cmdInsert.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = intCompanyTruckRunNo
					cmdInsert.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = intCompanyDeliveryPriority
					cmdInsert.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = shtCompanyTerminalNo
					cmdInsert.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
					cmdInsert.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
					' From here on every argument is optional. Nothing is replaced by DBNull.Value
					' so the column is written as NULL; otherwise the value itself is sent. An
					' empty string is not Nothing, so "" is stored as an empty string, not as
					' NULL.
					If strCompanyPostalAddress Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = strCompanyPostalAddress
					End If
					If shtCompanyStatus Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = DBNull.Value
					Else
						' Assigning a Short? that holds a value boxes the underlying Short, so a
						' status of 3 reaches the server as SmallInt 3. An empty Short? took the
						' branch above and became NULL.
						cmdInsert.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = shtCompanyStatus
					End If
					If dtCompanyEditDate Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = dtCompanyEditDate
					End If
					If decCompanyRebate Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = DBNull.Value
					Else
						' A Decimal? with a value is boxed as a plain Decimal and sent as Money,
						' rounded to four decimal places.
						cmdInsert.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = decCompanyRebate
					End If
					If intGroupID Is Nothing Then
						cmdInsert.Parameters.Add("@GroupID", SqlDbType.Int).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
					End If
					' A value such as "30" is stored as the text "30", not as a number.
					If strCompanyCreditDays Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = strCompanyCreditDays
					End If
					If blnCompanyRequiresOrderNo Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = DBNull.Value
					Else
						' A Boolean? holding False is sent as 0, not NULL. Only an empty Boolean?
						' produces NULL, so True, False and unset stay three distinct states in
						' the column.
						cmdInsert.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = blnCompanyRequiresOrderNo
					End If
					If strCompanyEmailAddress Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = strCompanyEmailAddress
					End If
					If strCompanyFax Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = strCompanyFax
					End If
					If strCompanyTel Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = strCompanyTel
					End If
					' The CustomText parameters are added in the order 3, 2, 1, 5, 4, the same
					' order as the column list. Because binding is by name, reordering these
					' blocks would not change which column receives which value.
					If strCompanyCustomText3 Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = strCompanyCustomText3
					End If
					If strCompanyCustomText2 Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = strCompanyCustomText2
					End If
					If strCompanyCustomText1 Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = strCompanyCustomText1
					End If
					If strCompanyCustomText5 Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = strCompanyCustomText5
					End If
					If strCompanyCustomText4 Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = strCompanyCustomText4
					End If
					' Same rule as CompanyEditDate: Nothing becomes NULL, and any other date must
					' fit the SQL DateTime range.
					If dtCompanyStandingOrderNoDate Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = dtCompanyStandingOrderNoDate
					End If
					If strCompanyStandingOrderNo Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = strCompanyStandingOrderNo
					End If
					If strCompanyNote Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
					End If
					If blnCompanyIsSynch Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = blnCompanyIsSynch
					End If
					If blnCompanyIsEnableCarton Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = blnCompanyIsEnableCarton
					End If
					' HQID, like GroupID and SiteID, is an optional Int that is written as NULL
					' when the Integer? is empty.
					If intHQID Is Nothing Then
						cmdInsert.Parameters.Add("@HQID", SqlDbType.Int).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@HQID", SqlDbType.Int).Value = intHQID
					End If
					If strCompanyReferenceCode Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = strCompanyReferenceCode
					End If
					If intHooksOnLoan Is Nothing Then
						cmdInsert.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = intHooksOnLoan
					End If
					' CompanyDiscount uses Money like CompanyRebate, so both keep four decimal
					' places.
					If decCompanyDiscount Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = decCompanyDiscount
					End If
					If strCompanyOrderNote Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = strCompanyOrderNote
					End If
					If strCompanySalesNote Is Nothing Then
						cmdInsert.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = strCompanySalesNote
					End If
					If strCompanyEntity Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = strCompanyEntity
					End If
					If strCompanyPostcode Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = strCompanyPostcode
					End If
					If strCompanyContact Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = strCompanyContact
					End If
					If guidCountryID Is Nothing Then
						cmdInsert.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
					Else
						' A Guid? with a value is boxed as a Guid and sent as UniqueIdentifier.
						cmdInsert.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = guidCountryID
					End If
					If blnExcludeExport Is Nothing Then
						cmdInsert.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = blnExcludeExport
					End If
					If blnCompanyNotifyBackOrder Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = blnCompanyNotifyBackOrder
					End If
					If blnCompanyReqCtnPacking Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = blnCompanyReqCtnPacking
					End If
					If intSiteID Is Nothing Then
						cmdInsert.Parameters.Add("@SiteID", SqlDbType.Int).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
					End If
					' Insert does not fill in the current time itself. CompanyModified and
					' CompanyEditDate hold only what the caller passes, and Nothing is written as
					' NULL.
					If dtCompanyModified Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = dtCompanyModified
					End If
					If blnCompanyEmailOnExport Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = blnCompanyEmailOnExport
					End If
                    ' No precision or scale is set on this Decimal parameter, so SqlClient derives
                    ' them from the value passed. The server then converts the value to the
                    ' column's own type.
                    If decCompanyMargin Is Nothing Then
                        cmdInsert.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = decCompanyMargin
                    End If
                    ' The NVarChar parameters send text as Unicode, matching the FieldType
                    ' constants for these four columns.
                    If strCompanyExoAccNo Is Nothing Then
                        cmdInsert.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = strCompanyExoAccNo
                    End If
                    If strCompanyConsumerKey Is Nothing Then
                        cmdInsert.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = strCompanyConsumerKey
                    End If
                    ' Handled like the other NVarChar strings: Nothing becomes NULL, and any other
                    ' string, including "", is stored as given.
                    If strCompanyConsumerSecret Is Nothing Then
                        cmdInsert.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = strCompanyConsumerSecret
                    End If
                    If strCompanyABN Is Nothing Then
                        cmdInsert.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdInsert.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = strCompanyABN
                    End If


					' The row count from ExecuteNonQuery is not checked; a failed insert shows up
					' as an exception. The INSERT command is disposed at End Using, but the
					' connection stays open for the identity query that follows.
					cmdInsert.ExecuteNonQuery()

				End Using

				' @@Identity returns the last identity value produced on this connection. It must
				' therefore run on cnDatabase before the connection closes, because a new
				' connection would not see the value produced by the INSERT above.
				Using cmdNewID As New SqlCommand("SELECT @@Identity", cnDatabase)
					' This query also gets 15 seconds, like the INSERT.
					cmdNewID.CommandTimeout = 15
					' @@Identity comes back as a numeric value, which ExecuteScalar hands over as
					' a Decimal, and CType narrows it to Integer. If no identity value was
					' produced, the result is DBNull, the conversion throws, and the Catch turns
					' that into an ApplicationException. Assigning to Insert sets the function's
					' return value.
					Insert = CType(cmdNewID.ExecuteScalar, Integer)
				End Using

				' Closes the connection on the success path. On the error path, End Using releases
				' it instead.
				cnDatabase.Close()
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, so callers see the abort itself instead of an
			' ApplicationException.
			Throw
		Catch Ex As Exception
			' Every other error, from opening the connection through reading the identity, is
			' wrapped here. The new message starts with the method and table name, and the
			' original exception is kept as InnerException. For example, a timeout gives a message
			' beginning "clsRalbetoDbCompany.Insert: Error inserting record to table "Company": "
			' followed by the SqlException text. No row ID is returned in that case.
			Throw New ApplicationException("clsRalbetoDbCompany.Insert: Error inserting record to table ""Company"": " & Ex.Message, Ex)
		End Try

	End Function

End Class
