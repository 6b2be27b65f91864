' Inserts one row into the Company table using a CompanyID chosen by the caller rather than one
' generated by the database. It does this by turning identity insertion on around the INSERT in a
' single batch. The one shared method opens its own connection, binds one typed parameter per
' column and runs the batch once. Any failure other than a thread abort is rethrown as an
' ApplicationException that names the method and the table. The method keeps no state between
' calls, so each call stands alone and needs no particular call order.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region "Public Methods - Data"

    ''' <summary>
    ''' Parameters follow the same order as the column list in the SQL, one per column. The first
    ''' thirteen are bound as given. From strCompanyPostalAddress onwards, each value is optional,
    ''' and Nothing is stored as NULL. The row exists only after ExecuteNonQuery succeeds. Any
    ''' failure from opening the connection to executing the command reaches the caller only as the
    ''' ApplicationException below, with the original exception kept as InnerException.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intCompanyID As Integer, ByVal intSuburbID As Integer, ByVal strCompanyName As String, ByVal strCompanyAddress As String, ByVal intStateID As Integer, ByVal shtCompanyPricingLevel As Short, ByVal blnCompanyInactive As Boolean, ByVal strCompanyWebsite As String, ByVal intCompanyTruckRunNo As Integer, ByVal intCompanyDeliveryPriority As Integer, ByVal shtCompanyTerminalNo As Short, ByVal shtCompanyTypeID As Short, ByVal strCompanyCode As String, ByVal strCompanyPostalAddress As String, ByVal shtCompanyStatus As System.Nullable(Of Short), ByVal dtCompanyEditDate As System.Nullable(Of DateTime), ByVal decCompanyRebate As System.Nullable(Of Decimal), ByVal intGroupID As System.Nullable(Of Integer), ByVal strCompanyCreditDays As String, ByVal blnCompanyRequiresOrderNo As System.Nullable(Of Boolean), ByVal strCompanyEmailAddress As String, ByVal strCompanyFax As String, ByVal strCompanyTel As String, ByVal strCompanyCustomText3 As String, ByVal strCompanyCustomText2 As String, ByVal strCompanyCustomText1 As String, ByVal strCompanyCustomText5 As String, ByVal strCompanyCustomText4 As String, ByVal dtCompanyStandingOrderNoDate As System.Nullable(Of DateTime), ByVal strCompanyStandingOrderNo As String, ByVal strCompanyNote As String, ByVal blnCompanyIsSynch As System.Nullable(Of Boolean), ByVal blnCompanyIsEnableCarton As System.Nullable(Of Boolean), ByVal intHQID As System.Nullable(Of Integer), ByVal strCompanyReferenceCode As String, ByVal intHooksOnLoan As System.Nullable(Of Integer), ByVal decCompanyDiscount As System.Nullable(Of Decimal), ByVal strCompanyOrderNote As String, ByVal strCompanySalesNote As String, ByVal strCompanyEntity As String, ByVal strCompanyPostcode As String, ByVal strCompanyContact As String, ByVal guidCountryID As System.Nullable(Of Guid), ByVal blnExcludeExport As System.Nullable(Of Boolean), ByVal blnCompanyNotifyBackOrder As System.Nullable(Of Boolean), ByVal blnCompanyReqCtnPacking As System.Nullable(Of Boolean), ByVal intSiteID As System.Nullable(Of Integer), ByVal dtCompanyModified As System.Nullable(Of DateTime), ByVal blnCompanyEmailOnExport As System.Nullable(Of Boolean), ByVal decCompanyMargin As System.Nullable(Of Decimal), ByVal strCompanyExoAccNo As String, ByVal strCompanyConsumerKey As String, ByVal strCompanyConsumerSecret As String, ByVal strCompanyABN As String)
        ' The Try also covers building the connection and opening it, so a bad connection string
        ' or an unreachable server is wrapped the same way as a failed insert.
        Try

            ' SET IDENTITY_INSERT ON lets the INSERT supply an explicit CompanyID, which requires
            ' the explicit column list used here. SQL Server allows it to be ON for only one table
            ' per session at a time, so the trailing OFF restores the session after a successful
            ' insert. If the supplied ID is above the current identity value, SQL Server moves the
            ' identity seed up to it.
            Const strSQL As String = "SET IDENTITY_INSERT [Company] ON; INSERT INTO [Company] ([CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]) VALUES (@CompanyID, @SuburbID, @CompanyName, @CompanyAddress, @StateID, @CompanyPricingLevel, @CompanyInactive, @CompanyWebsite, @CompanyTruckRunNo, @CompanyDeliveryPriority, @CompanyTerminalNo, @CompanyTypeID, @CompanyCode, @CompanyPostalAddress, @CompanyStatus, @CompanyEditDate, @CompanyRebate, @GroupID, @CompanyCreditDays, @CompanyRequiresOrderNo, @CompanyEmailAddress, @CompanyFax, @CompanyTel, @CompanyCustomText3, @CompanyCustomText2, @CompanyCustomText1, @CompanyCustomText5, @CompanyCustomText4, @CompanyStandingOrderNoDate, @CompanyStandingOrderNo, @CompanyNote, @CompanyIsSynch, @CompanyIsEnableCarton, @HQID, @CompanyReferenceCode, @HooksOnLoan, @CompanyDiscount, @CompanyOrderNote, @CompanySalesNote, @CompanyEntity, @CompanyPostcode, @CompanyContact, @CountryID, @ExcludeExport, @CompanyNotifyBackOrder, @CompanyReqCtnPacking, @SiteID, @CompanyModified, @CompanyEmailOnExport, @CompanyMargin, @CompanyExoAccNo, @CompanyConsumerKey, @CompanyConsumerSecret, @CompanyABN); SET IDENTITY_INSERT [Company] OFF"
            ' Each call gets its own connection. The Using disposes it even when opening or
            ' executing throws, so no connection is left open on the error path.
            Using clsConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                clsConnection.Open()
                Using clsCommand As New SqlClient.SqlCommand(strSQL, clsConnection)
                    ' The value is in seconds. If the batch runs longer than 15 seconds, SqlClient
                    ' raises a timeout exception, which the general Catch wraps.
                    clsCommand.CommandTimeout = 15
                    ' Each parameter is added with an explicit SqlDbType matching the column type,
                    ' and with no size. For VarChar and NVarChar, SqlClient infers the size from
                    ' the value's length. Parameters are matched by name, so the order of these
                    ' Add calls does not need to follow the column list.
                    clsCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                    clsCommand.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
                    ' CompanyName, CompanyAddress, CompanyWebsite and CompanyCode are bound
                    ' without a Nothing check, so callers should pass a string for each. SqlClient
                    ' treats a parameter whose Value is Nothing as not supplied, and the command
                    ' then fails with a missing-parameter error that surfaces through the wrapper
                    ' below. An empty string is sent as an empty value, not as NULL.
                    clsCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
                    clsCommand.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = strCompanyAddress
                    clsCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
                    clsCommand.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = shtCompanyPricingLevel
                    ' A Boolean bound to Bit is stored as 1 for True and 0 for False.
                    clsCommand.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = blnCompanyInactive
                    clsCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = strCompanyWebsite
                    clsCommand.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = intCompanyTruckRunNo
                    clsCommand.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = intCompanyDeliveryPriority
                    clsCommand.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = shtCompanyTerminalNo
                    clsCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
                    clsCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = strCompanyCode
                    ' Every optional value from here on uses this same shape. Nothing becomes
                    ' DBNull.Value, so the column receives NULL instead of the parameter being
                    ' treated as missing. For the Nullable parameters, Is Nothing is True exactly
                    ' when HasValue is False.
                    If strCompanyPostalAddress Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = strCompanyPostalAddress
                    End If
                    If shtCompanyStatus Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        ' Assigning a Nullable that has a value to the Object-typed Value boxes
                        ' the underlying Short, so the parameter carries a plain number.
                        clsCommand.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = shtCompanyStatus
                    End If
                    ' SQL datetime cannot hold DateTime.MinValue. A default DateTime passed in
                    ' place of Nothing therefore fails with an out-of-range error instead of being
                    ' stored as NULL.
                    If dtCompanyEditDate Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = dtCompanyEditDate
                    End If
                    If decCompanyRebate Is Nothing Then
                        ' Rebate is bound as Money, which has four decimal places and a fixed
                        ' range. A Decimal outside that range fails at execution and is wrapped
                        ' like any other error.
                        clsCommand.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = decCompanyRebate
                    End If
                    If intGroupID Is Nothing Then
                        clsCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
                    End If
                    ' CreditDays is a text column even though its name suggests a count. Only
                    ' Nothing becomes NULL here; an empty string is stored as an empty string.
                    If strCompanyCreditDays Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = strCompanyCreditDays
                    End If
                    If blnCompanyRequiresOrderNo Is Nothing Then
                        ' The Bit columns bound from Nullable(Of Boolean) have three possible
                        ' outcomes: 1 for True, 0 for False, and NULL for Nothing.
                        clsCommand.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = blnCompanyRequiresOrderNo
                    End If
                    If strCompanyEmailAddress Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = strCompanyEmailAddress
                    End If
                    If strCompanyFax Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = strCompanyFax
                    End If
                    If strCompanyTel Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = strCompanyTel
                    End If
                    ' The custom text fields are bound in the order 3, 2, 1, 5, 4, matching their
                    ' order in the column list. Because binding is by name, reordering these
                    ' blocks would not change which column each value reaches.
                    If strCompanyCustomText3 Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = strCompanyCustomText3
                    End If
                    If strCompanyCustomText2 Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = strCompanyCustomText2
                    End If
                    If strCompanyCustomText1 Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = strCompanyCustomText1
                    End If
                    If strCompanyCustomText5 Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = strCompanyCustomText5
                    End If
                    If strCompanyCustomText4 Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = strCompanyCustomText4
                    End If
                    ' The same datetime range limit described for CompanyEditDate applies to
                    ' StandingOrderNoDate.
                    If dtCompanyStandingOrderNoDate Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = dtCompanyStandingOrderNoDate
                    End If
                    If strCompanyStandingOrderNo Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = strCompanyStandingOrderNo
                    End If
                    If strCompanyNote Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = strCompanyNote
                    End If
                    If blnCompanyIsSynch Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = blnCompanyIsSynch
                    End If
                    If blnCompanyIsEnableCarton Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = blnCompanyIsEnableCarton
                    End If
                    If intHQID Is Nothing Then
                        clsCommand.Parameters.Add("@HQID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@HQID", SqlDbType.Int).Value = intHQID
                    End If
                    ' ReferenceCode follows the same rule as the other optional strings: Nothing
                    ' becomes NULL, and any other string, including an empty one, is stored as
                    ' given.
                    If strCompanyReferenceCode Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = strCompanyReferenceCode
                    End If
                    If intHooksOnLoan Is Nothing Then
                        clsCommand.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = intHooksOnLoan
                    End If
                    ' Discount uses the Money type like Rebate, so the same four-decimal scale and
                    ' range limits apply.
                    If decCompanyDiscount Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = decCompanyDiscount
                    End If
                    If strCompanyOrderNote Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = strCompanyOrderNote
                    End If
                    If strCompanySalesNote Is Nothing Then
                        clsCommand.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = strCompanySalesNote
                    End If
                    If strCompanyEntity Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = strCompanyEntity
                    End If
                    If strCompanyPostcode Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = strCompanyPostcode
                    End If
                    If strCompanyContact Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = strCompanyContact
                    End If
                    ' CountryID is the only Guid-typed column. A Nullable(Of Guid) with a value is
                    ' sent as a uniqueidentifier, and Nothing is sent as NULL.
                    If guidCountryID Is Nothing Then
                        clsCommand.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = guidCountryID
                    End If
                    If blnExcludeExport Is Nothing Then
                        clsCommand.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = blnExcludeExport
                    End If
                    If blnCompanyNotifyBackOrder Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = blnCompanyNotifyBackOrder
                    End If
                    If blnCompanyReqCtnPacking Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = blnCompanyReqCtnPacking
                    End If
                    If intSiteID Is Nothing Then
                        clsCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
                    End If
                    ' CompanyModified, like CompanyEditDate, is stored as passed in. Nothing here
                    ' sets it from the clock, so a caller that wants a timestamp must supply one.
                    If dtCompanyModified Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = dtCompanyModified
                    End If
                    If blnCompanyEmailOnExport Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = blnCompanyEmailOnExport
                    End If
                    ' Margin is bound as Decimal rather than Money. With no precision or scale
                    ' given, SqlClient takes both from the value itself, so the column's own
                    ' definition decides any rounding on storage.
                    If decCompanyMargin Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = decCompanyMargin
                    End If
                    ' The last four columns use NVarChar, which sends text as Unicode. The VarChar
                    ' parameters above are sent as non-Unicode, so characters outside the server's
                    ' code page may not survive in those columns.
                    If strCompanyExoAccNo Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = strCompanyExoAccNo
                    End If
                    ' The consumer key and secret are written exactly as received, with no
                    ' transformation in this method.
                    If strCompanyConsumerKey Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = strCompanyConsumerKey
                    End If
                    If strCompanyConsumerSecret Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = strCompanyConsumerSecret
                    End If
                    If strCompanyABN Is Nothing Then
                        clsCommand.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        clsCommand.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = strCompanyABN
                    End If
                    ' The row count that ExecuteNonQuery returns is ignored. Errors such as a
                    ' duplicate CompanyID, a constraint violation or a timeout throw a
                    ' SqlException instead, and the general Catch handles that.
                    clsCommand.ExecuteNonQuery()
                End Using
                ' Close returns the connection to the pool on the success path. The enclosing
                ' Using disposes it in every case, including when an exception skips this line.
                clsConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so it is not wrapped as an
            ' ApplicationException. This Catch must stay before the general Exception Catch, or it
            ' would never be reached.
            Throw
        Catch ex As Exception
            ' The message prefixes the method and table names to the original message, and the
            ' doubled quotes produce literal quotes around Company. A timeout, for example, reads
            ' as clsRalbetoDbCompany.Insert: Error inserting record to table "Company": followed
            ' by SqlClient's timeout text. The original exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompany.Insert: Error inserting record to table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
