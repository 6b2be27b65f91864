' Overwrites one Company row, found by CompanyID, with the full set of values passed in, in a
' single parameterised UPDATE on a fresh SQL Server connection. The shared Update sub pairs each
' argument with a typed parameter of the same name. Leading arguments that cannot be Nothing are
' bound directly. Each optional argument is checked first, so Nothing becomes SQL NULL. The row
' count from ExecuteNonQuery is dropped, and every failure except a thread abort comes back as an
' ApplicationException that wraps the original.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

	''' <summary>
	''' Updates the <see cref="clsRalbetoDbCompany"/> record in the database.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal intCompanyID As Integer, _
	 ByVal intSuburbID As Integer, _
	 ByVal strCompanyName As String, _
	 ByVal strCompanyAddress As String, _
	 ByVal intStateID As Integer, _
	 ByVal shtCompanyPricingLevel As Int16, _
	 ByVal blnCompanyInactive As Boolean, _
	 ByVal strCompanyWebsite As String, _
	 ByVal intCompanyTruckRunNo As Integer, _
	 ByVal intCompanyDeliveryPriority As Integer, _
	 ByVal shtCompanyTerminalNo As Int16, _
	 ByVal shtCompanyTypeID As Int16, _
	 ByVal strCompanyCode As String, _
	 ByVal strCompanyPostalAddress As String, _
	 ByVal shtCompanyStatus As Int16?, _
	 ByVal dtCompanyEditDate As Date?, _
	 ByVal decCompanyRebate As Decimal?, _
	 ByVal intGroupID As Integer?, _
	 ByVal strCompanyCreditDays As String, _
	 ByVal blnCompanyRequiresOrderNo As Boolean?, _
	 ByVal strCompanyEmailAddress As String, _
	 ByVal strCompanyFax As String, _
	 ByVal strCompanyTel As String, _
	 ByVal strCompanyCustomText3 As String, _
	 ByVal strCompanyCustomText2 As String, _
	 ByVal strCompanyCustomText1 As String, _
	 ByVal strCompanyCustomText5 As String, _
	 ByVal strCompanyCustomText4 As String, _
	 ByVal dtCompanyStandingOrderNoDate As Date?, _
	 ByVal strCompanyStandingOrderNo As String, _
	 ByVal strCompanyNote As String, _
	 ByVal blnCompanyIsSynch As Boolean?, _
	 ByVal blnCompanyIsEnableCarton As Boolean?, _
	 ByVal intHQID As Integer?, _
	 ByVal strCompanyReferenceCode As String, _
	 ByVal intHooksOnLoan As Integer?, _
	 ByVal decCompanyDiscount As Decimal?, _
	 ByVal strCompanyOrderNote As String, _
	 ByVal strCompanySalesNote As String, _
	 ByVal strCompanyEntity As String, _
	 ByVal strCompanyPostcode As String, _
	 ByVal strCompanyContact As String, _
	 ByVal guidCountryID As Guid?, _
	 ByVal blnExcludeExport As Boolean?, _
	 ByVal blnCompanyNotifyBackOrder As Boolean?, _
	 ByVal blnCompanyReqCtnPacking As Boolean?, _
	 ByVal intSiteID As Integer?, _
	 ByVal dtCompanyModified As Date?, _
	 ByVal blnCompanyEmailOnExport As Boolean?, _
	 ByVal decCompanyMargin As Decimal?, _
	 ByVal strCompanyExoAccNo As String, _
	 ByVal strCompanyConsumerKey As String, _
	 ByVal strCompanyConsumerSecret As String, _
	 ByVal strCompanyABN As String)

		' The Try spans the whole operation, so opening the connection, building the command and
		' running it are all wrapped by the same handler below.
		Try
			' Every column in the SET clause is written on each call, so a caller changing one
			' field must still pass the current values of all the others, or they are overwritten.
			' CompanyID only selects the row and is never changed. Each @name here needs a
			' matching parameter below, or execution fails. If no row has that CompanyID, nothing
			' is updated and no error is raised.
			Const strSql As String = _
			  "UPDATE [Company] SET " & _
			  "[SuburbID] = @SuburbID, " & _
			  "[CompanyName] = @CompanyName, " & _
			  "[CompanyAddress] = @CompanyAddress, " & _
			  "[StateID] = @StateID, " & _
			  "[CompanyPricingLevel] = @CompanyPricingLevel, " & _
			  "[CompanyInactive] = @CompanyInactive, " & _
			  "[CompanyWebsite] = @CompanyWebsite, " & _
			  "[CompanyTruckRunNo] = @CompanyTruckRunNo, " & _
			  "[CompanyDeliveryPriority] = @CompanyDeliveryPriority, " & _
			  "[CompanyTerminalNo] = @CompanyTerminalNo, " & _
			  "[CompanyTypeID] = @CompanyTypeID, " & _
			  "[CompanyCode] = @CompanyCode, " & _
			  "[CompanyPostalAddress] = @CompanyPostalAddress, " & _
			  "[CompanyStatus] = @CompanyStatus, " & _
			  "[CompanyEditDate] = @CompanyEditDate, " & _
			  "[CompanyRebate] = @CompanyRebate, " & _
			  "[GroupID] = @GroupID, " & _
			  "[CompanyCreditDays] = @CompanyCreditDays, " & _
			  "[CompanyRequiresOrderNo] = @CompanyRequiresOrderNo, " & _
			  "[CompanyEmailAddress] = @CompanyEmailAddress, " & _
			  "[CompanyFax] = @CompanyFax, " & _
			  "[CompanyTel] = @CompanyTel, " & _
			  "[CompanyCustomText3] = @CompanyCustomText3, " & _
			  "[CompanyCustomText2] = @CompanyCustomText2, " & _
			  "[CompanyCustomText1] = @CompanyCustomText1, " & _
			  "[CompanyCustomText5] = @CompanyCustomText5, " & _
			  "[CompanyCustomText4] = @CompanyCustomText4, " & _
			  "[CompanyStandingOrderNoDate] = @CompanyStandingOrderNoDate, " & _
			  "[CompanyStandingOrderNo] = @CompanyStandingOrderNo, " & _
			  "[CompanyNote] = @CompanyNote, " & _
			  "[CompanyIsSynch] = @CompanyIsSynch, " & _
			  "[CompanyIsEnableCarton] = @CompanyIsEnableCarton, " & _
			  "[HQID] = @HQID, " & _
			  "[CompanyReferenceCode] = @CompanyReferenceCode, " & _
			  "[HooksOnLoan] = @HooksOnLoan, " & _
			  "[CompanyDiscount] = @CompanyDiscount, " & _
			  "[CompanyOrderNote] = @CompanyOrderNote, " & _
			  "[CompanySalesNote] = @CompanySalesNote, " & _
			  "[CompanyEntity] = @CompanyEntity, " & _
			  "[CompanyPostcode] = @CompanyPostcode, " & _
			  "[CompanyContact] = @CompanyContact, " & _
			  "[CountryID] = @CountryID, " & _
			  "[ExcludeExport] = @ExcludeExport, " & _
			  "[CompanyNotifyBackOrder] = @CompanyNotifyBackOrder, " & _
			  "[CompanyReqCtnPacking] = @CompanyReqCtnPacking, " & _
			  "[SiteID] = @SiteID, " & _
			  "[CompanyModified] = @CompanyModified, " & _
			  "[CompanyEmailOnExport] = @CompanyEmailOnExport, " & _
			  "[CompanyMargin] = @CompanyMargin, " & _
			  "[CompanyExoAccNo] = @CompanyExoAccNo, " & _
			  "[CompanyConsumerKey] = @CompanyConsumerKey, " & _
			  "[CompanyConsumerSecret] = @CompanyConsumerSecret, " & _
			  "[CompanyABN] = @CompanyABN " & _
			  "WHERE [CompanyID] = @CompanyID"

			' Each call opens and disposes its own connection and runs no transaction, so this
			' update commits on its own, apart from any other database work the caller does. The
			' Using block disposes the connection even when an exception escapes.
			Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)

				' The connection must be open before ExecuteNonQuery runs. It is opened before the
				' command is built so that connection failures surface first.
				cnRalbeto.Open()

				' The command is tied to this connection and disposed at its End Using, before the
				' connection is closed.
				Using cmdRalbeto As New SqlCommand(strSql, cnRalbeto)

					'Query timeout (in seconds)
					'========================
					cmdRalbeto.CommandTimeout = 15


					'Parameters
					'==========
					cmdRalbeto.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
					' SuburbID through CompanyCode are bound without the Nothing check used from
					' CompanyPostalAddress on. A Nothing string here is therefore never turned
					' into SQL NULL, so callers should supply real values for these.
					cmdRalbeto.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
					' VarChar is added with no size, so SqlClient sizes the parameter from the
					' length of the string it is given.
					cmdRalbeto.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
					cmdRalbeto.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = strCompanyAddress
					cmdRalbeto.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
					' Int16 maps to SmallInt, so the value is already limited to -32768..32767
					' before it reaches SQL Server.
					cmdRalbeto.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = shtCompanyPricingLevel
					' The Boolean is stored as a bit, with True as 1 and False as 0. Unlike the
					' later flags, it can never be NULL.
					cmdRalbeto.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = blnCompanyInactive
					cmdRalbeto.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite
					cmdRalbeto.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = intCompanyTruckRunNo
					cmdRalbeto.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = intCompanyDeliveryPriority
					cmdRalbeto.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = shtCompanyTerminalNo
					cmdRalbeto.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
					cmdRalbeto.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
					' From here on, each optional argument is tested. Nothing is bound as
					' DBNull.Value so the column becomes NULL. An empty string is not Nothing and
					' is stored as an empty string: for example, "" gives '' and Nothing gives
					' NULL. Both branches add the same name and type, so each name gets exactly
					' one parameter.
					If strCompanyPostalAddress Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = strCompanyPostalAddress
					End If
					' For a nullable value type, Is Nothing is true when there is no value. In the
					' Else branch the assignment boxes the underlying Int16 rather than the
					' Nullable wrapper.
					If shtCompanyStatus Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = shtCompanyStatus
					End If
					' SqlDbType.DateTime covers a narrower range than .NET Date. A value outside
					' it is rejected at execution and reaches the caller through the wrapping
					' catch.
					If dtCompanyEditDate Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = dtCompanyEditDate
					End If
					' The rebate goes out as Money, the same as the discount below. The margin
					' further down uses Decimal instead.
					If decCompanyRebate Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = decCompanyRebate
					End If
					' A missing GroupID clears the column rather than keeping its old value,
					' because the statement always sets it.
					If intGroupID Is Nothing Then
						cmdRalbeto.Parameters.Add("@GroupID", SqlDbType.Int).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
					End If
					' Credit days are bound as text, not as a number, so a value such as "30" is
					' stored exactly as written.
					If strCompanyCreditDays Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = strCompanyCreditDays
					End If
					' This nullable flag has three states: Nothing stores NULL, and False stores
					' 0. Callers must keep those two apart if the column's readers do.
					If blnCompanyRequiresOrderNo Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = blnCompanyRequiresOrderNo
					End If
					' The email, fax and phone strings follow the same rule: Nothing clears the
					' column and any other string, including an empty one, is stored as given.
					If strCompanyEmailAddress Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = strCompanyEmailAddress
					End If
					If strCompanyFax Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = strCompanyFax
					End If
					If strCompanyTel Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = strCompanyTel
					End If
					' The custom text parameters are added in the order 3, 2, 1, 5, 4, following
					' the argument list. SqlClient matches named parameters by name, so the order
					' of these Add calls does not have to match the SQL.
					If strCompanyCustomText3 Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = strCompanyCustomText3
					End If
					If strCompanyCustomText2 Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = strCompanyCustomText2
					End If
					If strCompanyCustomText1 Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = strCompanyCustomText1
					End If
					If strCompanyCustomText5 Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = strCompanyCustomText5
					End If
					If strCompanyCustomText4 Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = strCompanyCustomText4
					End If
					' The standing order date and the standing order number are checked
					' separately, so either can be NULL while the other holds a value.
					If dtCompanyStandingOrderNoDate Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = dtCompanyStandingOrderNoDate
					End If
					If strCompanyStandingOrderNo Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = strCompanyStandingOrderNo
					End If
					If strCompanyNote Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
					End If
					' The sync and carton flags use the same tri-state handling, with Nothing
					' giving NULL, distinct from False.
					If blnCompanyIsSynch Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = blnCompanyIsSynch
					End If
					If blnCompanyIsEnableCarton Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = blnCompanyIsEnableCarton
					End If
					' HQID and the other nullable integer keys are cleared to NULL when Nothing,
					' not set to 0.
					If intHQID Is Nothing Then
						cmdRalbeto.Parameters.Add("@HQID", SqlDbType.Int).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@HQID", SqlDbType.Int).Value = intHQID
					End If
					If strCompanyReferenceCode Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = strCompanyReferenceCode
					End If
					' A loan count of Nothing stores NULL, which is different from a stored 0.
					If intHooksOnLoan Is Nothing Then
						cmdRalbeto.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = intHooksOnLoan
					End If
					' The discount is sent as Money, with the same parameter type as the rebate
					' above.
					If decCompanyDiscount Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = decCompanyDiscount
					End If
					If strCompanyOrderNote Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = strCompanyOrderNote
					End If
					If strCompanySalesNote Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = strCompanySalesNote
					End If
					If strCompanyEntity Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = strCompanyEntity
					End If
					If strCompanyPostcode Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = strCompanyPostcode
					End If
					If strCompanyContact Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = strCompanyContact
					End If
					' Guid? is bound as UniqueIdentifier, and the boxed value is the Guid itself
					' when present.
					If guidCountryID Is Nothing Then
						cmdRalbeto.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = guidCountryID
					End If
					' Each export and packing flag is checked separately, so any mix of NULL, True
					' and False can be stored.
					If blnExcludeExport Is Nothing Then
						cmdRalbeto.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = blnExcludeExport
					End If
					If blnCompanyNotifyBackOrder Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = blnCompanyNotifyBackOrder
					End If
					If blnCompanyReqCtnPacking Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = blnCompanyReqCtnPacking
					End If
					If intSiteID Is Nothing Then
						cmdRalbeto.Parameters.Add("@SiteID", SqlDbType.Int).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
					End If
					' The modification timestamp is taken from the caller and is not set by the
					' server in this statement. Passing Nothing clears it, the same as
					' CompanyEditDate above.
					If dtCompanyModified Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = dtCompanyModified
					End If
					If blnCompanyEmailOnExport Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = blnCompanyEmailOnExport
					End If
					' Decimal is added with no precision or scale set, so SqlClient infers them
					' from the value. For example, 12.5 goes out as 12.5, and the column's own
					' definition decides what is stored.
					If decCompanyMargin Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = decCompanyMargin
					End If
					' These last four strings are bound as NVarChar (Unicode), while the earlier
					' text parameters use VarChar.
					If strCompanyExoAccNo Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = strCompanyExoAccNo
					End If
					If strCompanyConsumerKey Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = strCompanyConsumerKey
					End If
					' The consumer secret is written exactly as passed, with the same NULL
					' handling as the other strings.
					If strCompanyConsumerSecret Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = strCompanyConsumerSecret
					End If
					If strCompanyABN Is Nothing Then
						cmdRalbeto.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						cmdRalbeto.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = strCompanyABN
					End If

					' All parameters must be added before this call. ExecuteNonQuery returns the
					' number of affected rows, and that number is ignored here, so an unknown
					' CompanyID (0 rows) looks the same to the caller as a successful update. The
					' 15-second timeout set above applies here; a timeout raises an exception that
					' the catch below wraps.
					cmdRalbeto.ExecuteNonQuery()

				End Using

				' Close releases the connection before End Using disposes it. When an exception
				' escapes, only the dispose runs, and it closes the connection as well.
				cnRalbeto.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it is not turned into an
			' ApplicationException by the general catch that follows.
			Throw

		Catch ex As Exception
			' Any other failure, such as an open failure, a timeout, a type or range error or a
			' constraint violation, is wrapped. The method name and table name are prefixed to the
			' original message, and the original exception is kept as InnerException so its type
			' and stack trace are not lost.
			Throw New System.ApplicationException("clsRalbetoDbCompany.Update: Error updating record in table ""Company"": " & ex.Message, ex)

		End Try

	End Sub

End Class
