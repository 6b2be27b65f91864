' Inserts one row into the Company table over a connection supplied by the caller and returns the
' identity value that SQL Server generated for it. Insert builds a parameterized INSERT, binds
' each argument to a named parameter, executes it, and then runs a second query on the same
' connection to read the new ID. The connection must already be open. The method neither opens nor
' closes it, so the caller owns its lifetime and any surrounding transaction. Any failure other
' than a thread abort is rethrown as an ApplicationException whose message names the method and
' the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region "Table Access"

	''' <summary>
	''' Add a row to the "Company" table
	''' </summary>
	''' <param name="scConnection">Connection to use</param>
	''' <returns>Value of the ID column for the inserted row</returns>
	''' <exception cref="ApplicationException">Thrown if an error occurs. Exception message is suitable to display to the user</exception>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
			ByVal intSuburbID As Integer, ByVal strCompanyName As String, ByVal strCompanyAddress As String, _
			ByVal intStateID As Integer, ByVal shtCompanyPricingLevel As Short, ByVal blnCompanyInactive As Boolean, _
			ByVal strCompanyWebsite As String, ByVal intCompanyTruckRunNo As Integer, ByVal intCompanyDeliveryPriority As Integer, _
			ByVal shtCompanyTerminalNo As Short, ByVal shtCompanyTypeID As Short, ByVal strCompanyCode As String, _
			ByVal strCompanyPostalAddress As String, ByVal shtCompanyStatus As Nullable(Of Short), _
			ByVal dtCompanyEditDate As Nullable(Of Date), ByVal decCompanyRebate As Nullable(Of Decimal), _
			ByVal intGroupID As Nullable(Of Integer), ByVal strCompanyCreditDays As String, _
			ByVal blnCompanyRequiresOrderNo As Nullable(Of Boolean), ByVal strCompanyEmailAddress As String, _
			ByVal strCompanyFax As String, ByVal strCompanyTel As String, ByVal strCompanyCustomText3 As String, _
			ByVal strCompanyCustomText2 As String, ByVal strCompanyCustomText1 As String, ByVal strCompanyCustomText5 As String, _
			ByVal strCompanyCustomText4 As String, ByVal dtCompanyStandingOrderNoDate As Nullable(Of Date), _
			ByVal strCompanyStandingOrderNo As String, ByVal strCompanyNote As String, _
			ByVal blnCompanyIsSynch As Nullable(Of Boolean), ByVal blnCompanyIsEnableCarton As Nullable(Of Boolean), ByVal intHQID As Nullable(Of Integer), ByVal strCompanyReferenceCode As String, _
			ByVal intHooksOnLoan As Nullable(Of Integer), ByVal decCompanyDiscount As Nullable(Of Decimal), _
			ByVal strCompanyOrderNote As String, ByVal strCompanySalesNote As String, ByVal strCompanyEntity As String, ByVal strCompanyPostcode As String, ByVal strCompanyContact As String, _
			ByVal guidCountryID As Nullable(Of Guid), ByVal blnExcludeExport As Nullable(Of Boolean), _
			ByVal blnCompanyNotifyBackOrder As Nullable(Of Boolean), ByVal blnCompanyReqCtnPacking As Nullable(Of Boolean), _
			ByVal intSiteID As Nullable(Of Integer), ByVal dtCompanyModified As Nullable(Of Date), ByVal blnCompanyEmailOnExport As Nullable(Of Boolean), ByVal decCompanyMargin As Nullable(Of Decimal), _
			ByVal strCompanyExoAccNo As String, ByVal strCompanyConsumerKey As String, ByVal strCompanyConsumerSecret As String, _
			ByVal strCompanyABN As String) As Integer
		' Declared outside the Try so that the Return after End Try can see it. That Return is
		' reached only when both commands succeed, because every catch path rethrows, so the
		' default of 0 is never handed back.
		Dim intCompanyID As Integer

		' Both the insert and the identity lookup sit in one Try, so a failure in either one ends
		' in the same wrapped ApplicationException.
		Try
			' Column names are bracketed, and every value is passed as an @-parameter rather than
			' concatenated into the text. SqlClient matches parameters by name, so the order of
			' the Add calls below does not have to follow the column list, but each @name here
			' needs exactly one matching Add.
			Using sqlInsert As SqlCommand = New SqlCommand("INSERT INTO [Company] ([SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], " & _
				"[CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], " & _
				"[CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], " & _
				"[CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], " & _
				"[CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], " & _
				"[CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], " & _
				"[CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], " & _
				"[SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], " & _
				"[CompanyConsumerSecret], [CompanyABN]) VALUES (@SuburbID, @CompanyName, @CompanyAddress, @StateID, @CompanyPricingLevel, " & _
				"@CompanyInactive, @CompanyWebsite, @CompanyTruckRunNo, @CompanyDeliveryPriority, @CompanyTerminalNo, @CompanyTypeID, @CompanyCode, " & _
				"@CompanyPostalAddress, @CompanyStatus, @CompanyEditDate, @CompanyRebate, @GroupID, @CompanyCreditDays, @CompanyRequiresOrderNo, " & _
				"@CompanyEmailAddress, @CompanyFax, @CompanyTel, @CompanyCustomText3, @CompanyCustomText2, @CompanyCustomText1, @CompanyCustomText5, " & _
				"@CompanyCustomText4, @CompanyStandingOrderNoDate, @CompanyStandingOrderNo, @CompanyNote, @CompanyIsSynch, " & _
				"@CompanyIsEnableCarton, @HQID, @CompanyReferenceCode, @HooksOnLoan, @CompanyDiscount, @CompanyOrderNote, @CompanySalesNote, " & _
				"@CompanyEntity, @CompanyPostcode, @CompanyContact, @CountryID, @ExcludeExport, @CompanyNotifyBackOrder, @CompanyReqCtnPacking, " & _
				"@SiteID, @CompanyModified, @CompanyEmailOnExport, @CompanyMargin, @CompanyExoAccNo, @CompanyConsumerKey, " & _
				"@CompanyConsumerSecret, @CompanyABN)", scConnection)
				' Fifteen seconds is half the ADO.NET default of 30. If the server does not finish
				' in time, a SqlException is raised, which the catch below turns into an
				' ApplicationException.
				sqlInsert.CommandTimeout = 15

				' Add parameters
				sqlInsert.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
				' No Size is given for the VarChar parameters, so SqlClient infers it from the
				' length of each value. A value longer than the column still fails on the server,
				' not here.
				sqlInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
				sqlInsert.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = strCompanyAddress
				sqlInsert.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
				' The Short arguments map to SmallInt, so the CLR and SQL ranges match (-32768 to
				' 32767) and no conversion overflow can occur at binding time.
				sqlInsert.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = shtCompanyPricingLevel
				' Boolean maps to Bit, so True is stored as 1 and False as 0.
				sqlInsert.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = blnCompanyInactive
				sqlInsert.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite
				sqlInsert.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = intCompanyTruckRunNo
				sqlInsert.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = intCompanyDeliveryPriority
				sqlInsert.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = shtCompanyTerminalNo
				sqlInsert.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
				' The first twelve parameters, SuburbID through CompanyCode, are assigned straight
				' from the arguments with no Nothing check. Callers are expected to supply real
				' values for them, and a string passed as Nothing here is not turned into DBNull
				' the way the later optional ones are.
				sqlInsert.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
				' From here on every argument is optional. A string that Is Nothing, or a Nullable
				' without a value, is bound as DBNull.Value so the column receives SQL NULL. For
				' example, passing Nothing for strCompanyPostalAddress stores NULL, while passing
				' "" stores an empty string.
				If strCompanyPostalAddress Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = strCompanyPostalAddress
				End If
				' For a Nullable(Of Short), Is Nothing is True when HasValue is False. When it has
				' a value, assigning it to Value boxes the underlying Short.
				If shtCompanyStatus Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = shtCompanyStatus
				End If
				If dtCompanyEditDate Is Nothing Then
					' SqlDbType.DateTime accepts only dates from 1753-01-01 onward. A Date earlier
					' than that, such as Date.MinValue, is rejected when the command executes and
					' ends up as the wrapped ApplicationException.
					sqlInsert.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = dtCompanyEditDate
				End If
				If decCompanyRebate Is Nothing Then
					' Money holds four decimal places, so a Decimal with more fractional digits is
					' rounded by the server when it is stored.
					sqlInsert.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = decCompanyRebate
				End If
				If intGroupID Is Nothing Then
					sqlInsert.Parameters.Add("@GroupID", SqlDbType.Int).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
				End If
				' Credit days are passed as text (VarChar), not as a number, so whatever string
				' the caller gives is sent unchanged.
				If strCompanyCreditDays Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = strCompanyCreditDays
				End If
				If blnCompanyRequiresOrderNo Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = blnCompanyRequiresOrderNo
				End If
				If strCompanyEmailAddress Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = strCompanyEmailAddress
				End If
				If strCompanyFax Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = strCompanyFax
				End If
				If strCompanyTel Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = strCompanyTel
				End If
				If strCompanyCustomText3 Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = strCompanyCustomText3
				End If
				If strCompanyCustomText2 Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = strCompanyCustomText2
				End If
				If strCompanyCustomText1 Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = strCompanyCustomText1
				End If
				If strCompanyCustomText5 Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = strCompanyCustomText5
				End If
				If strCompanyCustomText4 Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = strCompanyCustomText4
				End If
				' This date goes through the same DBNull-or-value choice as the edit date above,
				' and the 1753 lower bound of the DateTime type applies to it as well.
				If dtCompanyStandingOrderNoDate Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = dtCompanyStandingOrderNoDate
				End If
				If strCompanyStandingOrderNo Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = strCompanyStandingOrderNo
				End If
				If strCompanyNote Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
				End If
				If blnCompanyIsSynch Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = blnCompanyIsSynch
				End If
				If blnCompanyIsEnableCarton Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = blnCompanyIsEnableCarton
				End If
				If intHQID Is Nothing Then
					sqlInsert.Parameters.Add("@HQID", SqlDbType.Int).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@HQID", SqlDbType.Int).Value = intHQID
				End If
				If strCompanyReferenceCode Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = strCompanyReferenceCode
				End If
				If intHooksOnLoan Is Nothing Then
					sqlInsert.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = intHooksOnLoan
				End If
				If decCompanyDiscount Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = decCompanyDiscount
				End If
				If strCompanyOrderNote Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = strCompanyOrderNote
				End If
				If strCompanySalesNote Is Nothing Then
					sqlInsert.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = strCompanySalesNote
				End If
				If strCompanyEntity Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = strCompanyEntity
				End If
				If strCompanyPostcode Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = strCompanyPostcode
				End If
				If strCompanyContact Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = strCompanyContact
				End If
				' A Nullable(Of Guid) maps to UniqueIdentifier. When it has a value, the boxed
				' Guid is sent as is.
				If guidCountryID Is Nothing Then
					sqlInsert.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = guidCountryID
				End If
				If blnExcludeExport Is Nothing Then
					sqlInsert.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = blnExcludeExport
				End If
				If blnCompanyNotifyBackOrder Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = blnCompanyNotifyBackOrder
				End If
				If blnCompanyReqCtnPacking Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = blnCompanyReqCtnPacking
				End If
				If intSiteID Is Nothing Then
					sqlInsert.Parameters.Add("@SiteID", SqlDbType.Int).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
				End If
				' The modification time is taken from the argument and not generated here, so a
				' caller that wants it set must supply it.
				If dtCompanyModified Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = dtCompanyModified
				End If
				If blnCompanyEmailOnExport Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = blnCompanyEmailOnExport
				End If
				If decCompanyMargin Is Nothing Then
					' The margin uses SqlDbType.Decimal with no Precision or Scale set, so
					' SqlClient derives them from the value being sent rather than from the column
					' definition.
					sqlInsert.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = decCompanyMargin
				End If
				If strCompanyExoAccNo Is Nothing Then
					' These four text columns use NVarChar, so the text is sent as Unicode. The
					' VarChar parameters above are sent as non-Unicode text.
					sqlInsert.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = strCompanyExoAccNo
				End If
				If strCompanyConsumerKey Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = strCompanyConsumerKey
				End If
				If strCompanyConsumerSecret Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = strCompanyConsumerSecret
				End If
				If strCompanyABN Is Nothing Then
					sqlInsert.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					sqlInsert.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = strCompanyABN
				End If

				' The row count that ExecuteNonQuery returns is ignored. A constraint or
				' foreign-key violation arrives as a SqlException instead. The End Using that
				' follows disposes this command before the identity query is created.
				sqlInsert.ExecuteNonQuery()
			End Using

			' Retrieve the ID of the inserted record
			Using sqlIdentity As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
				sqlIdentity.CommandTimeout = 15
				' ExecuteScalar returns @@Identity as a numeric value, and CInt narrows it to
				' Integer. If no identity was generated in the session, the result is DBNull and
				' CInt throws, which is also wrapped below.
				intCompanyID = CInt(sqlIdentity.ExecuteScalar)
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			' Rethrowing keeps a thread abort as its own exception type instead of disguising it
			' as an ApplicationException. Callers and the runtime then still see the abort.
			Throw

		Catch excDb As Exception
			' The message prefixes the method and table name to the original message so it can be
			' shown to the user. The original exception is kept as InnerException for diagnosis.
			Throw New ApplicationException(String.Concat("clsRalbetoDbCompany.Insert: Error inserting record to table ""Company"": ", excDb.Message), excDb)

		End Try

		' Returns the identity value read back for the new row, for use as the Company row's ID.
		Return intCompanyID

	End Function

#End Region

End Class
