' Inserts one Company row into SQL Server using a connection and transaction that the caller
' supplies. There are two variants. InsertAutoKeys leaves the key column out, lets the database
' assign it, and then reads the new key back into the row. InsertManualKeys sends the key the row
' already holds. Both build a parameterized INSERT with one typed parameter per column, read each
' value from the row through the class's field-name constants, and use a 15-second timeout. Any
' failure other than ThreadAbortException is wrapped in an ApplicationException. Committing or
' rolling back stays with the caller, and neither method opens or closes the connection.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region "Insert"

#Region "InsertAutoKeys"

    ''' <summary>
    ''' Inserts drRow with the database generating CompanyID, then writes that generated key back
    ''' into drRow so later work in the same transaction can reference it. scConnection must already
    ''' be open and stTransaction must belong to it. On failure the row's CompanyID is left
    ''' untouched and the transaction is not rolled back here.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrCompany)
        Try
            ' CompanyID is deliberately absent from the column list. The column list, the VALUES
            ' list and the parameters added below must name the same columns. Adding a column to
            ' the table means changing all three places here and the matching ones in
            ' InsertManualKeys.
            Dim asSql As String = "INSERT INTO [Company] ([SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]) VALUES (@SuburbID, @CompanyName, @CompanyAddress, @StateID, @CompanyPricingLevel, @CompanyInactive, @CompanyWebsite, @CompanyTruckRunNo, @CompanyDeliveryPriority, @CompanyTerminalNo, @CompanyTypeID, @CompanyCode, @CompanyPostalAddress, @CompanyStatus, @CompanyEditDate, @CompanyRebate, @GroupID, @CompanyCreditDays, @CompanyRequiresOrderNo, @CompanyEmailAddress, @CompanyFax, @CompanyTel, @CompanyCustomText3, @CompanyCustomText2, @CompanyCustomText1, @CompanyCustomText5, @CompanyCustomText4, @CompanyStandingOrderNoDate, @CompanyStandingOrderNo, @CompanyNote, @CompanyIsSynch, @CompanyIsEnableCarton, @HQID, @CompanyReferenceCode, @HooksOnLoan, @CompanyDiscount, @CompanyOrderNote, @CompanySalesNote, @CompanyEntity, @CompanyPostcode, @CompanyContact, @CountryID, @ExcludeExport, @CompanyNotifyBackOrder, @CompanyReqCtnPacking, @SiteID, @CompanyModified, @CompanyEmailOnExport, @CompanyMargin, @CompanyExoAccNo, @CompanyConsumerKey, @CompanyConsumerSecret, @CompanyABN)"
            ' Passing stTransaction enlists the command in the caller's transaction. SqlClient
            ' refuses to run a command without it while the connection has a pending local
            ' transaction.
            Using cmdTemp As New SqlCommand(asSql, scConnection, stTransaction)
                ' A timeout surfaces as a SqlException, which the handler below wraps like any
                ' other failure.
                cmdTemp.CommandTimeout = 15
                ' Each value is copied from the row as-is, with an explicit SQL type. A DBNull in
                ' the row inserts NULL. A value that cannot convert to the declared type fails
                ' only when the command executes. If the row indexer ever returned Nothing instead
                ' of DBNull, SqlClient would report the parameter as not supplied.
                cmdTemp.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow(FieldNameSuburbID)
                ' VarChar parameters are added without a size, so SqlClient sizes each one from
                ' the string it carries. A value longer than the column then fails on the server
                ' rather than being cut short here.
                cmdTemp.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
                cmdTemp.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = drRow(FieldNameCompanyAddress)
                cmdTemp.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow(FieldNameStateID)
                ' SmallInt parameters only accept values from -32768 to 32767. Anything outside
                ' that range fails during conversion at execute time.
                cmdTemp.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyPricingLevel)
                cmdTemp.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyInactive)
                cmdTemp.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow(FieldNameCompanyWebsite)
                cmdTemp.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = drRow(FieldNameCompanyTruckRunNo)
                cmdTemp.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = drRow(FieldNameCompanyDeliveryPriority)
                cmdTemp.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTerminalNo)
                cmdTemp.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
                cmdTemp.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCode)
                cmdTemp.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = drRow(FieldNameCompanyPostalAddress)
                cmdTemp.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyStatus)
                ' The SQL DateTime type has a narrower range than .NET DateTime, so a row holding
                ' DateTime.MinValue will be rejected.
                cmdTemp.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyEditDate)
                cmdTemp.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = drRow(FieldNameCompanyRebate)
                cmdTemp.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(FieldNameGroupID)
                cmdTemp.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCreditDays)
                cmdTemp.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = drRow(FieldNameCompanyRequiresOrderNo)
                cmdTemp.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = drRow(FieldNameCompanyEmailAddress)
                cmdTemp.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = drRow(FieldNameCompanyFax)
                cmdTemp.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTel)
                cmdTemp.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText3)
                cmdTemp.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText2)
                cmdTemp.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText1)
                cmdTemp.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText5)
                cmdTemp.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText4)
                cmdTemp.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyStandingOrderNoDate)
                cmdTemp.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = drRow(FieldNameCompanyStandingOrderNo)
                cmdTemp.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyNote)
                cmdTemp.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsSynch)
                cmdTemp.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsEnableCarton)
                cmdTemp.Parameters.Add("@HQID", SqlDbType.Int).Value = drRow(FieldNameHQID)
                cmdTemp.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyReferenceCode)
                cmdTemp.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = drRow(FieldNameHooksOnLoan)
                cmdTemp.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = drRow(FieldNameCompanyDiscount)
                cmdTemp.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyOrderNote)
                cmdTemp.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanySalesNote)
                cmdTemp.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = drRow(FieldNameCompanyEntity)
                cmdTemp.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyPostcode)
                cmdTemp.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContact)
                ' UniqueIdentifier expects a Guid (or DBNull) in the row, not a string or integer.
                cmdTemp.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameCountryID)
                cmdTemp.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = drRow(FieldNameExcludeExport)
                cmdTemp.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = drRow(FieldNameCompanyNotifyBackOrder)
                cmdTemp.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = drRow(FieldNameCompanyReqCtnPacking)
                cmdTemp.Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(FieldNameSiteID)
                cmdTemp.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = drRow(FieldNameCompanyModified)
                cmdTemp.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = drRow(FieldNameCompanyEmailOnExport)
                ' The Decimal parameter has no precision or scale set, so both are inferred from
                ' the value sent.
                cmdTemp.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = drRow(FieldNameCompanyMargin)
                ' These last four columns go as NVarChar (Unicode), unlike the VarChar text
                ' columns above. Keep the types matched to the table if either side changes.
                cmdTemp.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyExoAccNo)
                cmdTemp.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyConsumerKey)
                cmdTemp.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyConsumerSecret)
                cmdTemp.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyABN)
                ' If the insert throws, the identity query below never runs and drRow keeps its
                ' old CompanyID.
                cmdTemp.ExecuteNonQuery()
            End Using
            ' @@Identity returns the last identity value generated in this connection's session.
            ' It must run on the same connection and transaction, straight after the insert, for
            ' the value to belong to this insert.
            Using cmdTempCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdTempCommand.CommandTimeout = 15
                ' ExecuteScalar returns the single value of the query. @@Identity is numeric, so
                ' it arrives as a boxed Decimal and is stored in the row without conversion. If no
                ' identity was generated, the result is DBNull.
                drRow(FieldNameCompanyID) = cmdTempCommand.ExecuteScalar()
            End Using
        Catch myex As ThreadAbortException
            ' A bare Throw re-raises the abort unchanged, with its original stack. Thread aborts
            ' are therefore not disguised as data errors by the general handler below.
            Throw
        Catch ex As Exception
            ' The method name and table are prefixed to the original message, and the original
            ' exception is kept as InnerException, so callers can still inspect the SqlException
            ' error number.
            Throw New ApplicationException("clsRalbetoDbCompany.InsertAutoKeys: Error inserting record to table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "InsertManualKeys"

    ''' <summary>
    ''' Inserts drRow using the CompanyID the row already holds and does not modify the row
    ''' afterwards. A duplicate key or a missing CompanyID value fails as a wrapped SqlException. If
    ''' CompanyID is an identity column, SQL Server accepts an explicit value only while
    ''' IDENTITY_INSERT is on for the table in this session, which this method does not set.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrCompany)
        Try
            ' Same column list as InsertAutoKeys with CompanyID placed first. The two statements
            ' must be kept in step whenever a column is added, removed or retyped.
            Dim asSql As String = "INSERT INTO [Company] ([CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]) VALUES (@CompanyID, @SuburbID, @CompanyName, @CompanyAddress, @StateID, @CompanyPricingLevel, @CompanyInactive, @CompanyWebsite, @CompanyTruckRunNo, @CompanyDeliveryPriority, @CompanyTerminalNo, @CompanyTypeID, @CompanyCode, @CompanyPostalAddress, @CompanyStatus, @CompanyEditDate, @CompanyRebate, @GroupID, @CompanyCreditDays, @CompanyRequiresOrderNo, @CompanyEmailAddress, @CompanyFax, @CompanyTel, @CompanyCustomText3, @CompanyCustomText2, @CompanyCustomText1, @CompanyCustomText5, @CompanyCustomText4, @CompanyStandingOrderNoDate, @CompanyStandingOrderNo, @CompanyNote, @CompanyIsSynch, @CompanyIsEnableCarton, @HQID, @CompanyReferenceCode, @HooksOnLoan, @CompanyDiscount, @CompanyOrderNote, @CompanySalesNote, @CompanyEntity, @CompanyPostcode, @CompanyContact, @CountryID, @ExcludeExport, @CompanyNotifyBackOrder, @CompanyReqCtnPacking, @SiteID, @CompanyModified, @CompanyEmailOnExport, @CompanyMargin, @CompanyExoAccNo, @CompanyConsumerKey, @CompanyConsumerSecret, @CompanyABN)"
            ' Runs in the caller's transaction, exactly as in InsertAutoKeys, so a rollback by the
            ' caller undoes this insert too.
            Using cmdTemp As New SqlCommand(asSql, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                ' The key is sent as Int, so the row must hold a value that converts to a 32-bit
                ' integer.
                cmdTemp.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
                cmdTemp.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow(FieldNameSuburbID)
                cmdTemp.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
                cmdTemp.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = drRow(FieldNameCompanyAddress)
                cmdTemp.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow(FieldNameStateID)
                cmdTemp.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyPricingLevel)
                cmdTemp.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyInactive)
                cmdTemp.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow(FieldNameCompanyWebsite)
                cmdTemp.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = drRow(FieldNameCompanyTruckRunNo)
                cmdTemp.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = drRow(FieldNameCompanyDeliveryPriority)
                cmdTemp.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTerminalNo)
                cmdTemp.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
                cmdTemp.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCode)
                cmdTemp.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = drRow(FieldNameCompanyPostalAddress)
                cmdTemp.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyStatus)
                ' Same DateTime range limit as the auto-key variant applies to each DateTime
                ' parameter here.
                cmdTemp.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyEditDate)
                cmdTemp.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = drRow(FieldNameCompanyRebate)
                cmdTemp.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(FieldNameGroupID)
                cmdTemp.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCreditDays)
                cmdTemp.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = drRow(FieldNameCompanyRequiresOrderNo)
                cmdTemp.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = drRow(FieldNameCompanyEmailAddress)
                cmdTemp.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = drRow(FieldNameCompanyFax)
                cmdTemp.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTel)
                cmdTemp.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText3)
                cmdTemp.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText2)
                cmdTemp.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText1)
                cmdTemp.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText5)
                cmdTemp.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = drRow(FieldNameCompanyCustomText4)
                cmdTemp.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = drRow(FieldNameCompanyStandingOrderNoDate)
                cmdTemp.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = drRow(FieldNameCompanyStandingOrderNo)
                cmdTemp.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyNote)
                cmdTemp.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsSynch)
                cmdTemp.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = drRow(FieldNameCompanyIsEnableCarton)
                cmdTemp.Parameters.Add("@HQID", SqlDbType.Int).Value = drRow(FieldNameHQID)
                cmdTemp.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyReferenceCode)
                cmdTemp.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = drRow(FieldNameHooksOnLoan)
                cmdTemp.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = drRow(FieldNameCompanyDiscount)
                cmdTemp.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanyOrderNote)
                cmdTemp.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = drRow(FieldNameCompanySalesNote)
                cmdTemp.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = drRow(FieldNameCompanyEntity)
                cmdTemp.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = drRow(FieldNameCompanyPostcode)
                cmdTemp.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = drRow(FieldNameCompanyContact)
                ' As above, CountryID must be a Guid or DBNull in the row.
                cmdTemp.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameCountryID)
                cmdTemp.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = drRow(FieldNameExcludeExport)
                cmdTemp.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = drRow(FieldNameCompanyNotifyBackOrder)
                cmdTemp.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = drRow(FieldNameCompanyReqCtnPacking)
                cmdTemp.Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(FieldNameSiteID)
                cmdTemp.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = drRow(FieldNameCompanyModified)
                cmdTemp.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = drRow(FieldNameCompanyEmailOnExport)
                cmdTemp.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = drRow(FieldNameCompanyMargin)
                ' The trailing NVarChar columns mirror InsertAutoKeys. A type change must be made
                ' in both methods.
                cmdTemp.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyExoAccNo)
                cmdTemp.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyConsumerKey)
                cmdTemp.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyConsumerSecret)
                cmdTemp.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyABN)
                ' No identity query follows, because the key was supplied by the caller and is
                ' already in the row.
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch myex As ThreadAbortException
            ' Thread aborts pass through unwrapped, as in InsertAutoKeys.
            Throw
        Catch ex As Exception
            ' Messages from this method carry the prefix "clsRalbetoDbCompany.Insert" rather than
            ' the method's own name. Searching logs for "InsertManualKeys" will not find them,
            ' while the auto-key variant's messages do name their method.
            Throw New ApplicationException("clsRalbetoDbCompany.Insert: Error inserting record to table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#End Region

End Class
