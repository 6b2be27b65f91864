' Writes one Company row to SQL Server from a clsRalbetoDrCompany row, over a connection the
' caller has already opened and keeps owning. InsertAutoKeys leaves CompanyID out of the INSERT
' and lets the server generate it. It then reads the key back with SELECT @@Identity on the same
' connection and stores it in the row. InsertManualKeys sends CompanyID from the row together with
' the same columns and reads nothing back. Both bind each column as a typed, named parameter taken
' from the row by its field-name constant. Both turn any failure except a thread abort into an
' ApplicationException that keeps the original error.
Option Strict On

Partial Friend NotInheritable Class clsRalbetoDbCompany

    'Insert new record into the database with auto keys
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDrCompany)

        ' The INSERT and the identity read-back share this one Try, so a failure in either reaches
        ' the caller the same way. They are separate commands, though, so a failure in the
        ' read-back leaves the new row already inserted while the caller still receives an error.
        Try
            'Write the insert command
            Const sSQL As String = "INSERT INTO [Company] (" _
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

            ' The connection must already be open, because SqlCommand does not open it. It is
            ' outside this Using, so it stays open after the command is disposed. Transaction is
            ' never set on the command, so if the caller has begun a local transaction on this
            ' connection, ExecuteNonQuery throws, and that error arrives wrapped below.
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)

                ' The limit is fifteen seconds instead of the SqlCommand default of thirty. An
                ' insert still running after that is cancelled with a SqlException, which is
                ' wrapped like any other failure.
                scCommand.CommandTimeout = 15

                ' Each @name here must match a placeholder in sSQL exactly. SqlClient binds by
                ' name, so the order of these Add calls does not matter, but the column list and
                ' the VALUES list above pair by position and must stay aligned. Adding a column
                ' means editing all three places. A value of Nothing is not sent as NULL, because
                ' the server then reports the parameter as not supplied, so an empty column has to
                ' come from the row as DBNull.Value.
                scCommand.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameSuburbID)
                ' No Size is given for VarChar, so SqlClient sizes each parameter from the string
                ' it holds. A string longer than the column fails the insert on the server rather
                ' than being shortened here.
                scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyName)
                scCommand.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyAddress)
                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameStateID)
                ' SmallInt holds -32768 to 32767. A row value such as 40000 cannot be converted
                ' and makes ExecuteNonQuery fail, and the error then arrives wrapped below.
                scCommand.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyPricingLevel)
                ' Bit parameters take the row's Boolean value, with True stored as 1 and False as
                ' 0.
                scCommand.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyInactive)
                scCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyWebsite)
                scCommand.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyTruckRunNo)
                scCommand.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyDeliveryPriority)
                scCommand.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyTerminalNo)
                scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyTypeID)
                scCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCode)
                scCommand.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyPostalAddress)
                scCommand.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyStatus)
                ' DateTime.MinValue lies below the lowest value the SQL datetime type accepts. A
                ' row still holding it therefore fails with an overflow instead of storing an
                ' empty date, and DBNull.Value is the way to store no date.
                scCommand.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyEditDate)
                ' Money here, and the Decimal parameter for CompanyMargin, get no precision or
                ' scale, so SqlClient takes them from each value. The column's own scale then
                ' decides how many decimal places are kept.
                scCommand.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyRebate)
                scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameGroupID)
                ' CompanyCreditDays is bound as VarChar, not as a number, so a numeric row value
                ' is converted to its string form when the command runs.
                scCommand.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCreditDays)
                scCommand.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyRequiresOrderNo)
                scCommand.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyEmailAddress)
                scCommand.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyFax)
                scCommand.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyTel)
                scCommand.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText3)
                scCommand.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText2)
                scCommand.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText1)
                scCommand.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText5)
                scCommand.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText4)
                ' The same datetime lower limit applies here and to CompanyModified.
                scCommand.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyStandingOrderNoDate)
                scCommand.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyStandingOrderNo)
                scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyNote)
                scCommand.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyIsSynch)
                scCommand.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyIsEnableCarton)
                scCommand.Parameters.Add("@HQID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameHQID)
                scCommand.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyReferenceCode)
                scCommand.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameHooksOnLoan)
                scCommand.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyDiscount)
                scCommand.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyOrderNote)
                scCommand.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanySalesNote)
                scCommand.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyEntity)
                scCommand.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyPostcode)
                scCommand.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyContact)
                ' UniqueIdentifier expects the row to hold a Guid or DBNull.Value, not an integer
                ' key like the other ID columns in this list.
                scCommand.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = drRow(clsRalbetoDbCompany.FieldNameCountryID)
                scCommand.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameExcludeExport)
                scCommand.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyNotifyBackOrder)
                scCommand.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyReqCtnPacking)
                scCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameSiteID)
                scCommand.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyModified)
                scCommand.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyEmailOnExport)
                scCommand.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyMargin)
                ' The last four parameters are NVarChar, so their text keeps any Unicode
                ' characters. The VarChar parameters above are sent in the database's non-Unicode
                ' code page instead.
                scCommand.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyExoAccNo)
                scCommand.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyConsumerKey)
                scCommand.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyConsumerSecret)
                scCommand.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyABN)

                ' The affected-row count is discarded, and success means only that no exception
                ' was raised. A constraint or foreign-key violation surfaces here as a
                ' SqlException.
                scCommand.ExecuteNonQuery()

            End Using

            'Get the new unique key
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                ' This must run on the same scConnection right after the insert. @@Identity is
                ' tracked per connection, so a different or reopened connection would not see the
                ' value produced by the INSERT above.
                scCommand.CommandTimeout = 15

                ' @@Identity gives the last identity value created on this connection in any
                ' scope. If an insert trigger on Company adds a row to another table with an
                ' identity column, that table's value comes back instead. ExecuteScalar returns it
                ' as an Object holding a Decimal, since @@Identity is numeric, and it is written
                ' into the row's CompanyID field. The caller sees the new key only through drRow.
                drRow(clsRalbetoDbCompany.FieldNameCompanyID) = scCommand.ExecuteScalar

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged with Throw, keeping its type and stack trace.
            ' Callers and the runtime therefore see a thread abort rather than an
            ' ApplicationException.
            Throw

        Catch ex As Exception
            ' Any other failure is wrapped with the method name and table. That includes a
            ' SqlException from the server, a timeout, an InvalidOperationException from an
            ' unopened connection, or anything thrown while reading a field from drRow. ex.Message
            ' is copied into the new text, and the original stays available as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompany.InsertAutoKeys: Error inserting record to table ""Company"": " & ex.Message, ex)

        End Try

    End Sub

    'Insert new record into the database with manual keys
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDrCompany)

        ' This follows the same flow as InsertAutoKeys minus the read-back. CompanyID comes from
        ' the row, so the caller decides the key and drRow is left unchanged. If CompanyID is the
        ' identity column that InsertAutoKeys reads back, SQL Server rejects an explicit value
        ' unless IDENTITY_INSERT is ON for [Company] in this session, and nothing in this Sub
        ' turns it on.
        Try
            'Write the insert command
            Const sSQL As String = "INSERT INTO [Company] (" _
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

            ' sSQL is a compile-time constant and every value is passed as a parameter, so row
            ' text never becomes part of the SQL. The same open-connection and pending-transaction
            ' rules as in InsertAutoKeys apply here.
            Using scCommand As New SqlClient.SqlCommand(sSQL, scConnection)

                ' This uses the same fifteen-second limit as the auto-key insert, so both paths
                ' give up after the same wait.
                scCommand.CommandTimeout = 15

                ' This is the only parameter the auto-key insert does not have. The row must
                ' already hold a value that fits in Int, up to 2147483647. If the column carries a
                ' primary key or unique constraint, a value the table already holds is refused
                ' with a SqlException.
                scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyID)
                ' From here on each binding matches InsertAutoKeys in name, SQL type and source
                ' field. A change to one column's type or name has to be made in both Subs to keep
                ' the two paths writing the same data.
                scCommand.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameSuburbID)
                scCommand.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyName)
                scCommand.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyAddress)
                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameStateID)
                scCommand.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyPricingLevel)
                scCommand.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyInactive)
                scCommand.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyWebsite)
                scCommand.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyTruckRunNo)
                scCommand.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyDeliveryPriority)
                scCommand.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyTerminalNo)
                scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyTypeID)
                scCommand.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCode)
                scCommand.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyPostalAddress)
                scCommand.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyStatus)
                scCommand.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyEditDate)
                scCommand.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyRebate)
                scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameGroupID)
                scCommand.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCreditDays)
                scCommand.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyRequiresOrderNo)
                scCommand.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyEmailAddress)
                scCommand.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyFax)
                scCommand.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyTel)
                scCommand.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText3)
                scCommand.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText2)
                scCommand.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText1)
                scCommand.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText5)
                scCommand.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyCustomText4)
                scCommand.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyStandingOrderNoDate)
                scCommand.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyStandingOrderNo)
                scCommand.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyNote)
                scCommand.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyIsSynch)
                scCommand.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyIsEnableCarton)
                scCommand.Parameters.Add("@HQID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameHQID)
                scCommand.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyReferenceCode)
                scCommand.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameHooksOnLoan)
                scCommand.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyDiscount)
                scCommand.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyOrderNote)
                scCommand.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanySalesNote)
                scCommand.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyEntity)
                scCommand.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyPostcode)
                scCommand.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyContact)
                scCommand.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = drRow(clsRalbetoDbCompany.FieldNameCountryID)
                scCommand.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameExcludeExport)
                scCommand.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyNotifyBackOrder)
                scCommand.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyReqCtnPacking)
                scCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(clsRalbetoDbCompany.FieldNameSiteID)
                scCommand.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyModified)
                scCommand.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyEmailOnExport)
                scCommand.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyMargin)
                scCommand.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyExoAccNo)
                scCommand.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyConsumerKey)
                scCommand.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyConsumerSecret)
                scCommand.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = drRow(clsRalbetoDbCompany.FieldNameCompanyABN)

                ' Nothing follows this call, so no @@Identity query is made and the row's key
                ' stays exactly what the caller put in it.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The abort is passed through unwrapped, just as in InsertAutoKeys.
            Throw

        Catch ex As Exception
            ' The message prefix here is "clsRalbetoDbCompany.Insert", so a log search for a
            ' failed manual-key insert must match that text rather than the method's own name.
            Throw New ApplicationException("clsRalbetoDbCompany.Insert: Error inserting record to table ""Company"": " & ex.Message, ex)

        End Try

    End Sub

End Class
