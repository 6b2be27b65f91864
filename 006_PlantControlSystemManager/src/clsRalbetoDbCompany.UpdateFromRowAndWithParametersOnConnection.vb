Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region " Field Name Constants "

#End Region

  ''' <summary>
  ''' Update all fields in the Company table, for the supplied data row.
  ''' </summary>
  ''' <param name="scConnection">A valid and open connection to the database.</param>
  ''' <param name="drRow">The data row containing values to update.</param>
  ''' <remarks>All possible fields will be updated by this command.</remarks>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                           ByVal drRow As clsRalbetoDbCompany.clsRalbetoDrCompany)

    ' Any failure in this block, including a missing column in drRow or a rejected value, reaches
    ' the caller as an ApplicationException whose inner exception is the original error.
    Try

      ' Every column except CompanyID is overwritten, so drRow must hold current values for all of
      ' them. Each @name here needs a matching parameter below, or execution fails because the
      ' variable is undeclared. If no row has this CompanyID, nothing is updated and no error is
      ' raised, because the row count from ExecuteNonQuery is not checked.
      Const strCommandFormat As String = _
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

      Using scCommand As New SqlCommand(strCommandFormat, scConnection)

        ' Fifteen seconds, half the SqlCommand default. A timeout surfaces as a SqlException and
        ' is then remapped below.
        scCommand.CommandTimeout = 15

        ' Add parameters.
        scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID) ' Source [CompanyID]
        ' Values are copied from the row unchanged, so a DBNull in the row writes NULL to the
        ' column. Parameters are matched by name, so their order does not need to follow the SET
        ' list.
        scCommand.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow(FieldNameSuburbID) ' Source [SuburbID]
        scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName) ' Source [CompanyName]
        scCommand.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = drRow(FieldNameCompanyAddress) ' Source [CompanyAddress]
        scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow(FieldNameStateID) ' Source [StateID]
        scCommand.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyPricingLevel) ' Source [CompanyPricingLevel]
        scCommand.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyInactive) ' Source [CompanyInactive]
        scCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow(FieldNameCompanyWebsite) ' Source [CompanyWebsite]
        scCommand.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = drRow(FieldNameCompanyTruckRunNo) ' Source [CompanyTruckRunNo]
        scCommand.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = drRow(FieldNameCompanyDeliveryPriority) ' Source [CompanyDeliveryPriority]
        scCommand.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTerminalNo) ' Source [CompanyTerminalNo]
        scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID) ' Source [CompanyTypeID]
        scCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCode) ' Source [CompanyCode]
        scCommand.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = drRow(FieldNameCompanyPostalAddress) ' Source [CompanyPostalAddress]
        scCommand.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyStatus) ' Source [CompanyStatus]
        scCommand.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyEditDate) ' Source [CompanyEditDate]
        scCommand.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = drRow(FieldNameCompanyRebate) ' Source [CompanyRebate]
        scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(FieldNameGroupID) ' Source [GroupID]
        scCommand.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCreditDays) ' Source [CompanyCreditDays]
        scCommand.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = drRow(FieldNameCompanyRequiresOrderNo) ' Source [CompanyRequiresOrderNo]
        scCommand.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = drRow(FieldNameCompanyEmailAddress) ' Source [CompanyEmailAddress]
        scCommand.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = drRow(FieldNameCompanyFax) ' Source [CompanyFax]
        scCommand.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTel) ' Source [CompanyTel]
        scCommand.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText3) ' Source [CompanyCustomText3]
        scCommand.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText2) ' Source [CompanyCustomText2]
        scCommand.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText1) ' Source [CompanyCustomText1]
        scCommand.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText5) ' Source [CompanyCustomText5]
        scCommand.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText4) ' Source [CompanyCustomText4]
        scCommand.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyStandingOrderNoDate) ' Source [CompanyStandingOrderNoDate]
        scCommand.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = drRow(FieldNameCompanyStandingOrderNo) ' Source [CompanyStandingOrderNo]
        scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyNote) ' Source [CompanyNote]
        scCommand.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsSynch) ' Source [CompanyIsSynch]
        scCommand.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsEnableCarton) ' Source [CompanyIsEnableCarton]
        scCommand.Parameters.Add("@HQID", SqlDbType.Int).Value = drRow(FieldNameHQID) ' Source [HQID]
        scCommand.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyReferenceCode) ' Source [CompanyReferenceCode]
        scCommand.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = drRow(FieldNameHooksOnLoan) ' Source [HooksOnLoan]
        scCommand.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = drRow(FieldNameCompanyDiscount) ' Source [CompanyDiscount]
        scCommand.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyOrderNote) ' Source [CompanyOrderNote]
        scCommand.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanySalesNote) ' Source [CompanySalesNote]
        scCommand.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = drRow(FieldNameCompanyEntity) ' Source [CompanyEntity]
        scCommand.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyPostcode) ' Source [CompanyPostcode]
        scCommand.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContact) ' Source [CompanyContact]
        ' CountryID is bound as a uniqueidentifier, so the row value must be a Guid or DBNull.
        scCommand.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameCountryID) ' Source [CountryID]
        scCommand.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = drRow(FieldNameExcludeExport) ' Source [ExcludeExport]
        scCommand.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = drRow(FieldNameCompanyNotifyBackOrder) ' Source [CompanyNotifyBackOrder]
        scCommand.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = drRow(FieldNameCompanyReqCtnPacking) ' Source [CompanyReqCtnPacking]
        scCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(FieldNameSiteID) ' Source [SiteID]
        scCommand.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = drRow(FieldNameCompanyModified) ' Source [CompanyModified]
        scCommand.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = drRow(FieldNameCompanyEmailOnExport) ' Source [CompanyEmailOnExport]
        scCommand.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = drRow(FieldNameCompanyMargin) ' Source [CompanyMargin]
        ' These four columns are bound as NVarChar, unlike the VarChar text columns above, so
        ' their values are sent as Unicode.
        scCommand.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyExoAccNo) ' Source [CompanyExoAccNo]
        scCommand.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyConsumerKey) ' Source [CompanyConsumerKey]
        scCommand.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyConsumerSecret) ' Source [CompanyConsumerSecret]
        scCommand.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyABN) ' Source [CompanyABN]

        ' Execute command.
        scCommand.ExecuteNonQuery()

      End Using

    Catch expThreadAbort As Threading.ThreadAbortException
      ' Don't remap a thread abort exception.
      Throw

    Catch expException As Exception
      ' Re-map all other exceptions to a friendlier exception type.
      Throw New ApplicationException("clsRalbetoDbCompany.Update: Error updating record in table ""Company"": " & expException.Message, _
                                     expException)

    End Try

  End Sub

  ''' <summary>
  ''' Update fields in the Company table.
  ''' </summary>
  ''' <param name="scConnection">A valid and open connection to the database.</param>
  ''' <param name="intCompanyID">The Company primary key value.</param>
  ''' <param name="aspParams">The parameters for which fields to update in the Company table.</param>
  ''' <remarks>Only the fields specified in <paramref name="aspParams"/> will be updated by this command.</remarks>
  Friend Shared Sub Update( _
      ByVal scConnection As SqlConnection, _
      ByVal intCompanyID As Int32, _
      ByVal ParamArray aspParams() As SqlParameter)

    ' The SET clause is built from the caller's parameter names, one "[Column] = @Column" entry
    ' per parameter.
    Dim strCommandText As String
    Dim lngFieldAssignments As New List(Of String)

    Try

      ' Validate the param array.
      For Each sparParam As SqlParameter In aspParams
        ' The column name is taken by removing the '@', so a name without it cannot be mapped to a
        ' column. This check runs first so the error message is more specific than the pattern
        ' check below.
        If Not sparParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParam.ParameterName)
        End If

        ' Parameter names are pasted into the SQL text. Only '@' followed by word characters
        ' (letters, digits, underscore) passes, so brackets, spaces, quotes and semicolons never
        ' reach the statement. For example, "@CompanyTel" passes and "@Company Tel" is rejected.
        ' Both validation errors are thrown inside the Try, so the caller receives them wrapped
        ' again with the "clsRalbetoDbCompany.Update" prefix.
        If Not Regex.IsMatch(sparParam.ParameterName, "^@\w+$") Then
          Throw New ApplicationException("Parameter name contains invalid characters. Parameter: " & sparParam.ParameterName)
        End If

        ' The pattern allows exactly one leading '@', so "@CompanyTel" becomes "[CompanyTel] =
        ' @CompanyTel". Callers must name each parameter "@" plus the exact column name, for
        ' example "@" & FieldNameCompanyTel.
        lngFieldAssignments.Add("[" & sparParam.ParameterName.TrimStart("@"c) & "] = " & sparParam.ParameterName)
      Next

      ' With an empty ParamArray the SET list is empty and SQL Server rejects the statement.
      ' Passing the same column twice, or a parameter named @CompanyID, also fails at execution,
      ' and the error is remapped below.
      strCommandText = "UPDATE [Company] SET " & String.Join(", ", lngFieldAssignments.ToArray) & " WHERE [CompanyID] = @CompanyID"

      Using scCommand As New SqlCommand(strCommandText, scConnection)

        scCommand.CommandTimeout = 15

        ' The name @CompanyID is reserved for the key in the WHERE clause, so this method cannot
        ' change a company's ID.
        scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
        ' A parameter that already belongs to another command's collection is rejected here, so
        ' every call needs newly created SqlParameter objects. The caller's parameter types and
        ' values are sent as given, without any checks.
        scCommand.Parameters.AddRange(aspParams)

        ' Execute command.
        scCommand.ExecuteNonQuery()

      End Using

    Catch expThreadAbort As Threading.ThreadAbortException
      ' Don't remap a thread abort exception.
      Throw

    Catch expException As Exception
      ' Re-map all other exceptions to a friendlier exception type.
      Throw New ApplicationException("clsRalbetoDbCompany.Update: Error updating record in table ""Company"": " & expException.Message, _
                                     expException)

    End Try

  End Sub

End Class
