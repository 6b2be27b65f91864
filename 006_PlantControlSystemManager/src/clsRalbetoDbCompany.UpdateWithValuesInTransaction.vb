' Overwrites one row of the Company table, chosen by CompanyID, with a full set of column values.
' It runs on a connection and transaction that the caller already owns. The method builds a fixed
' parameterized UPDATE and binds each argument as a typed named parameter. Where a String or
' Nullable argument is Nothing, it sends DBNull instead. It then executes the statement once.
' Committing or rolling back is left to the caller. Every failure except a thread abort reaches
' the caller as an ApplicationException that wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

    ''' <summary>
    ''' Every column in the SET list is written on each call, so a caller changing one field must
    ''' pass the current values of all the others, or they are overwritten. scConnection must be
    ''' open and stTransaction must belong to it. The first thirteen value arguments after
    ''' intCompanyID are bound as given. Of the later ones, each String and Nullable is turned into
    ''' SQL NULL when it is Nothing.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
                    ByVal intCompanyID As Int32, _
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
        ByVal shtCompanyStatus As Nullable(Of Int16), _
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
        ByVal intHQID As Nullable(Of Int32), _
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

        ' Update record in table "Company" in RalbetoDB database.

        Try
            ' The WHERE clause matches only on CompanyID, which is the only parameter not in the
            ' SET list. An ID with no matching row raises no error here; the statement simply
            ' changes nothing. Each @name here needs a parameter of the same name added below, or
            ' the server rejects the statement as missing a parameter.
            Dim strSql As String = "UPDATE [Company]" & _
                   " SET [SuburbID] = @SuburbID, [CompanyName] = @CompanyName, [CompanyAddress] = @CompanyAddress," & _
                   " [StateID] = @StateID, [CompanyPricingLevel] = @CompanyPricingLevel," & _
                   " [CompanyInactive] = @CompanyInactive, [CompanyWebsite] = @CompanyWebsite," & _
                   " [CompanyTruckRunNo] = @CompanyTruckRunNo, [CompanyDeliveryPriority] = @CompanyDeliveryPriority," & _
                   " [CompanyTerminalNo] = @CompanyTerminalNo, [CompanyTypeID] = @CompanyTypeID, [CompanyCode] = @CompanyCode," & _
                   " [CompanyPostalAddress] = @CompanyPostalAddress, [CompanyStatus] = @CompanyStatus," & _
                   " [CompanyEditDate] = @CompanyEditDate, [CompanyRebate] = @CompanyRebate," & _
                   " [GroupID] = @GroupID, [CompanyCreditDays] = @CompanyCreditDays, [CompanyRequiresOrderNo] = @CompanyRequiresOrderNo," & _
                   " [CompanyEmailAddress] = @CompanyEmailAddress, [CompanyFax] = @CompanyFax, [CompanyTel] = @CompanyTel," & _
                   " [CompanyCustomText3] = @CompanyCustomText3, [CompanyCustomText2] = @CompanyCustomText2," & _
                   " [CompanyCustomText1] = @CompanyCustomText1, [CompanyCustomText5] = @CompanyCustomText5," & _
                   " [CompanyCustomText4] = @CompanyCustomText4, [CompanyStandingOrderNoDate] = @CompanyStandingOrderNoDate," & _
                   " [CompanyStandingOrderNo] = @CompanyStandingOrderNo, [CompanyNote] = @CompanyNote," & _
                   " [CompanyIsSynch] = @CompanyIsSynch, [CompanyIsEnableCarton] = @CompanyIsEnableCarton, [HQID] = @HQID, [CompanyReferenceCode] = @CompanyReferenceCode, [HooksOnLoan] = @HooksOnLoan, " & _
                   "[CompanyDiscount] = @CompanyDiscount, [CompanyOrderNote] = @CompanyOrderNote, [CompanySalesNote] = @CompanySalesNote, [CompanyEntity] = @CompanyEntity, [CompanyPostcode] = @CompanyPostcode, " & _
                   "[CompanyContact] = @CompanyContact, [CountryID] = @CountryID, [ExcludeExport] = @ExcludeExport, [CompanyNotifyBackOrder] = @CompanyNotifyBackOrder, [CompanyReqCtnPacking] = @CompanyReqCtnPacking, " & _
                   "[SiteID] = @SiteID, [CompanyModified] = @CompanyModified, [CompanyEmailOnExport] = @CompanyEmailOnExport, [CompanyMargin] = @CompanyMargin, " & _
                   "[CompanyExoAccNo] = @CompanyExoAccNo, [CompanyConsumerKey] = @CompanyConsumerKey, [CompanyConsumerSecret] = @CompanyConsumerSecret, " & _
                   "[CompanyABN] = @CompanyABN " & _
                   "WHERE [CompanyID] = @CompanyID"

            ' Passing stTransaction is required once the connection has a pending transaction:
            ' SqlClient refuses to execute a command whose Transaction does not match it. Using
            ' disposes the command even when execution throws.
            Using scmdUpdate As New SqlCommand(strSql, scConnection, stTransaction)
                ' The limit is in seconds. Blocking by another transaction's locks that lasts
                ' longer ends in a timeout SqlException, which is then wrapped by the general
                ' handler at the bottom.
                scmdUpdate.CommandTimeout = 15
                ' SqlClient binds parameters by name, so the order of these Add calls need not
                ' follow the order of columns in the SQL text.
                scmdUpdate.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                ' intSuburbID and intStateID are plain Integers, so these columns always receive a
                ' value and can never be set to NULL through this method.
                scmdUpdate.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
                ' Unlike the later string arguments, CompanyName, CompanyAddress, CompanyWebsite
                ' and CompanyCode get no Nothing check. SqlClient does not turn a Nothing Value
                ' into SQL NULL, so callers need to supply actual strings for them.
                scmdUpdate.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                scmdUpdate.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = strCompanyAddress
                scmdUpdate.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
                ' SmallInt matches the Int16 argument, so the value already fits the column's
                ' range of -32768 to 32767 before it is sent.
                scmdUpdate.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = shtCompanyPricingLevel
                ' Bit maps True to 1 and False to 0. This flag is a plain Boolean, so it is always
                ' written, never NULL.
                scmdUpdate.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = blnCompanyInactive
                scmdUpdate.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite
                scmdUpdate.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = intCompanyTruckRunNo
                scmdUpdate.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = intCompanyDeliveryPriority
                scmdUpdate.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = shtCompanyTerminalNo
                scmdUpdate.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
                scmdUpdate.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
                ' The If/Else pattern from here down sends DBNull.Value for Nothing so the column
                ' becomes NULL. A zero-length string is not Nothing, so it is stored as text
                ' rather than NULL.
                If strCompanyPostalAddress Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = strCompanyPostalAddress
                End If
                ' For a Nullable, Is Nothing is true when HasValue is False. For example, a
                ' Nullable holding 3 is boxed to the Int16 3 and written as SmallInt 3, while one
                ' with no value writes NULL.
                If shtCompanyStatus Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = shtCompanyStatus
                End If
                If dtCompanyEditDate Is Nothing Then
                    ' SQL datetime covers a narrower range than .NET Date, so a value such as
                    ' Date.MinValue is rejected by the server. Times are also rounded to about a
                    ' three-hundredth of a second.
                    scmdUpdate.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = dtCompanyEditDate
                End If
                If decCompanyRebate Is Nothing Then
                    ' Money keeps four decimal places, so 12.34567 is stored as 12.3457. The same
                    ' type is used for CompanyDiscount further down.
                    scmdUpdate.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = decCompanyRebate
                End If
                If intGroupID Is Nothing Then
                    scmdUpdate.Parameters.Add("@GroupID", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
                End If
                ' Credit days travel as text, not as a number. Whatever string the caller passes
                ' is stored unchanged, with no numeric check here.
                If strCompanyCreditDays Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = strCompanyCreditDays
                End If
                ' A nullable flag has three states here: True writes 1, False writes 0, and no
                ' value writes NULL. The same holds for each Bit parameter below.
                If blnCompanyRequiresOrderNo Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = blnCompanyRequiresOrderNo
                End If
                If strCompanyEmailAddress Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = strCompanyEmailAddress
                End If
                If strCompanyFax Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = strCompanyFax
                End If
                If strCompanyTel Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = strCompanyTel
                End If
                If strCompanyCustomText3 Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = strCompanyCustomText3
                End If
                If strCompanyCustomText2 Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = strCompanyCustomText2
                End If
                If strCompanyCustomText1 Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = strCompanyCustomText1
                End If
                If strCompanyCustomText5 Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = strCompanyCustomText5
                End If
                If strCompanyCustomText4 Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = strCompanyCustomText4
                End If
                If dtCompanyStandingOrderNoDate Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = dtCompanyStandingOrderNoDate
                End If
                If strCompanyStandingOrderNo Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = strCompanyStandingOrderNo
                End If
                If strCompanyNote Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
                End If
                If blnCompanyIsSynch Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = blnCompanyIsSynch
                End If
                If blnCompanyIsEnableCarton Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = blnCompanyIsEnableCarton
                End If
                ' HQID, like GroupID and SiteID, is a nullable integer. Passing Nothing writes
                ' NULL rather than zero.
                If intHQID Is Nothing Then
                    scmdUpdate.Parameters.Add("@HQID", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@HQID", SqlDbType.Int).Value = intHQID
                End If
                If strCompanyReferenceCode Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = strCompanyReferenceCode
                End If
                If intHooksOnLoan Is Nothing Then
                    scmdUpdate.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = intHooksOnLoan
                End If

                If decCompanyDiscount Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = decCompanyDiscount
                End If

                If strCompanyOrderNote Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = strCompanyOrderNote
                End If

                If strCompanySalesNote Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = strCompanySalesNote
                End If

                If strCompanyEntity Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = strCompanyEntity
                End If

                If strCompanyPostcode Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = strCompanyPostcode
                End If

                If strCompanyContact Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = strCompanyContact
                End If

                If guidCountryID Is Nothing Then
                    ' UniqueIdentifier takes the Guid from the Nullable directly, so no string
                    ' conversion of the ID takes place.
                    scmdUpdate.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = guidCountryID
                End If

                If blnExcludeExport Is Nothing Then
                    scmdUpdate.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = blnExcludeExport
                End If

                If blnCompanyNotifyBackOrder Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = blnCompanyNotifyBackOrder
                End If

                If blnCompanyReqCtnPacking Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = blnCompanyReqCtnPacking
                End If

                If intSiteID Is Nothing Then
                    scmdUpdate.Parameters.Add("@SiteID", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
                End If

                ' CompanyModified is written exactly as the caller supplies it. The statement does
                ' not stamp the server's current time, so the caller decides the value.
                If dtCompanyModified Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = dtCompanyModified
                End If

                If blnCompanyEmailOnExport Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = blnCompanyEmailOnExport
                End If

                If decCompanyMargin Is Nothing Then
                    ' Margin is sent as Decimal rather than Money, and no Precision or Scale is
                    ' set. SqlClient then takes them from the value, for example 12.5 as scale 1.
                    ' The column's own definition decides what is finally stored.
                    scmdUpdate.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = decCompanyMargin
                End If
                If strCompanyExoAccNo Is Nothing Then
                    ' The last four text columns use NVarChar, which sends Unicode. The earlier
                    ' VarChar parameters send non-Unicode text, where characters outside the
                    ' database code page may not survive.
                    scmdUpdate.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = strCompanyExoAccNo
                End If
                If strCompanyConsumerKey Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = strCompanyConsumerKey
                End If
                If strCompanyConsumerSecret Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = strCompanyConsumerSecret
                End If
                If strCompanyABN Is Nothing Then
                    scmdUpdate.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdUpdate.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = strCompanyABN
                End If

                ' The statement runs inside stTransaction, so the change stays pending and can be
                ' undone until the caller commits. The affected-row count that ExecuteNonQuery
                ' returns is not used.
                scmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' This type is caught first so the general handler below does not wrap it. Throw
            ' without an argument re-raises the same exception with its original stack.
            Throw
        Catch ex As Exception
            ' Any other error is wrapped with the method name in its message: a SqlException from
            ' a constraint or timeout, or an InvalidOperationException from a mismatched
            ' transaction. The original is kept as InnerException, so callers can still inspect
            ' SQL error numbers. No rollback happens here, so the caller must still end the
            ' transaction.
            Throw New ApplicationException("clsRalbetoDbCompany.Update: Error updating record in table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

End Class
