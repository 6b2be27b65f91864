' Adds one row to the Company table on a connection and transaction that the caller supplies, and
' returns the identity value the server generated for that row as an Integer. The single Insert
' function runs two commands in a fixed order on the same connection and transaction: a
' parameterized INSERT that names every column explicitly, then a SELECT @@Identity that reads
' back the new key. The function never opens, closes, commits or rolls back anything, so
' connection lifetime and the final commit or rollback stay with the caller. Any failure except a
' thread abort is rethrown as an ApplicationException that carries the function and table name,
' with the original exception kept as the inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region " Insert "

    ''' <summary>
    ''' Inserts a row into the Company table. Returns the new record identifier.
    ''' </summary>
    ''' <param name="scConnection">A validated open database connection.</param>
    ''' <param name="stTransaction">A validated database transaction.</param>
    Friend Shared Function Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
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
            ByVal dtCompanyEditDate As Nullable(Of DateTime), _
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
            ByVal dtCompanyStandingOrderNoDate As Nullable(Of DateTime), _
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
            ByVal dtCompanyModified As Nullable(Of DateTime), _
            ByVal blnCompanyEmailOnExport As Nullable(Of Boolean), _
            ByVal decCompanyMargin As Nullable(Of Decimal), _
            ByVal strCompanyExoAccNo As String, _
            ByVal strCompanyConsumerKey As String, _
            ByVal strCompanyConsumerSecret As String, _
            ByVal strCompanyABN As String) As Integer

        ' The Try covers both the insert and the identity read. A failure in either one reaches
        ' the same catch clauses below. Nothing is rolled back here, so after an exception the
        ' caller still holds an open transaction and decides whether to roll it back. The two
        ' steps must stay in this order and on the same connection. @@Identity reports the last
        ' identity value generated in this connection's session, so running any other insert on
        ' the connection between the two commands would change the number that is returned.
        Try
            ' Insert data.
            Dim strSQLInsert As String = "INSERT INTO [Company] " & _
                                            "([SuburbID], " & _
                                            "[CompanyName], " & _
                                            "[CompanyAddress], " & _
                                            "[StateID], " & _
                                            "[CompanyPricingLevel], " & _
                                            "[CompanyInactive], " & _
                                            "[CompanyWebsite], " & _
                                            "[CompanyTruckRunNo], " & _
                                            "[CompanyDeliveryPriority], " & _
                                            "[CompanyTerminalNo], " & _
                                            "[CompanyTypeID], " & _
                                            "[CompanyCode], " & _
                                            "[CompanyPostalAddress], " & _
                                            "[CompanyStatus], " & _
                                            "[CompanyEditDate], " & _
                                            "[CompanyRebate], " & _
                                            "[GroupID], " & _
                                            "[CompanyCreditDays], " & _
                                            "[CompanyRequiresOrderNo], " & _
                                            "[CompanyEmailAddress], " & _
                                            "[CompanyFax], " & _
                                            "[CompanyTel], " & _
                                            "[CompanyCustomText3], " & _
                                            "[CompanyCustomText2], " & _
                                            "[CompanyCustomText1], " & _
                                            "[CompanyCustomText5], " & _
                                            "[CompanyCustomText4], " & _
                                            "[CompanyStandingOrderNoDate], " & _
                                            "[CompanyStandingOrderNo], " & _
                                            "[CompanyNote], " & _
                                            "[CompanyIsSynch], " & _
                                            "[CompanyIsEnableCarton], " & _
                                            "[HQID], " & _
                                            "[CompanyReferenceCode], " & _
                                            "[HooksOnLoan], " & _
                                            "[CompanyDiscount], " & _
                                            "[CompanyOrderNote], " & _
                                            "[CompanySalesNote], " & _
                                            "[CompanyEntity], " & _
                                            "[CompanyPostcode], " & _
                                            "[CompanyContact], " & _
                                            "[CountryID], " & _
                                            "[ExcludeExport], " & _
                                            "[CompanyNotifyBackOrder], " & _
                                            "[CompanyReqCtnPacking], " & _
                                            "[SiteID], " & _
                                            "[CompanyModified], " & _
                                            "[CompanyEmailOnExport], " & _
                                            "[CompanyMargin], " & _
                                            "[CompanyExoAccNo], " & _
                                            "[CompanyConsumerKey], " & _
                                            "[CompanyConsumerSecret], " & _
                                            "[CompanyABN]) " & _
                                        "VALUES (" & _
                                            "@SuburbID, " & _
                                            "@CompanyName, " & _
                                            "@CompanyAddress, " & _
                                            "@StateID, " & _
                                            "@CompanyPricingLevel, " & _
                                            "@CompanyInactive, " & _
                                            "@CompanyWebsite, " & _
                                            "@CompanyTruckRunNo, " & _
                                            "@CompanyDeliveryPriority, " & _
                                            "@CompanyTerminalNo, " & _
                                            "@CompanyTypeID, " & _
                                            "@CompanyCode, " & _
                                            "@CompanyPostalAddress, " & _
                                            "@CompanyStatus, " & _
                                            "@CompanyEditDate, " & _
                                            "@CompanyRebate, " & _
                                            "@GroupID, " & _
                                            "@CompanyCreditDays, " & _
                                            "@CompanyRequiresOrderNo, " & _
                                            "@CompanyEmailAddress, " & _
                                            "@CompanyFax, " & _
                                            "@CompanyTel, " & _
                                            "@CompanyCustomText3, " & _
                                            "@CompanyCustomText2, " & _
                                            "@CompanyCustomText1, " & _
                                            "@CompanyCustomText5, " & _
                                            "@CompanyCustomText4, " & _
                                            "@CompanyStandingOrderNoDate, " & _
                                            "@CompanyStandingOrderNo, " & _
                                            "@CompanyNote, " & _
                                            "@CompanyIsSynch, " & _
                                            "@CompanyIsEnableCarton, " & _
                                            "@HQID, " & _
                                            "@CompanyReferenceCode, " & _
                                            "@HooksOnLoan, " & _
                                            "@CompanyDiscount, " & _
                                            "@CompanyOrderNote, " & _
                                            "@CompanySalesNote, " & _
                                            "@CompanyEntity, " & _
                                            "@CompanyPostcode, " & _
                                            "@CompanyContact, " & _
                                            "@CountryID, " & _
                                            "@ExcludeExport, " & _
                                            "@CompanyNotifyBackOrder, " & _
                                            "@CompanyReqCtnPacking, " & _
                                            "@SiteID, " & _
                                            "@CompanyModified, " & _
                                            "@CompanyEmailOnExport, " & _
                                            "@CompanyMargin, " & _
                                            "@CompanyExoAccNo, " & _
                                            "@CompanyConsumerKey, " & _
                                            "@CompanyConsumerSecret, " & _
                                            "@CompanyABN" & _
                                        ")"
            ' The command is built with both the connection and the transaction. SqlClient
            ' requires a command on a connection with a pending local transaction to be enlisted
            ' in that transaction, and it throws an InvalidOperationException at execution when
            ' the command is not enlisted. The Using block disposes only the command; the
            ' connection stays open for the identity query that follows.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLInsert, scConnection, stTransaction)
                ' The timeout is in seconds. If the INSERT runs longer than 15 seconds, SqlClient
                ' raises a SqlException, which the general catch below wraps like any other
                ' database error.
                cmdToExecute.CommandTimeout = 15
                ' The first twelve columns, SuburbID through CompanyCode, are bound directly,
                ' without a null check. For the Integer, Short and Boolean parameters this works
                ' because those value types can never be Nothing. The four strings among them are
                ' different: CompanyName, CompanyAddress, CompanyWebsite and CompanyCode are not
                ' converted to DBNull. A caller passing Nothing for one of these leaves that
                ' parameter without a value, and SqlClient then treats it as not supplied, so the
                ' statement fails instead of storing NULL.
                cmdToExecute.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
                ' No size is given for the VarChar parameters in this method, so SqlClient sizes
                ' each one from the length of the string assigned to it. The column definition on
                ' the server still limits what can be stored.
                cmdToExecute.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                cmdToExecute.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = strCompanyAddress
                cmdToExecute.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
                ' A Short maps onto SmallInt, which has the same range of -32768 to 32767. No
                ' value the caller passes can fall outside the column type.
                cmdToExecute.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = shtCompanyPricingLevel
                ' The Boolean becomes a Bit: True is sent as 1 and False as 0.
                cmdToExecute.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = blnCompanyInactive
                cmdToExecute.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite
                cmdToExecute.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = intCompanyTruckRunNo
                cmdToExecute.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = intCompanyDeliveryPriority
                cmdToExecute.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = shtCompanyTerminalNo
                cmdToExecute.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
                cmdToExecute.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
                ' From here on, every optional column follows the same pattern. A string that is
                ' Nothing, or a Nullable whose HasValue is False, is sent as DBNull.Value, so the
                ' column receives SQL NULL. Any other value is sent as given. A string of zero
                ' length is not Nothing, so it is stored as that string rather than as NULL.
                If strCompanyPostalAddress Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = strCompanyPostalAddress
                End If
                ' When HasValue is True, assigning the Nullable(Of Short) to Value boxes the
                ' underlying Short, not the Nullable wrapper. SqlClient therefore sees a plain
                ' Short. For example, a status of 3 arrives as the SmallInt 3.
                If shtCompanyStatus.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = shtCompanyStatus
                End If
                ' SqlDbType.DateTime accepts dates only from the year 1753 onward. A DateTime
                ' earlier than that, such as DateTime.MinValue, fails when the command executes,
                ' and the failure is wrapped by the general catch.
                If dtCompanyEditDate.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = dtCompanyEditDate
                End If
                ' Money keeps four decimal places. A rebate passed as a Decimal is therefore
                ' stored to that scale, within the range the SQL money type allows.
                If decCompanyRebate.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = decCompanyRebate
                End If
                If intGroupID.HasValue = False Then
                    cmdToExecute.Parameters.Add("@GroupID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
                End If
                ' The credit days are passed as a string and sent as VarChar, not as a number. Any
                ' text the caller supplies reaches the column unchanged, and NULL is used only
                ' when the string is Nothing.
                If strCompanyCreditDays Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = strCompanyCreditDays
                End If
                ' The Nullable(Of Boolean) gives three stored states. Nothing becomes NULL, True
                ' becomes 1 and False becomes 0. The other nullable Bit columns below follow the
                ' same mapping.
                If blnCompanyRequiresOrderNo.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = blnCompanyRequiresOrderNo
                End If
                If strCompanyEmailAddress Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = strCompanyEmailAddress
                End If
                If strCompanyFax Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = strCompanyFax
                End If
                If strCompanyTel Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = strCompanyTel
                End If
                ' The custom text parameters are added in the order 3, 2, 1, 5, 4 to match the
                ' column list in the SQL. SqlClient matches parameters by their @name, not by
                ' position, so this order has no effect on which value lands in which column. Only
                ' each name's match with its placeholder matters.
                If strCompanyCustomText3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = strCompanyCustomText3
                End If
                If strCompanyCustomText2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = strCompanyCustomText2
                End If
                If strCompanyCustomText1 Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = strCompanyCustomText1
                End If
                If strCompanyCustomText5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = strCompanyCustomText5
                End If
                If strCompanyCustomText4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = strCompanyCustomText4
                End If
                ' The same DateTime range rule applies here as for the edit date. A HasValue of
                ' False stores NULL, and any other date must fall within the range the SQL
                ' datetime type accepts.
                If dtCompanyStandingOrderNoDate.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = dtCompanyStandingOrderNoDate
                End If
                If strCompanyStandingOrderNo Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = strCompanyStandingOrderNo
                End If
                If strCompanyNote Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
                End If
                If blnCompanyIsSynch.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = blnCompanyIsSynch
                End If
                If blnCompanyIsEnableCarton.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = blnCompanyIsEnableCarton
                End If
                ' HQID and SiteID use the Int mapping with the same null handling as GroupID. A
                ' Nullable(Of Integer) without a value stores NULL, and any other value is stored
                ' as the plain Integer.
                If intHQID.HasValue = False Then
                    cmdToExecute.Parameters.Add("@HQID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@HQID", SqlDbType.Int).Value = intHQID
                End If
                If strCompanyReferenceCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = strCompanyReferenceCode
                End If
                If intHooksOnLoan.HasValue = False Then
                    cmdToExecute.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = intHooksOnLoan
                End If
                If decCompanyDiscount.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = decCompanyDiscount
                End If
                If strCompanyOrderNote Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = strCompanyOrderNote
                End If
                If strCompanySalesNote Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = strCompanySalesNote
                End If
                If strCompanyEntity Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = strCompanyEntity
                End If
                If strCompanyPostcode Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = strCompanyPostcode
                End If
                If strCompanyContact Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = strCompanyContact
                End If
                ' The country key is a Guid sent as UniqueIdentifier. The null check relies on
                ' HasValue, so an empty Guid that the caller passes with a value present is stored
                ' as that Guid and not as NULL.
                If guidCountryID.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = guidCountryID
                End If
                If blnExcludeExport.HasValue = False Then
                    cmdToExecute.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = blnExcludeExport
                End If
                If blnCompanyNotifyBackOrder.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = blnCompanyNotifyBackOrder
                End If
                If blnCompanyReqCtnPacking.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = blnCompanyReqCtnPacking
                End If
                If intSiteID.HasValue = False Then
                    cmdToExecute.Parameters.Add("@SiteID", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
                End If
                If dtCompanyModified.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = dtCompanyModified
                End If
                If blnCompanyEmailOnExport.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = blnCompanyEmailOnExport
                End If
                ' CompanyMargin is sent as SqlDbType.Decimal, while the rebate and the discount
                ' use Money. No precision or scale is set on this parameter, so SqlClient derives
                ' them from the Decimal value assigned. The column's own precision then decides
                ' how the value is stored.
                If decCompanyMargin.HasValue = False Then
                    cmdToExecute.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = decCompanyMargin
                End If
                ' The last four string columns are bound as NVarChar, so their text is sent as
                ' Unicode. The VarChar parameters above are sent as non-Unicode text. A maintainer
                ' changing either group should keep each parameter's type in line with its column.
                If strCompanyExoAccNo Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = strCompanyExoAccNo
                End If
                If strCompanyConsumerKey Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = strCompanyConsumerKey
                End If
                If strCompanyConsumerSecret Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = strCompanyConsumerSecret
                End If
                If strCompanyABN Is Nothing Then
                    cmdToExecute.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = strCompanyABN
                End If
                ' ExecuteNonQuery returns the number of affected rows, and that count is not
                ' checked here. A constraint violation, a type conversion error or a timeout
                ' raises a SqlException instead. The row exists only inside the caller's
                ' transaction until the caller commits it.
                cmdToExecute.ExecuteNonQuery()
            End Using

            ' Get the new ID.
            Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' A second command is needed because the INSERT statement does not return the new
                ' key. This command reuses the same connection and transaction, so it runs in the
                ' same session as the insert, and it gets the same 15-second timeout.
                cmdToExecute.CommandTimeout = 15
                ' ExecuteScalar returns the first column of the first row. For @@Identity that is
                ' a numeric value, which arrives boxed as a Decimal, and CType converts it to
                ' Integer. For example, an identity of 1234 comes back as the Decimal 1234 and is
                ' returned as 1234. If the session has generated no identity value, the result is
                ' DBNull and the conversion throws, as it also does for a value beyond the Integer
                ' range. Either failure is wrapped by the general catch.
                Return CType(cmdToExecute.ExecuteScalar, Integer)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' This catch must come before the System.Exception catch. Otherwise the general clause
            ' would take the thread abort and wrap it in an ApplicationException. Rethrowing it
            ' with a bare Throw keeps the abort unchanged. Every other exception is wrapped with a
            ' message that starts with the function and table name, and the original is kept as
            ' InnerException so that callers can still inspect the underlying SqlException.
            Throw

        Catch ex As System.Exception
            ' Be sure to change the function and table name in the message to match this function.
            Throw New System.ApplicationException("clsRalbetoDbCompany.Insert: Error inserting record to table ""Company"": " & ex.Message, ex)

        End Try

    End Function

#End Region

End Class
