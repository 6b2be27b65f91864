' Inserts one row into the Company table with a CompanyID supplied by the caller rather than
' generated by the database, by switching IDENTITY_INSERT on and off around the INSERT in a single
' batch. Every column value is read from the clsRalbetoDrCompany row by the class's FieldName
' constants, and each parameter is named "@" followed by that constant, so those constants must
' spell exactly the placeholders in the SQL text. Each call opens its own connection, binds all
' parameters in column order and runs the batch once. Any failure reaches the caller as an
' ApplicationException that names the table, except a thread abort, which is rethrown unchanged.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbCompany


    'Records CRUD

    '  INSERT
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrCompany)


        ' The whole body, including opening the connection, sits inside this Try. An unreachable
        ' server, a bad connection string, a timeout, a duplicate CompanyID, a foreign key failure
        ' or a value the server rejects therefore all leave through the catch blocks below, never
        ' as a raw SqlException.
        Try

            ' SET IDENTITY_INSERT ON, the INSERT and SET IDENTITY_INSERT OFF are sent as one batch
            ' on one command. The setting belongs to the session, so sending them together
            ' guarantees the INSERT runs on the same connection that allowed an explicit value for
            ' the identity column CompanyID. Without the ON statement, the server refuses an
            ' explicit CompanyID. The column list and the VALUES list must stay in the same order,
            ' one placeholder per column. Every placeholder also needs a matching parameter added
            ' below, or the server reports that it expected a parameter that was not supplied. To
            ' add a column, change both lists and add one parameter.
            Const RALBETO_INSERT As String = _
                "SET IDENTITY_INSERT [Company] ON; INSERT INTO [Company] ([CompanyID], [SuburbID], [CompanyName], " & _
                "[CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], " & _
                "[CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], " & _
                "[CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], " & _
                "[CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], " & _
                "[CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], " & _
                "[CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], " & _
                "[CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], " & _
                "[CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], " & _
                "[CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], " & _
                "[CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], " & _
                "[SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], " & _
                "[CompanyConsumerSecret], [CompanyABN]) " & _
                "VALUES (@CompanyID, @SuburbID, @CompanyName, @CompanyAddress, @StateID, @CompanyPricingLevel, @CompanyInactive, " & _
                "@CompanyWebsite, @CompanyTruckRunNo, @CompanyDeliveryPriority, @CompanyTerminalNo, @CompanyTypeID, @CompanyCode, " & _
                "@CompanyPostalAddress, @CompanyStatus, @CompanyEditDate, @CompanyRebate, @GroupID, @CompanyCreditDays, @CompanyRequiresOrderNo, " & _
                "@CompanyEmailAddress, @CompanyFax, @CompanyTel, @CompanyCustomText3, @CompanyCustomText2, @CompanyCustomText1, @CompanyCustomText5, @CompanyCustomText4, @CompanyStandingOrderNoDate, @CompanyStandingOrderNo, @CompanyNote, @CompanyIsSynch, " & _
                "@CompanyIsEnableCarton, @HQID, @CompanyReferenceCode, @HooksOnLoan, @CompanyDiscount, @CompanyOrderNote, @CompanySalesNote, @CompanyEntity, @CompanyPostcode, " & _
                "@CompanyContact, @CountryID, @ExcludeExport, @CompanyNotifyBackOrder, @CompanyReqCtnPacking, @SiteID, " & _
                "@CompanyModified, @CompanyEmailOnExport, @CompanyMargin, @CompanyExoAccNo, @CompanyConsumerKey, @CompanyConsumerSecret, @CompanyABN); SET IDENTITY_INSERT [Company] OFF"


            ' insert query
            Using mySqlConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection string comes from modGlobals.Connection, so this insert always
                ' goes to the database configured there. The connection must be open before
                ' ExecuteNonQuery. Because Open is inside the Try, a connection failure is wrapped
                ' like any other error.
                mySqlConnection.Open()
                ' The parameters below are added without a size. For the VarChar and NVarChar
                ' ones, SqlClient derives the size from the value itself, so length is checked
                ' only by the server against the column definitions noted in the comments. Under
                ' the usual server settings, a 60-character CompanyName sent to a varchar(50)
                ' column is rejected with a truncation error rather than cut short, and that error
                ' becomes the ApplicationException below. Each Value is taken from the row as
                ' Object, so Option Strict checks nothing here. A DBNull in the row is sent as SQL
                ' NULL, which the server accepts only where the column allows it. A value that
                ' cannot convert to the declared SqlDbType, such as text for an Int parameter,
                ' fails when the command executes, not when it is added. The Money and Decimal
                ' parameters carry no precision or scale, so SqlClient infers them from the value,
                ' and the server then fits it to the column's own type, decimal (28,4) for
                ' CompanyMargin.
                Using myCommand As New SqlClient.SqlCommand(RALBETO_INSERT, mySqlConnection)

                    ' The limit is 15 seconds for this command, which is half of the SqlCommand
                    ' default of 30. If the server is blocked, for example by a lock on the
                    ' Company table held by another session, the execution is cancelled after 15
                    ' seconds. The resulting timeout SqlException is wrapped like any other
                    ' failure, and the row is not inserted. The limit covers only command
                    ' execution, not the Open call above, which follows the connection string's
                    ' own timeout.
                    myCommand.CommandTimeout = 15
                    'Parameters

                    '@CompanyID int
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyID, SqlDbType.Int).Value = _
                            drRow(FieldNameCompanyID)
                    ' , @SuburbID int
                    myCommand.Parameters.Add( _
                            "@" & FieldNameSuburbID, SqlDbType.Int).Value = _
                            drRow(FieldNameSuburbID)
                    ' , @CompanyName varchar(50)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyName, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyName)
                    ' , @CompanyAddress varchar(255)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyAddress, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyAddress)
                    ' , @StateID int
                    myCommand.Parameters.Add( _
                            "@" & FieldNameStateID, SqlDbType.Int).Value = _
                            drRow(FieldNameStateID)
                    ' , @CompanyPricingLevel smallint
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyPricingLevel, SqlDbType.SmallInt).Value = _
                            drRow(FieldNameCompanyPricingLevel)
                    ' , @CompanyInactive bit
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyInactive, SqlDbType.Bit).Value = _
                            drRow(FieldNameCompanyInactive)
                    ' , @CompanyWebsite varchar(100) 
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyWebsite, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyWebsite)
                    ' , @CompanyTruckRunNo int
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyTruckRunNo, SqlDbType.Int).Value = _
                            drRow(FieldNameCompanyTruckRunNo)
                    ' , @CompanyDeliveryPriority int
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyDeliveryPriority, SqlDbType.Int).Value = _
                            drRow(FieldNameCompanyDeliveryPriority)
                    ' , @CompanyTerminalNo smallint
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyTerminalNo, SqlDbType.SmallInt).Value = _
                            drRow(FieldNameCompanyTerminalNo)
                    ' , @CompanyTypeID smallint
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyTypeID, SqlDbType.SmallInt).Value = _
                            drRow(FieldNameCompanyTypeID)
                    ' , @CompanyCode varchar(50)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyCode, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyCode)
                    ' , @CompanyPostalAddress varchar(255)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyPostalAddress, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyPostalAddress)
                    ' , @CompanyStatus smallint
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyStatus, SqlDbType.SmallInt).Value = _
                            drRow(FieldNameCompanyStatus)
                    ' , @CompanyEditDate datetime
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyEditDate, SqlDbType.DateTime).Value = _
                            drRow(FieldNameCompanyEditDate)
                    ' , @CompanyRebate money
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyRebate, SqlDbType.Money).Value = _
                            drRow(FieldNameCompanyRebate)
                    ' , @GroupID int
                    myCommand.Parameters.Add( _
                            "@" & FieldNameGroupID, SqlDbType.Int).Value = _
                            drRow(FieldNameGroupID)
                    ' , @CompanyCreditDays varchar(50)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyCreditDays, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyCreditDays)
                    ' , @CompanyRequiresOrderNo bit
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyRequiresOrderNo, SqlDbType.Bit).Value = _
                            drRow(FieldNameCompanyRequiresOrderNo)
                    ' , @CompanyEmailAddress varchar(100)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyEmailAddress, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyEmailAddress)
                    ' , @CompanyFax varchar(20)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyFax, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyFax)
                    ' , @CompanyTel varchar(20)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyTel, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyTel)
                    ' , @CompanyCustomText3 varchar(100)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyCustomText3, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyCustomText3)
                    ' , @CompanyCustomText2 varchar(100)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyCustomText2, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyCustomText2)
                    ' , @CompanyCustomText1 varchar(100)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyCustomText1, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyCustomText1)
                    ' , @CompanyCustomText5 varchar(100)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyCustomText5, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyCustomText5)
                    ' , @CompanyCustomText4 varchar(100)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyCustomText4, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyCustomText4)
                    ' , @CompanyStandingOrderNoDate datetime
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyStandingOrderNoDate, SqlDbType.DateTime).Value = _
                            drRow(FieldNameCompanyStandingOrderNoDate)
                    ' , @CompanyStandingOrderNo varchar(50)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyStandingOrderNo, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyStandingOrderNo)
                    ' , @CompanyNote varchar(50)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyNote, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyNote)
                    ' , @CompanyIsSynch bit
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyIsSynch, SqlDbType.Bit).Value = _
                            drRow(FieldNameCompanyIsSynch)
                    ' , @CompanyIsEnableCarton bit
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyIsEnableCarton, SqlDbType.Bit).Value = _
                            drRow(FieldNameCompanyIsEnableCarton)
                    ' , @HQID int
                    myCommand.Parameters.Add( _
                            "@" & FieldNameHQID, SqlDbType.Int).Value = _
                            drRow(FieldNameHQID)
                    ' , @CompanyReferenceCode varchar(100)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyReferenceCode, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyReferenceCode)
                    ' , @HooksOnLoan int
                    myCommand.Parameters.Add( _
                            "@" & FieldNameHooksOnLoan, SqlDbType.Int).Value = _
                            drRow(FieldNameHooksOnLoan)
                    ' , @CompanyDiscount money
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyDiscount, SqlDbType.Money).Value = _
                            drRow(FieldNameCompanyDiscount)
                    ' , @CompanyOrderNote varchar(255)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyOrderNote, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyOrderNote)
                    ' , @CompanySalesNote varchar(255)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanySalesNote, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanySalesNote)
                    ' , @CompanyEntity varchar(50)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyEntity, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyEntity)
                    ' , @CompanyPostcode varchar(50)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyPostcode, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyPostcode)
                    ' , @CompanyContact varchar(100)
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyContact, SqlDbType.VarChar).Value = _
                            drRow(FieldNameCompanyContact)
                    ' , @CountryID uniqueidentifier
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCountryID, SqlDbType.UniqueIdentifier).Value = _
                            drRow(FieldNameCountryID)
                    ' , @ExcludeExport bit
                    myCommand.Parameters.Add( _
                            "@" & FieldNameExcludeExport, SqlDbType.Bit).Value = _
                            drRow(FieldNameExcludeExport)
                    ' , @CompanyNotifyBackOrder bit
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyNotifyBackOrder, SqlDbType.Bit).Value = _
                            drRow(FieldNameCompanyNotifyBackOrder)
                    ' , @CompanyReqCtnPacking bit
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyReqCtnPacking, SqlDbType.Bit).Value = _
                            drRow(FieldNameCompanyReqCtnPacking)
                    ' , @SiteID int
                    myCommand.Parameters.Add( _
                            "@" & FieldNameSiteID, SqlDbType.Int).Value = _
                            drRow(FieldNameSiteID)
                    ' , @CompanyModified datetime
                    myCommand.Parameters.Add( _
                            "@" & FieldNameCompanyModified, SqlDbType.DateTime).Value = _
                            drRow(FieldNameCompanyModified)
                    ' , @CompanyEmailOnExport bit 
                    myCommand.Parameters.Add(
                            "@" & FieldNameCompanyEmailOnExport, SqlDbType.Bit).Value =
                            drRow(FieldNameCompanyEmailOnExport)
                    ' , @CompanyMargin decimal (28,4) 
                    myCommand.Parameters.Add(
                            "@" & FieldNameCompanyMargin, SqlDbType.Decimal).Value =
                            drRow(FieldNameCompanyMargin)
                    ', @CompanyExoAccNo NVARCHAR (20)
                    myCommand.Parameters.Add(
                            "@" & FieldNameCompanyExoAccNo, SqlDbType.NVarChar).Value =
                            drRow(FieldNameCompanyExoAccNo)

                    ', @CompanyConsumerKey NVARCHAR(100)
                    myCommand.Parameters.Add(
                            "@" & FieldNameCompanyConsumerKey, SqlDbType.NVarChar).Value =
                            drRow(FieldNameCompanyConsumerKey)

                    ', @CompanyConsumerSecret NVARCHAR(100)
                    myCommand.Parameters.Add(
                            "@" & FieldNameCompanyConsumerSecret, SqlDbType.NVarChar).Value =
                            drRow(FieldNameCompanyConsumerSecret)

                    '@CompanyABN  NVARCHAR (26)
                    myCommand.Parameters.Add(
                            "@" & FieldNameCompanyABN, SqlDbType.NVarChar).Value =
                            drRow(FieldNameCompanyABN)

                    'execute query
                    myCommand.ExecuteNonQuery()

                End Using

                ' This line is reached only when ExecuteNonQuery returned without throwing. On an
                ' exception, control jumps past it to the catch blocks, and the End Using still
                ' disposes the connection, so the connection is released on both paths. Closing
                ' here only hands the connection back before the Using block ends. The number of
                ' affected rows returned by ExecuteNonQuery is discarded, so a successful return
                ' is the only signal the caller gets.
                mySqlConnection.Close()

            End Using

        Catch e As System.Threading.ThreadAbortException
            ' This catch must come before the general one. Otherwise a thread abort raised during
            ' the database call would be turned into an ApplicationException, and callers that
            ' test for ThreadAbortException would stop recognising it. Rethrowing with a bare
            ' Throw keeps the original exception object and its stack trace.
            Throw
        Catch e As Exception
            ' The caller gets one exception type with the table named, and the original error is
            ' kept as InnerException. For example, a failure reads: clsRalbetoDbCompany.Insert: Error
            ' inserting record to table "Company": followed by the original message.
            Throw New _
                  ApplicationException("clsRalbetoDbCompany.Insert: " & _
                  "Error inserting record to table """ & _
                  "Company" & """: " & _
                  e.Message, e)

        End Try

    End Sub

End Class
