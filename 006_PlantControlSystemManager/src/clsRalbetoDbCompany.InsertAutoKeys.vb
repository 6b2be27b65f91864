' Adds one company record to the Company table and then reads back the key the database assigned,
' storing it in the supplied row. InsertAutoKeys builds a fixed INSERT listing every column except
' CompanyID, binds one typed parameter per column from the row's fields, looked up by the class's
' FieldName constants, and runs it. It then queries @@Identity on the same open connection to get
' the generated value. Both commands must share that connection, because @@Identity is scoped to
' the session. Any failure other than a thread abort reaches the caller as an ApplicationException
' naming the method and table.
Partial Friend NotInheritable Class clsRalbetoDbCompany

    ''' <summary>
    ''' Nothing is returned directly. On success the CompanyID field of drRow holds the new key. On
    ''' any failure that field is left untouched, because writing it is the final step.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDbCompany.clsRalbetoDrCompany)
        Try

            ' The column list and the VALUES list are matched by position, while each @name is
            ' matched by name to a parameter added below. Adding a column therefore takes three
            ' edits: the column, the placeholder and a Parameters.Add. A placeholder with no
            ' matching parameter makes SQL Server reject the statement as an undeclared variable.
            ' CompanyID is left out so the database supplies it.
            Const Sql As String = "INSERT INTO [Company] " & _
       "([SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]) " & _
       "VALUES (@SuburbID, @CompanyName, @CompanyAddress, @StateID, @CompanyPricingLevel, @CompanyInactive, @CompanyWebsite, @CompanyTruckRunNo, @CompanyDeliveryPriority, @CompanyTerminalNo, @CompanyTypeID, @CompanyCode, @CompanyPostalAddress, @CompanyStatus, @CompanyEditDate, @CompanyRebate, @GroupID, @CompanyCreditDays, @CompanyRequiresOrderNo, @CompanyEmailAddress, @CompanyFax, @CompanyTel, @CompanyCustomText3, @CompanyCustomText2, @CompanyCustomText1, @CompanyCustomText5, @CompanyCustomText4, @CompanyStandingOrderNoDate, @CompanyStandingOrderNo, @CompanyNote, @CompanyIsSynch, @CompanyIsEnableCarton, @HQID, @CompanyReferenceCode, @HooksOnLoan, @CompanyDiscount, @CompanyOrderNote, @CompanySalesNote, @CompanyEntity, @CompanyPostcode, @CompanyContact, @CountryID, @ExcludeExport, @CompanyNotifyBackOrder, @CompanyReqCtnPacking, @SiteID, @CompanyModified, @CompanyEmailOnExport, @CompanyMargin, @CompanyExoAccNo, @CompanyConsumerKey, @CompanyConsumerSecret, @CompanyABN)"

            ' The connection is opened once and kept open across both commands, which is what lets
            ' the identity query see the value produced by this insert.
            Using cn As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Failures here, such as an unreachable server or a bad connection string, are
                ' also caught and wrapped at the end of the method.
                cn.Open()
                Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand(Sql, cn)
                    ' Each command waits at most 15 seconds, half the SqlClient default of 30. A
                    ' timeout surfaces as a SqlException and is rewrapped below.
                    cm.CommandTimeout = 15
                    ' Each value is taken from the row as it is. Its conversion to the declared
                    ' SqlDbType happens only at ExecuteNonQuery, so a field holding something
                    ' unconvertible fails there, not here. VarChar parameters are added without a
                    ' size, so SqlClient sizes them from the value.
                    cm.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameSuburbID)
                    cm.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyName)
                    cm.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyAddress)
                    cm.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameStateID)
                    cm.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyPricingLevel)
                    cm.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyInactive)
                    cm.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyWebsite)
                    cm.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyTruckRunNo)
                    cm.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyDeliveryPriority)
                    cm.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyTerminalNo)
                    cm.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyTypeID)
                    cm.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCode)
                    cm.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyPostalAddress)
                    cm.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyStatus)
                    cm.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyEditDate)
                    cm.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyRebate)
                    cm.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameGroupID)
                    ' CompanyCreditDays is bound as VarChar rather than a numeric type, so
                    ' whatever the row holds is sent as text.
                    cm.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCreditDays)
                    cm.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyRequiresOrderNo)
                    cm.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyEmailAddress)
                    cm.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyFax)
                    cm.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyTel)
                    cm.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText3)
                    cm.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText2)
                    cm.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText1)
                    cm.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText5)
                    cm.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText4)
                    cm.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyStandingOrderNoDate)
                    cm.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyStandingOrderNo)
                    cm.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyNote)
                    cm.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyIsSynch)
                    cm.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyIsEnableCarton)
                    cm.Parameters.Add("@HQID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameHQID)
                    cm.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyReferenceCode)
                    cm.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameHooksOnLoan)
                    cm.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyDiscount)
                    cm.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyOrderNote)
                    cm.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanySalesNote)
                    cm.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyEntity)
                    cm.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyPostcode)
                    cm.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyContact)
                    ' CountryID is the only UniqueIdentifier parameter, so the row must hold a
                    ' Guid or a null value in this field rather than an integer like the other ID
                    ' fields.
                    cm.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = drRow(clsRalbetoDbCompany.FieldNameCountryID)
                    cm.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameExcludeExport)
                    cm.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyNotifyBackOrder)
                    cm.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyReqCtnPacking)
                    cm.Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameSiteID)
                    cm.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyModified)
                    cm.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyEmailOnExport)
                    ' Decimal is given without precision or scale, so SqlClient derives both from
                    ' the value supplied. Rebate and discount above use Money instead.
                    cm.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyMargin)
                    ' These last four parameters are NVarChar, so Unicode text passes through
                    ' unchanged, whereas the VarChar parameters above are converted to the
                    ' database's code page.
                    cm.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyExoAccNo)
                    cm.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyConsumerKey)
                    cm.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyConsumerSecret)
                    cm.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyABN)
                    ' The insert is expected to add one row, but the returned row count is not
                    ' checked.
                    cm.ExecuteNonQuery()
                End Using
                ' @@Identity gives the last identity value created in this connection's session,
                ' so it must run after ExecuteNonQuery and on cn rather than on a fresh
                ' connection.
                Using cm As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", cn)
                    cm.CommandTimeout = 15
                    ' ExecuteScalar returns the single value as Object, a numeric coming from
                    ' @@Identity, and it is stored into the row here without conversion.
                    drRow(clsRalbetoDbCompany.FieldNameCompanyID) = cm.ExecuteScalar()
                End Using
                ' The Using block also closes the connection on an exception path, so a failed
                ' insert or identity query still releases it before the error is wrapped.
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged so it is not turned into an
            ' ApplicationException. Rethrowing with Throw keeps its original stack trace.
            Throw
        Catch ex As Exception
            ' Every other error is wrapped with the method and table name in the message,
            ' including connection, conversion and timeout failures. The original exception is
            ' kept as InnerException for its details. If the insert succeeded but the identity
            ' query failed, the record exists even though the caller sees an exception.
            Throw New ApplicationException("clsRalbetoDbCompany.InsertAutoKeys: Error inserting record to table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

End Class
