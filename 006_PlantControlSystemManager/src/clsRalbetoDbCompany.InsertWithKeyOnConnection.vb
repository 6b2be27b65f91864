' Writes one new row to the Company table on a connection the caller supplies, with every column
' value passed in as an argument, including the key. The shared Insert routine builds a fixed
' INSERT statement whose column list and VALUES list line up one for one. It binds each argument
' to a typed SQL parameter and runs the statement once. Optional strings that are Nothing and
' Nullable arguments with no value are sent as database NULL, while the first thirteen arguments
' are bound directly. Nothing is returned and no state is kept between calls; failures other than
' a thread abort surface as an ApplicationException that wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region " Shared Methods "

    ''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a record into the database.
    ''' </summary>
    ''' <param name="scConnection">The connection to use.</param>
    ''' -----------------------------------------------------------------------
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
            ByVal intCompanyID As Int32, _
            ByVal intSuburbID As Int32, _
            ByVal strCompanyName As String, _
            ByVal strCompanyAddress As String, _
            ByVal intStateID As Int32, _
            ByVal shtCompanyPricingLevel As Int16, _
            ByVal blnCompanyInactive As Boolean, _
            ByVal strCompanyWebsite As String, _
            ByVal intCompanyTruckRunNo As Int32, _
            ByVal intCompanyDeliveryPriority As Int32, _
            ByVal shtCompanyTerminalNo As Int16, _
            ByVal shtCompanyTypeID As Int16, _
            ByVal strCompanyCode As String, _
            ByVal strCompanyPostalAddress As String, _
            ByVal shtCompanyStatus As Nullable(Of Int16), _
            ByVal dtCompanyEditDate As Nullable(Of DateTime), _
            ByVal decCompanyRebate As Nullable(Of Decimal), _
            ByVal intGroupID As Nullable(Of Int32), _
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
            ByVal dtCompanyStandingOrderNoDate As Nullable(Of DateTime), _
            ByVal strCompanyStandingOrderNo As String, _
            ByVal strCompanyNote As String, _
            ByVal blnCompanyIsSynch As Nullable(Of Boolean), _
            ByVal blnCompanyIsEnableCarton As Nullable(Of Boolean), _
            ByVal intHQID As Nullable(Of Int32), _
            ByVal strCompanyReferenceCode As String, _
            ByVal intHooksOnLoan As Nullable(Of Int32), _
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
            ByVal intSiteID As Nullable(Of Int32), _
            ByVal dtCompanyModified As Nullable(Of DateTime), _
            ByVal blnCompanyEmailOnExport As Nullable(Of Boolean), _
            ByVal decCompanyMargin As Nullable(Of Decimal), _
            ByVal strCompanyExoAccNo As String, _
            ByVal strCompanyConsumerKey As String, _
            ByVal strCompanyConsumerSecret As String, _
            ByVal strCompanyABN As String)

        ' Building the SQL and executing it both sit inside one Try, so an error at any step
        ' reaches the same handlers below. The connection is neither opened nor closed here: the
        ' caller must pass an open SqlConnection and keeps ownership of it, so several calls can
        ' reuse it. The command's Transaction property is never set. If the caller has begun a
        ' local transaction on this connection, the provider therefore rejects the execution.
        Try
            ' The statement text is constant and no argument value is concatenated into it, so
            ' quotes or other characters in the strings reach the table as data through the
            ' parameters. Columns and placeholders are paired by position, so the two lists must
            ' keep the same order and length, 54 each. The custom text columns appear as 3, 2, 1,
            ' 5, 4 in both lists. Moving one entry without the other would put values into the
            ' wrong columns.
            Dim strSql As String = "" _
                & "INSERT INTO [Company] (" _
                & "[CompanyID], " _
                & "[SuburbID], " _
                & "[CompanyName], " _
                & "[CompanyAddress], " _
                & "[StateID], " _
                & "[CompanyPricingLevel], " _
                & "[CompanyInactive], " _
                & "[CompanyWebsite], " _
                & "[CompanyTruckRunNo], " _
                & "[CompanyDeliveryPriority], " _
                & "[CompanyTerminalNo], " _
                & "[CompanyTypeID], " _
                & "[CompanyCode], " _
                & "[CompanyPostalAddress], " _
                & "[CompanyStatus], " _
                & "[CompanyEditDate], " _
                & "[CompanyRebate], " _
                & "[GroupID], " _
                & "[CompanyCreditDays], " _
                & "[CompanyRequiresOrderNo], " _
                & "[CompanyEmailAddress], " _
                & "[CompanyFax], " _
                & "[CompanyTel], " _
                & "[CompanyCustomText3], " _
                & "[CompanyCustomText2], " _
                & "[CompanyCustomText1], " _
                & "[CompanyCustomText5], " _
                & "[CompanyCustomText4], " _
                & "[CompanyStandingOrderNoDate], " _
                & "[CompanyStandingOrderNo], " _
                & "[CompanyNote], " _
                & "[CompanyIsSynch], " _
                & "[CompanyIsEnableCarton], " _
                & "[HQID], " _
                & "[CompanyReferenceCode], " _
                & "[HooksOnLoan], " _
                & "[CompanyDiscount], " _
                & "[CompanyOrderNote], " _
                & "[CompanySalesNote], " _
                & "[CompanyEntity], " _
                & "[CompanyPostcode], " _
                & "[CompanyContact], " _
                & "[CountryID], " _
                & "[ExcludeExport], " _
                & "[CompanyNotifyBackOrder], " _
                & "[CompanyReqCtnPacking], " _
                & "[SiteID], " _
                & "[CompanyModified], " _
                & "[CompanyEmailOnExport], " _
                & "[CompanyMargin], " _
                & "[CompanyExoAccNo], " _
                & "[CompanyConsumerKey], " _
                & "[CompanyConsumerSecret], " _
                & "[CompanyABN]" _
                & ") VALUES (" _
                & "@CompanyID, " _
                & "@SuburbID, " _
                & "@CompanyName, " _
                & "@CompanyAddress, " _
                & "@StateID, " _
                & "@CompanyPricingLevel, " _
                & "@CompanyInactive, " _
                & "@CompanyWebsite, " _
                & "@CompanyTruckRunNo, " _
                & "@CompanyDeliveryPriority, " _
                & "@CompanyTerminalNo, " _
                & "@CompanyTypeID, " _
                & "@CompanyCode, " _
                & "@CompanyPostalAddress, " _
                & "@CompanyStatus, " _
                & "@CompanyEditDate, " _
                & "@CompanyRebate, " _
                & "@GroupID, " _
                & "@CompanyCreditDays, " _
                & "@CompanyRequiresOrderNo, " _
                & "@CompanyEmailAddress, " _
                & "@CompanyFax, " _
                & "@CompanyTel, " _
                & "@CompanyCustomText3, " _
                & "@CompanyCustomText2, " _
                & "@CompanyCustomText1, " _
                & "@CompanyCustomText5, " _
                & "@CompanyCustomText4, " _
                & "@CompanyStandingOrderNoDate, " _
                & "@CompanyStandingOrderNo, " _
                & "@CompanyNote, " _
                & "@CompanyIsSynch, " _
                & "@CompanyIsEnableCarton, " _
                & "@HQID, " _
                & "@CompanyReferenceCode, " _
                & "@HooksOnLoan, " _
                & "@CompanyDiscount, " _
                & "@CompanyOrderNote, " _
                & "@CompanySalesNote, " _
                & "@CompanyEntity, " _
                & "@CompanyPostcode, " _
                & "@CompanyContact, " _
                & "@CountryID, " _
                & "@ExcludeExport, " _
                & "@CompanyNotifyBackOrder, " _
                & "@CompanyReqCtnPacking, " _
                & "@SiteID, " _
                & "@CompanyModified, " _
                & "@CompanyEmailOnExport, " _
                & "@CompanyMargin, " _
                & "@CompanyExoAccNo, " _
                & "@CompanyConsumerKey, " _
                & "@CompanyConsumerSecret, " _
                & "@CompanyABN" _
                & ")"

            ' Using disposes the command when the block ends, whether ExecuteNonQuery succeeds or
            ' throws. Disposing a SqlCommand does not close scConnection, which stays with the
            ' caller.
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Timeout in seconds for ExecuteNonQuery. If the insert is held up longer than 15
                ' seconds, for example by locks held elsewhere, the provider cancels it and raises
                ' a SqlException, which the general handler wraps.
                scCommand.CommandTimeout = 15

                ' Parameters are matched to placeholders by name, not by the order they are added.
                ' The Add calls may be reordered freely as long as each name matches a placeholder
                ' exactly. The first thirteen values, through @CompanyCode, are bound without any
                ' Nothing check. The Int32, Int16 and Boolean ones among them can never be
                ' Nothing, and the strings must be supplied by the caller.
                scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                scCommand.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
                ' For this and the other unchecked strings (@CompanyAddress, @CompanyWebsite,
                ' @CompanyCode), a Nothing argument is not turned into NULL. ADO.NET treats a
                ' parameter whose Value is Nothing as not supplied, so the command fails. An empty
                ' string is sent as an empty value, not NULL. VarChar is declared without a size,
                ' so the size is taken from the value's length.
                scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                scCommand.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = strCompanyAddress
                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
                scCommand.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = shtCompanyPricingLevel
                ' A Boolean becomes bit 1 for True and 0 for False. This column never receives
                ' NULL from this routine because the argument is not Nullable.
                scCommand.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = blnCompanyInactive
                scCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite
                scCommand.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = intCompanyTruckRunNo
                scCommand.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = intCompanyDeliveryPriority
                scCommand.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = shtCompanyTerminalNo
                scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
                scCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
                ' From here on each optional string follows one pattern: Nothing becomes
                ' DBNull.Value so the column stores NULL, and any other value, including an empty
                ' string, is stored as given. For example, strCompanyPostalAddress = Nothing
                ' stores NULL, but strCompanyPostalAddress = "" stores an empty string, so readers
                ' of the table see two different states.
                If strCompanyPostalAddress Is Nothing Then
                    scCommand.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = strCompanyPostalAddress
                End If
                ' Nullable arguments are tested with HasValue instead: with no value the column
                ' gets NULL, otherwise the boxed underlying value is sent. For example,
                ' shtCompanyStatus holding 3 is sent as smallint 3, while an empty Nullable(Of
                ' Int16) sends NULL. Testing HasValue first matters because an empty Nullable
                ' assigned to the Object-typed Value boxes to Nothing, which would leave the
                ' parameter unsupplied.
                If Not shtCompanyStatus.HasValue Then
                    scCommand.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = shtCompanyStatus
                End If
                ' DateTime parameters must fall within the SQL Server datetime range. A value
                ' outside it, such as DateTime.MinValue, is rejected, and the error is reported
                ' through the wrapped exception below.
                If Not dtCompanyEditDate.HasValue Then
                    scCommand.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = dtCompanyEditDate
                End If
                ' Money keeps four decimal places, so a rebate of 12.5 is held as 12.5000 and
                ' finer digits are not kept.
                If Not decCompanyRebate.HasValue Then
                    scCommand.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = decCompanyRebate
                End If
                If Not intGroupID.HasValue Then
                    scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
                End If
                ' Credit days arrive as a string, not a number, and are stored as VarChar text;
                ' Nothing gives NULL.
                If strCompanyCreditDays Is Nothing Then
                    scCommand.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = strCompanyCreditDays
                End If
                ' An empty Nullable(Of Boolean) stores NULL, which is distinct from False, so this
                ' column can hold three states: NULL, 0 and 1. The same holds for every other
                ' Nullable(Of Boolean) argument below.
                If Not blnCompanyRequiresOrderNo.HasValue Then
                    scCommand.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = blnCompanyRequiresOrderNo
                End If
                If strCompanyEmailAddress Is Nothing Then
                    scCommand.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = strCompanyEmailAddress
                End If
                If strCompanyFax Is Nothing Then
                    scCommand.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = strCompanyFax
                End If
                If strCompanyTel Is Nothing Then
                    scCommand.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = strCompanyTel
                End If
                ' The five custom text values are bound in the same 3, 2, 1, 5, 4 order as the
                ' statement. Because binding is by name, the order here has no effect, but keeping
                ' it aligned makes the lists easy to compare.
                If strCompanyCustomText3 Is Nothing Then
                    scCommand.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = strCompanyCustomText3
                End If
                If strCompanyCustomText2 Is Nothing Then
                    scCommand.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = strCompanyCustomText2
                End If
                If strCompanyCustomText1 Is Nothing Then
                    scCommand.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = strCompanyCustomText1
                End If
                If strCompanyCustomText5 Is Nothing Then
                    scCommand.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = strCompanyCustomText5
                End If
                If strCompanyCustomText4 Is Nothing Then
                    scCommand.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = strCompanyCustomText4
                End If
                If Not dtCompanyStandingOrderNoDate.HasValue Then
                    scCommand.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = dtCompanyStandingOrderNoDate
                End If
                If strCompanyStandingOrderNo Is Nothing Then
                    scCommand.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = strCompanyStandingOrderNo
                End If
                If strCompanyNote Is Nothing Then
                    scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
                End If
                If Not blnCompanyIsSynch.HasValue Then
                    scCommand.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = blnCompanyIsSynch
                End If
                If Not blnCompanyIsEnableCarton.HasValue Then
                    scCommand.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = blnCompanyIsEnableCarton
                End If
                ' Identifier values such as this one are bound as plain Int values. The routine
                ' does not check that they refer to an existing row, so such a check happens only
                ' if the database itself enforces one.
                If Not intHQID.HasValue Then
                    scCommand.Parameters.Add("@HQID", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@HQID", SqlDbType.Int).Value = intHQID
                End If
                If strCompanyReferenceCode Is Nothing Then
                    scCommand.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = strCompanyReferenceCode
                End If
                If Not intHooksOnLoan.HasValue Then
                    scCommand.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = intHooksOnLoan
                End If
                ' Discount uses Money like the rebate, whereas @CompanyMargin below is bound as
                ' Decimal, so the two kinds of amount are typed differently when sent.
                If Not decCompanyDiscount.HasValue Then
                    scCommand.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = decCompanyDiscount
                End If
                If strCompanyOrderNote Is Nothing Then
                    scCommand.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = strCompanyOrderNote
                End If
                If strCompanySalesNote Is Nothing Then
                    scCommand.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = strCompanySalesNote
                End If
                If strCompanyEntity Is Nothing Then
                    scCommand.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = strCompanyEntity
                End If
                If strCompanyPostcode Is Nothing Then
                    scCommand.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = strCompanyPostcode
                End If
                If strCompanyContact Is Nothing Then
                    scCommand.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = strCompanyContact
                End If
                ' CountryID is a Guid, bound as UniqueIdentifier. An empty Nullable(Of Guid)
                ' stores NULL, and any Guid it holds is stored as is.
                If Not guidCountryID.HasValue Then
                    scCommand.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = guidCountryID
                End If
                If Not blnExcludeExport.HasValue Then
                    scCommand.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = blnExcludeExport
                End If
                If Not blnCompanyNotifyBackOrder.HasValue Then
                    scCommand.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = blnCompanyNotifyBackOrder
                End If
                If Not blnCompanyReqCtnPacking.HasValue Then
                    scCommand.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = blnCompanyReqCtnPacking
                End If
                If Not intSiteID.HasValue Then
                    scCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
                End If
                ' CompanyModified and CompanyEditDate are not filled in by this routine. Whatever
                ' the caller passes is what is stored, and no value means NULL.
                If Not dtCompanyModified.HasValue Then
                    scCommand.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = dtCompanyModified
                End If
                If Not blnCompanyEmailOnExport.HasValue Then
                    scCommand.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = blnCompanyEmailOnExport
                End If
                ' Decimal is declared without a precision or scale, so the provider infers them
                ' from the value passed; 0.125 would be sent with scale 3. The column's own
                ' definition then decides how the value is stored.
                If Not decCompanyMargin.HasValue Then
                    scCommand.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = decCompanyMargin
                End If
                ' The last four parameters use NVarChar rather than the VarChar used above, so
                ' these strings are sent as Unicode. How they are kept then depends on the
                ' column's type.
                If strCompanyExoAccNo Is Nothing Then
                    scCommand.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = strCompanyExoAccNo
                End If
                If strCompanyConsumerKey Is Nothing Then
                    scCommand.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = strCompanyConsumerKey
                End If
                ' The consumer key and secret are stored exactly as passed; this routine applies
                ' no transformation to them.
                If strCompanyConsumerSecret Is Nothing Then
                    scCommand.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = strCompanyConsumerSecret
                End If
                If strCompanyABN Is Nothing Then
                    scCommand.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = strCompanyABN
                End If

                ' Runs the insert once and discards the returned row count, so success is
                ' signalled only by the absence of an exception. A closed connection, a constraint
                ' or type violation, or a timeout all raise here and go to the handlers below.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown with a bare Throw so it is not wrapped in
            ' ApplicationException, and callers see the abort itself rather than an insert error.
            ' The runtime would raise it again at the end of the Catch in any case. A bare Throw
            ' also keeps the original stack trace.
            Throw

        Catch ex As Exception
            ' Every other exception, from binding parameters to executing the statement, is
            ' wrapped here. The new message prefixes the method and table name to the original
            ' message. The original exception is passed as InnerException, so details such as a
            ' SqlException's error number remain reachable. For example, a timeout produces a
            ' message starting with that prefix followed by the provider's own text.
            Throw New ApplicationException( _
                "clsRalbetoDbCompany.Insert: Error inserting record to table ""Company"": " _
                & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
