' Writes one row of the Company table with a single parameterized UPDATE, run on a connection that
' the caller supplies. The SQL text names every editable column and finds the row by CompanyID.
' Each method argument is then bound to its matching @-parameter, and any Nothing string or empty
' Nullable becomes DBNull, so that column is set to SQL NULL. The command runs once and is then
' disposed. The connection is neither opened nor closed here, so the caller must open it before
' the call and still owns it afterward. Any failure other than a thread abort is wrapped in an
' ApplicationException, which keeps the SqlClient error as its inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region "Data Access Methods - Update"

	''' <summary>
	''' Update a Company in Database (table: Company)
	''' </summary>
	''' <param name="scConnection">A SqlConnection object</param>
	''' <param name="intCompanyID">An Integer (table column: [CompanyID])</param>
	''' <param name="intSuburbID">An Integer (table column: [SuburbID])</param>
	''' <param name="strCompanyName">A String (table column: [CompanyName])</param>
	''' <param name="strCompanyAddress">A String (table column: [CompanyAddress])</param>
	''' <param name="intStateID">An Integer (table column: [StateID])</param>
	''' <param name="shtCompanyPricingLevel">A Short (table column: [CompanyPricingLevel])</param>
	''' <param name="blnCompanyInactive">A Boolean (table column: [CompanyInactive])</param>
	''' <param name="strCompanyWebsite">A String (table column: [CompanyWebsite])</param>
	''' <param name="intCompanyTruckRunNo">An Integer (table column: [CompanyTruckRunNo])</param>
	''' <param name="intCompanyDeliveryPriority">An Integer (table column: [CompanyDeliveryPriority])</param>
	''' <param name="shtCompanyTerminalNo">A Short (table column: [CompanyTerminalNo])</param>
	''' <param name="shtCompanyTypeID">A Short (table column: [CompanyTypeID])</param>
	''' <param name="strCompanyCode">A String (table column: [CompanyCode])</param>
	''' <param name="strCompanyPostalAddress">A String (table column: [CompanyPostalAddress])</param>
	''' <param name="shtCompanyStatus">A Nullable Short (table column: [CompanyStatus])</param>
	''' <param name="dtCompanyEditDate">A Nullable DateTime (table column: [CompanyEditDate])</param>
	''' <param name="decCompanyRebate">A Nullable Decimal (table column: [CompanyRebate])</param>
	''' <param name="intGroupID">A Nullable Integer (table column: [GroupID])</param>
	''' <param name="strCompanyCreditDays">A String (table column: [CompanyCreditDays])</param>
	''' <param name="blnCompanyRequiresOrderNo">A Nullable Boolean (table column: [CompanyRequiresOrderNo])</param>
	''' <param name="strCompanyEmailAddress">A String (table column: [CompanyEmailAddress])</param>
	''' <param name="strCompanyFax">A String (table column: [CompanyFax])</param>
	''' <param name="strCompanyTel">A String (table column: [CompanyTel])</param>
	''' <param name="strCompanyCustomText3">A String (table column: [CompanyCustomText3])</param>
	''' <param name="strCompanyCustomText2">A String (table column: [CompanyCustomText2])</param>
	''' <param name="strCompanyCustomText1">A String (table column: [CompanyCustomText1])</param>
	''' <param name="strCompanyCustomText5">A String (table column: [CompanyCustomText5])</param>
	''' <param name="strCompanyCustomText4">A String (table column: [CompanyCustomText4])</param>
	''' <param name="dtCompanyStandingOrderNoDate">A Nullable DateTime (table column: [CompanyStandingOrderNoDate])</param>
	''' <param name="strCompanyStandingOrderNo">A String (table column: [CompanyStandingOrderNo])</param>
	''' <param name="strCompanyNote">A String (table column: [CompanyNote])</param>
	''' <param name="blnCompanyIsSynch">A Nullable Boolean (table column: [CompanyIsSynch])</param>
	''' <param name="blnCompanyIsEnableCarton">A Nullable Boolean (table column: [CompanyIsEnableCarton])</param>
	''' <param name="intHQID">A Nullable Integer (table column: [HQID])</param>
	''' <param name="strCompanyReferenceCode">A String (table column: [CompanyReferenceCode])</param>
	''' <param name="intHooksOnLoan">A Nullable Integer (table column: [HooksOnLoan])</param>
	''' <param name="decCompanyDiscount">A Nullable Decimal (table column: [CompanyDiscount])</param>
	''' <param name="strCompanyOrderNote">A String (table column: [CompanyOrderNote])</param>
	''' <param name="strCompanySalesNote">A String (table column: [CompanySalesNote])</param>
	''' <param name="strCompanyEntity">A String (table column: [CompanyEntity])</param>
	''' <param name="strCompanyPostcode">A String (table column: [CompanyPostcode])</param>
	''' <param name="strCompanyContact">A String (table column: [CompanyContact])</param>
	''' <param name="guidCountryID">A Nullable Guid (table column: [CountryID])</param>
	''' <param name="blnExcludeExport">A Nullable Boolean (table column: [ExcludeExport])</param>
	''' <param name="blnCompanyNotifyBackOrder">A Nullable Boolean (table column: [CompanyNotifyBackOrder])</param>
	''' <param name="blnCompanyReqCtnPacking">A Nullable Boolean (table column: [CompanyReqCtnPacking])</param>
	''' <param name="intSiteID">A Nullable Integer (table column: [SiteID])</param>
	''' <param name="dtCompanyModified">A Nullable DateTime (table column: [CompanyModified])</param>
	''' <param name="strCompanyExoAccNo">A String (table column: [CompanyExoAccNo])</param>
	''' <param name="blnCompanyEmailOnExport">A Nullable Boolean (table column: [CompanyEmailOnExport])</param>
	''' <param name="decCompanyMargin">A Nullable Decimal (table column: [CompanyMargin])</param>
	''' <param name="strCompanyConsumerKey">A String (table column: [CompanyConsumerKey])</param>
	''' <param name="strCompanyConsumerSecret">A String (table column: [CompanyConsumerSecret])</param>
	''' <param name="strCompanyABN">A String (table column: [CompanyABN])</param>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal intCompanyID As Integer, _
	 ByVal intSuburbID As Integer, _
	 ByVal strCompanyName As String, _
	 ByVal strCompanyAddress As String, _
	 ByVal intStateID As Integer, _
	 ByVal shtCompanyPricingLevel As Short, _
	 ByVal blnCompanyInactive As Boolean, _
	 ByVal strCompanyWebsite As String, _
	 ByVal intCompanyTruckRunNo As Integer, _
	 ByVal intCompanyDeliveryPriority As Integer, _
	 ByVal shtCompanyTerminalNo As Short, _
	 ByVal shtCompanyTypeID As Short, _
	 ByVal strCompanyCode As String, _
	 ByVal strCompanyPostalAddress As String, _
	 ByVal shtCompanyStatus As Nullable(Of Short), _
	 ByVal dtCompanyEditDate As Nullable(Of Date), _
	 ByVal decCompanyRebate As Nullable(Of Decimal), _
	 ByVal intGroupID As Nullable(Of Integer), _
	 ByVal strCompanyCreditDays As String, _
	 ByVal blnCompanyRequiresOrderNo As Nullable(Of Boolean), _
	 ByVal strCompanyEmailAddress As String, _
	 ByVal strCompanyFax As String, _
	 ByVal strCompanyTel As String, _
	 ByVal strCompanyCustomText3 As String, _
	 ByVal strCompanyCustomText2 As String, _
	 ByVal strCompanyCustomText1 As String, _
	 ByVal strCompanyCustomText5 As String, _
	 ByVal strCompanyCustomText4 As String, _
	 ByVal dtCompanyStandingOrderNoDate As Nullable(Of Date), _
	 ByVal strCompanyStandingOrderNo As String, _
	 ByVal strCompanyNote As String, _
	 ByVal blnCompanyIsSynch As Nullable(Of Boolean), _
	 ByVal blnCompanyIsEnableCarton As Nullable(Of Boolean), _
	 ByVal intHQID As Nullable(Of Integer), _
	 ByVal strCompanyReferenceCode As String, _
	 ByVal intHooksOnLoan As Nullable(Of Integer), _
	 ByVal decCompanyDiscount As Nullable(Of Decimal), _
	 ByVal strCompanyOrderNote As String, _
	 ByVal strCompanySalesNote As String, _
	 ByVal strCompanyEntity As String, _
	 ByVal strCompanyPostcode As String, _
	 ByVal strCompanyContact As String, _
	 ByVal guidCountryID As Nullable(Of Guid), _
	 ByVal blnExcludeExport As Nullable(Of Boolean), _
	 ByVal blnCompanyNotifyBackOrder As Nullable(Of Boolean), _
	 ByVal blnCompanyReqCtnPacking As Nullable(Of Boolean), _
	 ByVal intSiteID As Nullable(Of Integer), _
	 ByVal dtCompanyModified As Nullable(Of Date), _
	 ByVal blnCompanyEmailOnExport As Nullable(Of Boolean), _
	 ByVal decCompanyMargin As Nullable(Of Decimal), _
	 ByVal strCompanyExoAccNo As String, _
	 ByVal strCompanyConsumerKey As String, _
	 ByVal strCompanyConsumerSecret As String, _
	 ByVal strCompanyABN As String)
		' Everything that can fail here, from building the command to the server rejecting the
		' statement, runs inside this block, so the catch clauses below decide which exception
		' type the caller finally sees.
		Try
			' Every column in the SET list is overwritten on each call, so this replaces the whole
			' row rather than patching it. A caller that only wants to change CompanyName must
			' still pass the current value of every other column, because an argument of Nothing
			' or an empty Nullable writes NULL instead of leaving the column as it was. CompanyID
			' appears only in the WHERE clause, so this method can't change the key itself.
			Dim strSql As String = ("UPDATE [Company] SET " _
			 & "[SuburbID] = @SuburbID, " _
			 & "[CompanyName] = @CompanyName, " _
			 & "[CompanyAddress] = @CompanyAddress, " _
			 & "[StateID] = @StateID, " _
			 & "[CompanyPricingLevel] = @CompanyPricingLevel, " _
			 & "[CompanyInactive] = @CompanyInactive, " _
			 & "[CompanyWebsite] = @CompanyWebsite, " _
			 & "[CompanyTruckRunNo] = @CompanyTruckRunNo, " _
			 & "[CompanyDeliveryPriority] = @CompanyDeliveryPriority, " _
			 & "[CompanyTerminalNo] = @CompanyTerminalNo, " _
			 & "[CompanyTypeID] = @CompanyTypeID, " _
			 & "[CompanyCode] = @CompanyCode, " _
			 & "[CompanyPostalAddress] = @CompanyPostalAddress, " _
			 & "[CompanyStatus] = @CompanyStatus, " _
			 & "[CompanyEditDate] = @CompanyEditDate, " _
			 & "[CompanyRebate] = @CompanyRebate, " _
			 & "[GroupID] = @GroupID, " _
			 & "[CompanyCreditDays] = @CompanyCreditDays, " _
			 & "[CompanyRequiresOrderNo] = @CompanyRequiresOrderNo, " _
			 & "[CompanyEmailAddress] = @CompanyEmailAddress, " _
			 & "[CompanyFax] = @CompanyFax, " _
			 & "[CompanyTel] = @CompanyTel, " _
			 & "[CompanyCustomText3] = @CompanyCustomText3, " _
			 & "[CompanyCustomText2] = @CompanyCustomText2, " _
			 & "[CompanyCustomText1] = @CompanyCustomText1, " _
			 & "[CompanyCustomText5] = @CompanyCustomText5, " _
			 & "[CompanyCustomText4] = @CompanyCustomText4, " _
			 & "[CompanyStandingOrderNoDate] = @CompanyStandingOrderNoDate, " _
			 & "[CompanyStandingOrderNo] = @CompanyStandingOrderNo, " _
			 & "[CompanyNote] = @CompanyNote, " _
			 & "[CompanyIsSynch] = @CompanyIsSynch, " _
			 & "[CompanyIsEnableCarton] = @CompanyIsEnableCarton, " _
			 & "[HQID] = @HQID, " _
			 & "[CompanyReferenceCode] = @CompanyReferenceCode, " _
			 & "[HooksOnLoan] = @HooksOnLoan, " _
			 & "[CompanyDiscount] = @CompanyDiscount, " _
			 & "[CompanyOrderNote] = @CompanyOrderNote, " _
			 & "[CompanySalesNote] = @CompanySalesNote, " _
			 & "[CompanyEntity] = @CompanyEntity, " _
			 & "[CompanyPostcode] = @CompanyPostcode, " _
			 & "[CompanyContact] = @CompanyContact, " _
			 & "[CountryID] = @CountryID, " _
			 & "[ExcludeExport] = @ExcludeExport, " _
			 & "[CompanyNotifyBackOrder] = @CompanyNotifyBackOrder, " _
			 & "[CompanyReqCtnPacking] = @CompanyReqCtnPacking, " _
			 & "[SiteID] = @SiteID, " _
			 & "[CompanyModified] = @CompanyModified, " _
			 & "[CompanyEmailOnExport] = @CompanyEmailOnExport, " _
			 & "[CompanyMargin] = @CompanyMargin, " _
			 & "[CompanyExoAccNo] = @CompanyExoAccNo, " _
			 & "[CompanyConsumerKey] = @CompanyConsumerKey, " _
			 & "[CompanyConsumerSecret] = @CompanyConsumerSecret, " _
			 & "[CompanyABN] = @CompanyABN " _
			 & "WHERE [CompanyID] = @CompanyID")

			' The Using block disposes only the command, and the connection passed in stays as it
			' was. ExecuteNonQuery needs that connection to be open already; otherwise SqlClient
			' throws an InvalidOperationException, which the general catch below wraps like any
			' other failure.
			Using objCommand As SqlCommand = New SqlCommand(strSql, scConnection)
				' Fifteen seconds is half the SqlClient default of thirty. If the server waits
				' longer than that, for example on a lock held by another session, the call ends
				' with a SqlException, and the caller sees it as the wrapped ApplicationException.
				objCommand.CommandTimeout = 15

				' Parameters are matched to the SQL text by name, not by position, so @CompanyID
				' can be added first even though it appears last in the statement. Each name here
				' must spell its placeholder exactly, because a placeholder with no matching
				' parameter makes the server reject the whole statement.
				objCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
				objCommand.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
				' The name, address, website and code strings are bound directly, with no Nothing
				' check. They must not be Nothing, because SqlClient treats a parameter whose
				' Value is Nothing as not supplied and the statement then fails. The optional
				' columns from the postal address onward pass DBNull explicitly instead.
				objCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
				objCommand.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = strCompanyAddress
				objCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
				' Short and Boolean map directly onto SmallInt and Bit, so True is stored as 1 and
				' False as 0. The pricing level, terminal number and type ID always fit in
				' SmallInt, since Short has the same range.
				objCommand.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = shtCompanyPricingLevel
				objCommand.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = blnCompanyInactive
				objCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite
				objCommand.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = intCompanyTruckRunNo
				objCommand.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = intCompanyDeliveryPriority
				objCommand.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = shtCompanyTerminalNo
				objCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
				objCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
				' For each optional string, Nothing becomes DBNull.Value and the column is set to
				' SQL NULL. An empty string is a real value and is written as it stands, not as
				' NULL.
				If strCompanyPostalAddress Is Nothing Then
					objCommand.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = strCompanyPostalAddress
				End If

				' For each Nullable argument, HasValue decides between DBNull.Value and the value
				' itself. Assigning the Nullable to the Object-typed Value boxes the underlying
				' Short, so the provider sees a plain number. For example, a status of 3 is sent
				' as SmallInt 3, and an empty status is sent as NULL.
				If shtCompanyStatus.HasValue = False Then
					objCommand.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = shtCompanyStatus
				End If
				' The SQL datetime type starts far later than Date.MinValue, so passing such an
				' early Date here makes the execute fail instead of storing NULL. A caller that
				' means "no date" must pass an empty Nullable.
				If dtCompanyEditDate.HasValue = False Then
					objCommand.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = dtCompanyEditDate
				End If
				If decCompanyRebate.HasValue = False Then
					objCommand.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = decCompanyRebate
				End If
				' GroupID is one of the optional Int keys, along with HQID and SiteID further
				' down. SuburbID and StateID above are plain Integers, so they are always written
				' with a value and never set to NULL.
				If intGroupID.HasValue = False Then
					objCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
				End If
				' Credit days are bound as text rather than as a number, so whatever string the
				' caller passes is stored exactly as given.
				If strCompanyCreditDays Is Nothing Then
					objCommand.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = strCompanyCreditDays
				End If
				' For Bit columns, an empty Nullable writes NULL, which the database keeps
				' separate from False. A caller that wants an explicit "no" must pass False, not
				' an empty value.
				If blnCompanyRequiresOrderNo.HasValue = False Then
					objCommand.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = blnCompanyRequiresOrderNo
				End If
				If strCompanyEmailAddress Is Nothing Then
					objCommand.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = strCompanyEmailAddress
				End If
				If strCompanyFax Is Nothing Then
					objCommand.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = strCompanyFax
				End If
				If strCompanyTel Is Nothing Then
					objCommand.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = strCompanyTel
				End If
				' The custom text parameters come in the order 3, 2, 1, 5, 4, which matches the
				' method's signature. Callers that pass arguments by position must follow that
				' order, not numeric order.
				If strCompanyCustomText3 Is Nothing Then
					objCommand.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = strCompanyCustomText3
				End If
				If strCompanyCustomText2 Is Nothing Then
					objCommand.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = strCompanyCustomText2
				End If
				If strCompanyCustomText1 Is Nothing Then
					objCommand.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = strCompanyCustomText1
				End If
				If strCompanyCustomText5 Is Nothing Then
					objCommand.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = strCompanyCustomText5
				End If
				If strCompanyCustomText4 Is Nothing Then
					objCommand.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = strCompanyCustomText4
				End If
				If dtCompanyStandingOrderNoDate.HasValue = False Then
					objCommand.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = dtCompanyStandingOrderNoDate
				End If
				' The standing order number and its date are bound separately, so clearing one
				' leaves the other set to whatever value the caller passes.
				If strCompanyStandingOrderNo Is Nothing Then
					objCommand.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = strCompanyStandingOrderNo
				End If
				If strCompanyNote Is Nothing Then
					objCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
				End If

				If blnCompanyIsSynch.HasValue = False Then
					objCommand.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = blnCompanyIsSynch
				End If

				If blnCompanyIsEnableCarton.HasValue = False Then
					objCommand.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = blnCompanyIsEnableCarton
				End If

				If intHQID.HasValue = False Then
					objCommand.Parameters.Add("@HQID", SqlDbType.Int).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@HQID", SqlDbType.Int).Value = intHQID
				End If

				If strCompanyReferenceCode Is Nothing Then
					objCommand.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = strCompanyReferenceCode
				End If
				If intHooksOnLoan.HasValue = False Then
					objCommand.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = intHooksOnLoan
				End If
				If decCompanyDiscount.HasValue = False Then
					objCommand.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = decCompanyDiscount
				End If
				If strCompanyOrderNote Is Nothing Then
					objCommand.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = strCompanyOrderNote
				End If
				If strCompanySalesNote Is Nothing Then
					objCommand.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = strCompanySalesNote
				End If
				If strCompanyEntity Is Nothing Then
					objCommand.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = strCompanyEntity
				End If
				If strCompanyPostcode Is Nothing Then
					objCommand.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = strCompanyPostcode
				End If
				If strCompanyContact Is Nothing Then
					objCommand.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = strCompanyContact
				End If
				' CountryID is the only key here that is typed as a Guid. Unlike the Int IDs
				' above, it binds as UniqueIdentifier, and an empty Nullable clears the column.
				If guidCountryID.HasValue = False Then
					objCommand.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = guidCountryID
				End If
				If blnExcludeExport.HasValue = False Then
					objCommand.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = blnExcludeExport
				End If
				If blnCompanyNotifyBackOrder.HasValue = False Then
					objCommand.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = blnCompanyNotifyBackOrder
				End If
				If blnCompanyReqCtnPacking.HasValue = False Then
					objCommand.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = blnCompanyReqCtnPacking
				End If
				If intSiteID.HasValue = False Then
					objCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
				End If
				' CompanyModified and CompanyEditDate are written only from the values the caller
				' passes. Nothing in this method stamps the current time, so an empty value clears
				' the column instead of refreshing it.
				If dtCompanyModified.HasValue = False Then
					objCommand.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = dtCompanyModified
				End If
				If blnCompanyEmailOnExport.HasValue = False Then
					objCommand.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = blnCompanyEmailOnExport
				End If
				' CompanyMargin is bound as Decimal, unlike the rebate and discount, which use
				' Money. No Precision or Scale is set on the parameter, so SqlClient takes them
				' from the value passed.
				If decCompanyMargin.HasValue = False Then
					objCommand.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = decCompanyMargin
				End If
				' These last four strings bind as NVarChar, so Unicode text reaches the server
				' intact. The VarChar parameters above send non-Unicode text instead.
				If strCompanyExoAccNo Is Nothing Then
					objCommand.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = strCompanyExoAccNo
				End If
				If strCompanyConsumerKey Is Nothing Then
					objCommand.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = strCompanyConsumerKey
				End If
				If strCompanyConsumerSecret Is Nothing Then
					objCommand.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = strCompanyConsumerSecret
				End If
				' The Nothing-to-DBNull rule applies here as it does for every optional string
				' above, so a Nothing ABN clears the column instead of keeping its stored value.
				If strCompanyABN Is Nothing Then
					objCommand.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					objCommand.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = strCompanyABN
				End If

				' The row count returned by ExecuteNonQuery is discarded. An ID that matches no
				' row therefore completes without error, and the caller can't tell from this
				' method that nothing was updated.
				objCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' This clause must stay ahead of the general one, because VB tests Catch clauses in
			' order, and Catch System.Exception would otherwise wrap the thread abort in an
			' ApplicationException. Throw with no operand re-raises the exception with its stack
			' trace intact.
			Throw
		Catch ex As System.Exception
			' The original message is appended to the prefix, so the text reads
			' "clsRalbetoDbCompany.Update: Error updating record in table "Company": " followed by the
			' SqlClient message. The original exception is kept as InnerException, which preserves
			' its stack trace.
			Throw New System.ApplicationException("clsRalbetoDbCompany.Update: Error updating record in table ""Company"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

End Class
