Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region "UPDATE"

    ''' <summary>
    ''' update the table using a data row -  
    ''' </summary>
    ''' <param name="scConnection" type="System.Data.SqlClient.SqlClient.SqlConnection">
    ''' <para>
    ''' System.Data.SqlClient.SqlClient connection to the database supplied by the calling procedure 
    ''' </para>
    ''' </param>
    ''' <param name="stTransaction" type="System.Data.SqlClient.SqlClient.SqlTransaction">
    ''' <para>
    ''' SQL Transaction object supplied by the calling procedure 
    ''' </para>
    ''' </param>
    ''' <param name="drRow" type="System.Data.DataRow">
    ''' <para>
    ''' Data row containing the data values to be used to update the record 
    ''' </para>
    ''' </param>
    ''' <remarks>this procedure should be called within a transaction and with connection to the database
    ''' already opened</remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
                      , ByVal drRow As clsRalbetoDrCompany)

        ' The caller owns the connection and transaction: this method neither opens the connection
        ' nor commits or rolls back. When the connection has an open local transaction,
        ' stTransaction must be that transaction or ExecuteNonQuery throws
        ' InvalidOperationException.
        Try
            'define the SQL Update Command 
            Dim strSqlUpdate As String
            strSqlUpdate = "UPDATE [Company] SET [SuburbID] = @SuburbID, [CompanyName] = @CompanyName, [CompanyAddress] = @CompanyAddress, [StateID] = @StateID, [CompanyPricingLevel] = @CompanyPricingLevel, [CompanyInactive] = @CompanyInactive, [CompanyWebsite] = @CompanyWebsite, [CompanyTruckRunNo] = @CompanyTruckRunNo, [CompanyDeliveryPriority] = @CompanyDeliveryPriority, [CompanyTerminalNo] = @CompanyTerminalNo, [CompanyTypeID] = @CompanyTypeID, [CompanyCode] = @CompanyCode, [CompanyPostalAddress] = @CompanyPostalAddress, [CompanyStatus] = @CompanyStatus, [CompanyEditDate] = @CompanyEditDate, [CompanyRebate] = @CompanyRebate, [GroupID] = @GroupID, [CompanyCreditDays] = @CompanyCreditDays, [CompanyRequiresOrderNo] = @CompanyRequiresOrderNo, [CompanyEmailAddress] = @CompanyEmailAddress, [CompanyFax] = @CompanyFax, [CompanyTel] = @CompanyTel, [CompanyCustomText3] = @CompanyCustomText3, [CompanyCustomText2] = @CompanyCustomText2, [CompanyCustomText1] = @CompanyCustomText1, [CompanyCustomText5] = @CompanyCustomText5, [CompanyCustomText4] = @CompanyCustomText4, [CompanyStandingOrderNoDate] = @CompanyStandingOrderNoDate, [CompanyStandingOrderNo] = @CompanyStandingOrderNo, [CompanyNote] = @CompanyNote, [CompanyIsSynch] = @CompanyIsSynch, [CompanyIsEnableCarton] = @CompanyIsEnableCarton, [HQID] = @HQID, [CompanyReferenceCode] = @CompanyReferenceCode, [HooksOnLoan] = @HooksOnLoan, [CompanyDiscount] = @CompanyDiscount, [CompanyOrderNote] = @CompanyOrderNote, [CompanySalesNote] = @CompanySalesNote, [CompanyEntity] = @CompanyEntity, [CompanyPostcode] = @CompanyPostcode, [CompanyContact] = @CompanyContact, [CountryID] = @CountryID, [ExcludeExport] = @ExcludeExport, [CompanyNotifyBackOrder] = @CompanyNotifyBackOrder, [CompanyReqCtnPacking] = @CompanyReqCtnPacking, [SiteID] = @SiteID, [CompanyModified] = @CompanyModified, [CompanyEmailOnExport] = @CompanyEmailOnExport, [CompanyMargin] = @CompanyMargin, [CompanyExoAccNo] = @CompanyExoAccNo, [CompanyConsumerKey] = @CompanyConsumerKey, [CompanyConsumerSecret] = @CompanyConsumerSecret, [CompanyABN] = @CompanyABN WHERE [CompanyID] = @CompanyID"

            ' set up command object
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlUpdate _
                                                         , scConnection, stTransaction)

                ' This is 15 seconds, half the SqlCommand default of 30. A timeout raises a
                ' SqlException, which is wrapped by the handler below.
                cmdToExecute.CommandTimeout = 15

                ' define parameters
                ' Primary Key parameter
                cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyID)

                ' populate other parameters
                cmdToExecute.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbCompany.FieldNameSuburbID)
                ' Parameters bind by name, so the order of these Add calls need not follow the SET
                ' list. Every @name added here must also appear in the statement text.
                cmdToExecute.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyName)
                cmdToExecute.Parameters.Add("@CompanyAddress", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyAddress)
                cmdToExecute.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbCompany.FieldNameStateID)
                cmdToExecute.Parameters.Add("@CompanyPricingLevel", SqlDbType.SmallInt).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyPricingLevel)
                cmdToExecute.Parameters.Add("@CompanyInactive", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyInactive)
                cmdToExecute.Parameters.Add("@CompanyWebsite", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyWebsite)
                cmdToExecute.Parameters.Add("@CompanyTruckRunNo", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyTruckRunNo)
                cmdToExecute.Parameters.Add("@CompanyDeliveryPriority", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyDeliveryPriority)
                cmdToExecute.Parameters.Add("@CompanyTerminalNo", SqlDbType.SmallInt).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyTerminalNo)
                cmdToExecute.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyTypeID)
                cmdToExecute.Parameters.Add("@CompanyCode", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyCode)
                cmdToExecute.Parameters.Add("@CompanyPostalAddress", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyPostalAddress)
                cmdToExecute.Parameters.Add("@CompanyStatus", SqlDbType.SmallInt).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyStatus)
                ' SqlDbType.DateTime cannot store DateTime.MinValue. An unset date in the row must
                ' be DBNull rather than MinValue, or the execute fails.
                cmdToExecute.Parameters.Add("@CompanyEditDate", SqlDbType.DateTime).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyEditDate)
                cmdToExecute.Parameters.Add("@CompanyRebate", SqlDbType.Money).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyRebate)
                cmdToExecute.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbCompany.FieldNameGroupID)
                cmdToExecute.Parameters.Add("@CompanyCreditDays", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyCreditDays)
                cmdToExecute.Parameters.Add("@CompanyRequiresOrderNo", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyRequiresOrderNo)
                cmdToExecute.Parameters.Add("@CompanyEmailAddress", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyEmailAddress)
                cmdToExecute.Parameters.Add("@CompanyFax", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyFax)
                cmdToExecute.Parameters.Add("@CompanyTel", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyTel)
                cmdToExecute.Parameters.Add("@CompanyCustomText3", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyCustomText3)
                cmdToExecute.Parameters.Add("@CompanyCustomText2", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyCustomText2)
                cmdToExecute.Parameters.Add("@CompanyCustomText1", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyCustomText1)
                cmdToExecute.Parameters.Add("@CompanyCustomText5", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyCustomText5)
                cmdToExecute.Parameters.Add("@CompanyCustomText4", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyCustomText4)
                cmdToExecute.Parameters.Add("@CompanyStandingOrderNoDate", SqlDbType.DateTime).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyStandingOrderNoDate)
                cmdToExecute.Parameters.Add("@CompanyStandingOrderNo", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyStandingOrderNo)
                cmdToExecute.Parameters.Add("@CompanyNote", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyNote)
                cmdToExecute.Parameters.Add("@CompanyIsSynch", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyIsSynch)
                cmdToExecute.Parameters.Add("@CompanyIsEnableCarton", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyIsEnableCarton)
                cmdToExecute.Parameters.Add("@HQID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbCompany.FieldNameHQID)
                cmdToExecute.Parameters.Add("@CompanyReferenceCode", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyReferenceCode)
                cmdToExecute.Parameters.Add("@HooksOnLoan", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbCompany.FieldNameHooksOnLoan)
                cmdToExecute.Parameters.Add("@CompanyDiscount", SqlDbType.Money).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyDiscount)
                cmdToExecute.Parameters.Add("@CompanyOrderNote", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyOrderNote)
                cmdToExecute.Parameters.Add("@CompanySalesNote", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanySalesNote)
                cmdToExecute.Parameters.Add("@CompanyEntity", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyEntity)
                cmdToExecute.Parameters.Add("@CompanyPostcode", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyPostcode)
                cmdToExecute.Parameters.Add("@CompanyContact", SqlDbType.VarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyContact)
                ' UniqueIdentifier requires the row value to be a Guid or DBNull; any other type
                ' fails when the command executes.
                cmdToExecute.Parameters.Add("@CountryID", SqlDbType.UniqueIdentifier).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCountryID)
                cmdToExecute.Parameters.Add("@ExcludeExport", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbCompany.FieldNameExcludeExport)
                cmdToExecute.Parameters.Add("@CompanyNotifyBackOrder", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyNotifyBackOrder)
                cmdToExecute.Parameters.Add("@CompanyReqCtnPacking", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyReqCtnPacking)
                cmdToExecute.Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow.Item(clsRalbetoDbCompany.FieldNameSiteID)
                cmdToExecute.Parameters.Add("@CompanyModified", SqlDbType.DateTime).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyModified)
                cmdToExecute.Parameters.Add("@CompanyEmailOnExport", SqlDbType.Bit).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyEmailOnExport)
                cmdToExecute.Parameters.Add("@CompanyMargin", SqlDbType.Decimal).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyMargin)
                cmdToExecute.Parameters.Add("@CompanyExoAccNo", SqlDbType.NVarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyExoAccNo)
                cmdToExecute.Parameters.Add("@CompanyConsumerKey", SqlDbType.NVarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyConsumerKey)
                cmdToExecute.Parameters.Add("@CompanyConsumerSecret", SqlDbType.NVarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyConsumerSecret)
                cmdToExecute.Parameters.Add("@CompanyABN", SqlDbType.NVarChar).Value = drRow.Item(clsRalbetoDbCompany.FieldNameCompanyABN)

                ' The affected-row count is ignored, so a CompanyID not in the table updates
                ' nothing and raises no error. Every listed column is written from the row, so the
                ' row must hold current values for fields the caller did not change.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not wrapped as an ApplicationException
            ' by the general handler below.
            Throw
        Catch ex As System.Exception
            ' The original exception is kept as InnerException, so the SqlException number and
            ' details stay available to callers.
            Throw New System.ApplicationException("clsRalbetoDbCompany.Update: Error updating record in table ""Company"": " _
                                                  & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' update the table using specified parameters -  
    ''' </summary>
    ''' <param name="scConnection" type="System.Data.SqlClient.SqlClient.SqlConnection">
    ''' <para>
    ''' System.Data.SqlClient.SqlClient connection to the database supplied by the calling procedure 
    ''' </para>
    ''' </param>
    ''' <param name="stTransaction" type="System.Data.SqlClient.SqlClient.SqlTransaction">
    ''' <para>
    ''' transaction object supplied by the calling procedure 
    ''' </para>
    ''' </param>
    ''' <param name="intCompanyID" type="Integer">
    ''' <para>
    ''' Primary Key value needed to update the record 
    ''' </para>
    ''' </param>
    ''' <param name="aspParams" type="array of System.Data.SqlClient.SqlClient.SqlParameter">
    ''' <para>
    ''' array of parameters to be used in the SqlClient Update statement to update the record.  
    ''' As a minimum, each parameter must specify a name for the parameter and a value to be used in the 
    ''' update statement (ie the  </para>
    ''' <para>
    ''' parameter must have a ParameterName and and a Value to which the parameter will be set, any additional property of the parameter object can be set  </para>
    ''' <para>
    ''' </para>
    ''' </param>
    ''' <remarks>this procedure should be called within a transaction and with connectin to the database
    ''' already opened</remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
                                  , ByVal intCompanyID As Integer _
                                  , ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        'define the SQL Update Command 
        Dim strSqlUpdate As String

        ' define the collection for the SqlClient parameters
        Dim lstColNames = New System.Collections.Generic.List(Of String)

        ' As in the full-row Update, the caller owns the open connection and the transaction. Only
        ' the columns named by the parameters are written; every other column keeps its stored
        ' value.
        Try
            'populate the parameters collection from the array of parameters passed
            'and define the SqlClient command to be executed
            For Each prmParameter As SqlClient.SqlParameter In aspParams
                'check the name of the parameter first, it will be used to create the Update command SQL
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    ' This throw is inside the Try, so the general handler below catches it and
                    ' wraps it again behind the "Error updating record" text.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                  & prmParameter.ParameterName)
                End If

                ' The parameter name doubles as the column name: "@CompanyName" becomes
                ' "[CompanyName] = @CompanyName". Only the value travels as a parameter. The name
                ' goes into the statement text, so it must match an existing Company column
                ' exactly.
                lstColNames.Add("[" & prmParameter.ParameterName.TrimStart(New Char() {CType("@", Char)}) _
                                    & "] = " & prmParameter.ParameterName)

            Next
            ' Example: intCompanyID 42 with @CompanyName and @CompanyInactive gives "UPDATE
            ' [Company] SET [CompanyName] = @CompanyName, [CompanyInactive] = @CompanyInactive
            ' WHERE [CompanyID] = @CompanyID". With no parameters the SET list is empty, so the
            ' statement fails at the server and the error comes back wrapped below.
            strSqlUpdate = "UPDATE [Company] SET " & String.Join(", ", lstColNames.ToArray) _
                            & " WHERE [CompanyID] = @CompanyID"

            ' set up command object
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlUpdate _
                                                         , scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15

                ' define the parameters for the primary key field(s)
                cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID

                ' add the parameters to the collection of parameters for this SqlClient command
                cmdToExecute.Parameters.AddRange(aspParams)

                ' As with the full-row Update, an ID that matches no record completes without
                ' error and changes nothing.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbCompany.Update: Error updating record in table ""Company"": " _
                                                  & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "SELECT"

    ''' <summary>
    ''' Selects a single record as a clsRalbetoDrCompany from table Company.
    ''' </summary>
    ''' <returns>clsRalbetoDrCompany</returns>
    Friend Shared Function GetDataRow() As clsRalbetoDrCompany

        'define the SQL Select Command 
        Dim strSQLSelect As String
        ' drRow stays Nothing unless a row is read, so Nothing is the "not found" result for every
        ' overload.
        Dim drRow As clsRalbetoDrCompany = Nothing

        Try
            ' With no WHERE and no ORDER BY, this returns an arbitrary row of the Company table,
            ' or Nothing when the table is empty.
            strSQLSelect = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            ' set up data adapter, datatable and view and then get records
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Reads open their own connection and run outside any caller transaction. They do
                ' not see uncommitted changes made through Update, and they may wait on rows that
                ' such a transaction has locked.
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLSelect, cnConnection)

                    cmdToExecute.CommandTimeout = 15

                    Using adpAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dtTable As clsRalbetoDtCompany = New clsRalbetoDtCompany
                            adpAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' The cast needs the filled rows to be clsRalbetoDrCompany instances.
                                ' Otherwise InvalidCastException is raised and wrapped below.
                                drRow = CType(dtTable.Rows(0), clsRalbetoDrCompany)
                            End If
                        End Using
                    End Using
                End Using
                ' This is reached only on success. If anything above throws, End Using still
                ' closes the connection.
                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbCompany.GetDataRow: Error retrieving data from table ""Company"": " _
                                                  & ex.Message, ex)

        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Selects a single record as a clsRalbetoDrCompany from table Company.
    ''' </summary>
    ''' <param name="aspParams">
    ''' optional array of parameters which will define the WHERE clause, 
    ''' parameters must be given values, each one is compared with 'equals'.
    ''' </param>
    ''' <returns>clsRalbetoDrCompany</returns>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrCompany

        'define the SQL Select Command 
        Dim strSQLSelect As String
        Dim drRow As clsRalbetoDrCompany = Nothing

        Try
            Dim prmParameter As SqlClient.SqlParameter
            Dim lstColNames As Generic.List(Of String) = New Generic.List(Of String)
            strSQLSelect = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            ' enumerate the parameters and add a WHERE clause for each
            For Each prmParameter In aspParams

                If Not prmParameter.ParameterName.StartsWith("@") Then
                    ' As in Update, this exception is caught by the handler below and reaches the
                    ' caller wrapped in a second ApplicationException.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                  & prmParameter.ParameterName)
                End If

                ' Trim strips "@" from both ends of the name, whereas Update uses TrimStart.
                ' Either way, "@CompanyCode" becomes "[CompanyCode] = @CompanyCode".
                lstColNames.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"}) _
                                    & "] = " & prmParameter.ParameterName)

            Next

            If lstColNames.Count > 0 Then
                ' Example: @CompanyCode and @SiteID give "... FROM [Company] WHERE [CompanyCode] =
                ' @CompanyCode AND [SiteID] = @SiteID". With no parameters there is no WHERE
                ' clause, and the first row of the whole table is returned.
                strSQLSelect = strSQLSelect & " WHERE " & Join(lstColNames.ToArray, " AND ")
            End If

            ' set up data adapter, datatable and view and then get records
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLSelect, cnConnection)

                    cmdToExecute.CommandTimeout = 15

                    ' add the parameters to the collection of parameters for this Command
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dtTable As clsRalbetoDtCompany = New clsRalbetoDtCompany
                            adpAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' There is no ORDER BY, so when several rows match, which one
                                ' comes back is not defined. With no match, drRow stays Nothing.
                                drRow = CType(dtTable.Rows(0), clsRalbetoDrCompany)
                            End If
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbCompany.GetDataRow: Error retrieving data from table ""Company"": " _
                                                  & ex.Message, ex)

        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Selects a single record as a clsRalbetoDrCompany from table Company 
    ''' using LIKE for the WHERE clause (useful for partial key search).
    ''' </summary>
    ''' <param name="aspParams">
    ''' optional array of parameters which will define the WHERE clause, 
    ''' parameters must be given values, string values are compared with LIKE, all others with 'equals'.
    ''' </param>
    ''' <returns>clsRalbetoDrCompany</returns>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrCompany

        'define the SQL Select Command 
        Dim strSQLSelect As String
        Dim drRow As clsRalbetoDrCompany = Nothing

        Try
            Dim prmParameter As SqlClient.SqlParameter
            Dim lstColNames As Generic.List(Of String) = New Generic.List(Of String)
            strSQLSelect = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            ' enumerate the parameters and add a WHERE clause for each
            For Each prmParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                                  & prmParameter.ParameterName)
                End If
                ' if the value is a string then add LIKE otherwise use equals
                If TypeOf (prmParameter.Value) Is String Then
                    ' LIKE is chosen from the runtime type of Value, not from SqlDbType. The
                    ' caller supplies any wildcards: "Acme%" matches names starting with Acme,
                    ' while a value without wildcards matches only the whole text. "_" and "[" in
                    ' the value also act as wildcards, so a literal underscore matches any single
                    ' character.
                    lstColNames.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"}) _
                                    & "] LIKE " & prmParameter.ParameterName)
                Else
                    ' Non-string values, DBNull.Value included, use equals. Under ANSI_NULLS ON a
                    ' comparison with NULL matches no rows, so a DBNull filter returns Nothing.
                    lstColNames.Add("[" & prmParameter.ParameterName.Trim(New Char() {"@"}) _
                                    & "] = " & prmParameter.ParameterName)
                End If
            Next

            If lstColNames.Count > 0 Then
                strSQLSelect = strSQLSelect & " WHERE " & Join(lstColNames.ToArray, " AND ")
            End If

            ' set up data adapter, datatable and view and then get records
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLSelect, cnConnection)

                    cmdToExecute.CommandTimeout = 15

                    ' add the parameters to the collection of parameters for this Command
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dtTable As clsRalbetoDtCompany = New clsRalbetoDtCompany
                            adpAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsRalbetoDrCompany)
                            End If
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbCompany.GetDataRow: Error retrieving data from table ""Company"": " _
                                                  & ex.Message, ex)

        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Selects a single record as a clsRalbetoDrCompany from table Company.
    ''' </summary>
    ''' <param name="intCompanyID">
    ''' Primary Key field.
    ''' </param>
    ''' <returns>clsRalbetoDrCompany</returns>
    Friend Shared Function GetDataRow(ByVal intCompanyID As Integer) As clsRalbetoDrCompany
        'define the SQL Select Command 
        Dim strSQLSelect As String
        Dim drRow As clsRalbetoDrCompany = Nothing

        Try
            strSQLSelect = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] WHERE [CompanyID] = @CompanyID"

            ' set up data adapter, datatable and view and then get records
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLSelect, cnConnection)

                    cmdToExecute.CommandTimeout = 15

                    'add the select parameters.
                    cmdToExecute.Parameters.AddWithValue("@CompanyID", intCompanyID)

                    Using adpAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dtTable As clsRalbetoDtCompany = New clsRalbetoDtCompany
                            adpAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' An ID with no row returns Nothing rather than throwing, so
                                ' callers must test the result.
                                drRow = CType(dtTable.Rows(0), clsRalbetoDrCompany)
                            End If
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbCompany.GetDataRow: Error retrieving data from table ""Company"": " _
                                                  & ex.Message, ex)

        End Try

        Return drRow

    End Function


#End Region

End Class
