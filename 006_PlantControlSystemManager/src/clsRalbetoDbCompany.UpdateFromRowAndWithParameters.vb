' Writes changes to one row of the SQL Server Company table, chosen by CompanyID. One overload
' copies every column in its fixed SET list from a typed row object into parameters. The other
' builds the SET list from the parameters the caller supplies, so only those columns change. Each
' call opens its own connection from Connection.RalbetoConnectionString and runs one statement
' with a 15-second timeout, so no state is shared between calls. Errors other than thread aborts
' are rethrown as ApplicationException, with the table name in the message and the original error
' kept as InnerException.
Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region " Column Name String Constants "

#End Region

	''' <summary>
	''' Reads each value by indexing drRow with the matching FieldName member and binds it to the
	''' same-named parameter. Every column in the SET list is overwritten, so a field the caller did
	''' not change is written back with whatever value the row currently holds.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsRalbetoDbCompany.clsRalbetoDrCompany)

		Dim strCommand As String

		Try


			' The column list here and the Parameters.Add calls below must stay in step. Each
			' @name in this text needs a parameter of that name, or the server rejects the
			' statement as having an undeclared variable, so adding a column means editing both
			' places.
			strCommand = "UPDATE [Company] SET" & _
			  " [SuburbID] = @SuburbID, [CompanyName] = @CompanyName, [CompanyAddress] = @CompanyAddress, [StateID] = @StateID, [CompanyPricingLevel] = @CompanyPricingLevel, [CompanyInactive] = @CompanyInactive, [CompanyWebsite] = @CompanyWebsite, [CompanyTruckRunNo] = @CompanyTruckRunNo, [CompanyDeliveryPriority] = @CompanyDeliveryPriority, [CompanyTerminalNo] = @CompanyTerminalNo, [CompanyTypeID] = @CompanyTypeID, [CompanyCode] = @CompanyCode, [CompanyPostalAddress] = @CompanyPostalAddress, [CompanyStatus] = @CompanyStatus, [CompanyEditDate] = @CompanyEditDate, [CompanyRebate] = @CompanyRebate, [GroupID] = @GroupID, [CompanyCreditDays] = @CompanyCreditDays, [CompanyRequiresOrderNo] = @CompanyRequiresOrderNo, [CompanyEmailAddress] = @CompanyEmailAddress, [CompanyFax] = @CompanyFax, [CompanyTel] = @CompanyTel, [CompanyCustomText3] = @CompanyCustomText3, [CompanyCustomText2] = @CompanyCustomText2, [CompanyCustomText1] = @CompanyCustomText1, [CompanyCustomText5] = @CompanyCustomText5, [CompanyCustomText4] = @CompanyCustomText4, [CompanyStandingOrderNoDate] = @CompanyStandingOrderNoDate, [CompanyStandingOrderNo] = @CompanyStandingOrderNo, [CompanyNote] = @CompanyNote, [CompanyIsSynch] = @CompanyIsSynch, [CompanyIsEnableCarton] = @CompanyIsEnableCarton, [HQID] = @HQID, [CompanyReferenceCode] = @CompanyReferenceCode, [HooksOnLoan] = @HooksOnLoan, [CompanyDiscount] = @CompanyDiscount, [CompanyOrderNote] = @CompanyOrderNote, [CompanySalesNote] = @CompanySalesNote, [CompanyEntity] = @CompanyEntity, [CompanyPostcode] = @CompanyPostcode, [CompanyContact] = @CompanyContact, [CountryID] = @CountryID, [ExcludeExport] = @ExcludeExport, [CompanyNotifyBackOrder] = @CompanyNotifyBackOrder, [CompanyReqCtnPacking] = @CompanyReqCtnPacking, [SiteID] = @SiteID, [CompanyModified] = @CompanyModified, [CompanyEmailOnExport] = @CompanyEmailOnExport, [CompanyMargin] = @CompanyMargin, [CompanyExoAccNo] = @CompanyExoAccNo, [CompanyConsumerKey] = @CompanyConsumerKey, [CompanyConsumerSecret] = @CompanyConsumerSecret, [CompanyABN] = @CompanyABN WHERE [CompanyID] = @CompanyID"

			' The Using blocks dispose the command and connection even when ExecuteNonQuery
			' throws, so a failed update does not leave a connection open.
			Using cnn As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				cnn.Open()
				Using cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strCommand, cnn)
					' A statement running longer than 15 seconds raises a SqlException, which the
					' general handler below wraps.
					cmd.CommandTimeout = 15
					' CompanyID is used only in the WHERE clause and is never changed. If no row
					' has this ID, the UPDATE affects zero rows and the method still returns
					' normally.
					cmd.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
					cmd.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow(FieldNameSuburbID)
					cmd.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
					cmd.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = drRow(FieldNameCompanyAddress)
					cmd.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow(FieldNameStateID)
					cmd.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyPricingLevel)
					cmd.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyInactive)
					cmd.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow(FieldNameCompanyWebsite)
					cmd.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = drRow(FieldNameCompanyTruckRunNo)
					cmd.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = drRow(FieldNameCompanyDeliveryPriority)
					cmd.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTerminalNo)
					cmd.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
					cmd.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCode)
					cmd.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = drRow(FieldNameCompanyPostalAddress)
					cmd.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyStatus)
					cmd.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyEditDate)
					cmd.Parameters.Add("@CompanyRebate", SqlDbType.[Money]).Value = drRow(FieldNameCompanyRebate)
					cmd.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(FieldNameGroupID)
					cmd.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCreditDays)
					cmd.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = drRow(FieldNameCompanyRequiresOrderNo)
					cmd.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = drRow(FieldNameCompanyEmailAddress)
					cmd.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = drRow(FieldNameCompanyFax)
					cmd.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTel)
					cmd.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText3)
					cmd.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText2)
					cmd.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText1)
					cmd.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText5)
					cmd.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText4)
					cmd.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyStandingOrderNoDate)
					cmd.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = drRow(FieldNameCompanyStandingOrderNo)
					cmd.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyNote)
					cmd.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsSynch)
					cmd.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsEnableCarton)
					cmd.Parameters.Add("@HQID", SqlDbType.Int).Value = drRow(FieldNameHQID)
					cmd.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyReferenceCode)
					cmd.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = drRow(FieldNameHooksOnLoan)
					cmd.Parameters.Add("@CompanyDiscount", SqlDbType.[Money]).Value = drRow(FieldNameCompanyDiscount)
					cmd.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyOrderNote)
					cmd.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanySalesNote)
					cmd.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = drRow(FieldNameCompanyEntity)
					cmd.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyPostcode)
					cmd.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContact)
					' CountryID is bound as UniqueIdentifier, so the row value must convert to a
					' Guid, or execution fails.
					cmd.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameCountryID)
					cmd.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = drRow(FieldNameExcludeExport)
					cmd.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = drRow(FieldNameCompanyNotifyBackOrder)
					cmd.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = drRow(FieldNameCompanyReqCtnPacking)
					cmd.Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(FieldNameSiteID)
					cmd.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = drRow(FieldNameCompanyModified)
					cmd.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = drRow(FieldNameCompanyEmailOnExport)
					' CompanyMargin is bound as Decimal, while CompanyRebate and CompanyDiscount
					' above use Money. A type change in the table needs the matching SqlDbType
					' changed here.
					cmd.Parameters.Add("@CompanyMargin", SqlDbType.[Decimal]).Value = drRow(FieldNameCompanyMargin)
					cmd.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyExoAccNo)
					cmd.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyConsumerKey)
					cmd.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyConsumerSecret)
					cmd.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyABN)
					' The affected-row count returned here is discarded.
					cmd.ExecuteNonQuery()
				End Using
				cnn.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, so it is not wrapped by the general handler
			' below.
			Throw
		Catch ex As Exception
			' All other failures, including connection, timeout and type-conversion errors, become
			' an ApplicationException that keeps the original as InnerException.
			Throw New ApplicationException("clsRalbetoDbCompany.Update: Error updating record in table ""Company"": " & ex.Message, ex)
		End Try

	End Sub


	Friend Shared Sub Update(ByVal intCompanyID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strCmd As String
		Dim lst As New List(Of String)

		Try

			' Build an array of column definitions
			For Each spm As SqlClient.SqlParameter In aspParams
				' This check runs inside the Try, so a name without a leading @ is caught below
				' and rewrapped with the "Error updating record" prefix.
				If Not spm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
				' TrimStart strips every leading @ character. "@CompanyFax" becomes "[CompanyFax]
				' = @CompanyFax", and "@@X" would become "[X] = @@X".
				lst.Add("[" & spm.ParameterName.TrimStart("@"c) & "] = " & spm.ParameterName)
			Next

			' Create UPDATE TSQL statement
			strCmd = "UPDATE [Company] SET " & String.Join(", ", lst.ToArray) & " WHERE [CompanyID] = @CompanyID"


			' As in the other overload, the connection is opened per call and released by Using,
			' even on failure.
			Using cnn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				cnn.Open()
				Using cmd As New SqlClient.SqlCommand(strCmd, cnn)
					cmd.CommandTimeout = 15

					' @CompanyID is not among the caller's parameters, so it is added here to
					' satisfy the WHERE clause.
					cmd.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
					' The caller's SqlParameter objects are added to this command as they are, so
					' their types, sizes and values come from the caller unchanged.
					cmd.Parameters.AddRange(aspParams)

					' The affected-row count is discarded, so an unknown CompanyID raises no
					' error.
					cmd.ExecuteNonQuery()
				End Using
				cnn.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort passes through unwrapped, as in the row-based overload.
			Throw
		Catch ex As Exception
			' This uses the same message prefix as the row-based overload, so callers cannot tell
			' from the text which overload failed.
			Throw New ApplicationException("clsRalbetoDbCompany.Update: Error updating record in table ""Company"": " & ex.Message, ex)
		End Try

	End Sub
End Class
