Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region " DataSet Retrieval "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve the record for a Company from the Company table into a DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">SQL clause detailing the sort order.</param>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="intCompanyID">Value for the CompanyID key used to retrieve the record.</param>
    ''' <returns>DataSet containing the matching records from the Company table.</returns>
    ''' <remarks>
    ''' When the strOrderBy string is null or empty an unordered DataSet is returned.
    ''' 
    ''' The returned DataSet contains a singe DataTable "Company".
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal intCompanyID As Integer _
                                                    ) As clsRalbetoDsCompany
        '  get the matching records from the Company table
        Try
            '  prepare sql string
            Dim strSql As String
            ' The column list is repeated in every query in this class. A column added or removed
            ' must be changed in all of them so that each one fills the same typed columns.
            strSql = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] WHERE [CompanyID] = @CompanyID"

            '  append the sort order, if supplied
            If Not String.IsNullOrEmpty(strOrderBy) Then
                ' Only column names are accepted here. Each name may be bracketed, may carry one
                ' table prefix and a dot, and may be followed by ASC or DESC in any letter case,
                ' with commas between names. For example "[CompanyName] DESC, Company.CompanyCode"
                ' passes, while text with a semicolon, quote, parenthesis or function call such as
                ' "LEN(CompanyName)" fails. \w also matches digits, so "1" passes and SQL Server
                ' then sorts by the first selected column, CompanyID.
                If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    ' This is thrown inside the Try, so the general catch below wraps it. The
                    ' caller sees it as the InnerException of an ApplicationException, and no
                    ' query is sent.
                    Throw New ApplicationException("Invalid sort order: " & strOrderBy)
                End If
                ' ORDER BY must remain the last clause, after the WHERE on CompanyID.
                strSql &= " ORDER BY " & strOrderBy
            End If

            '  populate a dataset from the database
            Using scmSqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' Fifteen seconds is half the SqlCommand default of 30. A query still running then
                ' fails with a SqlException that the catch below wraps.
                scmSqlCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument. An ID with no row
                ' gives an empty Company table rather than an error.
                scmSqlCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                ' The adapter opens the connection if it is closed and closes it again after Fill.
                ' A connection that is already open is left open.
                Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scmSqlCommand)
                    '  create a data set object
                    Dim dsDataSet As New clsRalbetoDsCompany()

                    '  populate the dataset
                    sdaSqlDataAdapter.Fill(dsDataSet, "Company")

                    '  return the populated dataset
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            '  caused by Response.Redirect
            Throw

        Catch exError As Exception
            '  error - wrap in ApplicationException, throw it and hope that someone 
            '  upstairs catches it 
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & exError.Message, exError)

        End Try
    End Function ' GetDataSet

#End Region

#Region " DataRecord Retrieval "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Load a clsRalbetoDsCompany containing a single record for a Company.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="intCompanyID">
    ''' Value for the CompanyID key used to retrieve the record.
    ''' </param>
    ''' <returns>
    ''' clsRalbetoDsCompany containing all records that match the key
    ''' </returns>
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetRecord( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal intCompanyID As Integer _
                ) As clsRalbetoDsCompany
        '  load dataset
        Try
            '  prepare sql string
            Dim strSql As String
            ' No transaction is set on this command, so it cannot run on a connection with a
            ' pending local SqlTransaction.
            strSql = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] WHERE [CompanyID] = @CompanyID"

            '  populate a dataset from the database
            Using scmSqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmSqlCommand.CommandTimeout = 15
                ' As in GetDataSetSort, an unknown ID yields an empty table, not an exception.
                scmSqlCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scmSqlCommand)
                    '  create a data set and pass it back
                    Dim dsDataSet As New clsRalbetoDsCompany()
                    ' Fill maps the result onto the DataSet table named "Company". If no table of
                    ' that name exists, Fill adds a new one instead.
                    sdaSqlDataAdapter.Fill(dsDataSet, "Company")
                    ' The set is returned even when it holds no rows, so callers test the row
                    ' count rather than Nothing.
                    Return dsDataSet
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            '  This somewhat misleadingly named expcetion is actually thrown when
            '  using Response.Redirect, and should be allowed to rise up to ASP.NET.
            Throw

        Catch exError As Exception
            '  error - wrap in ApplicationException, throw it and hope that someone 
            '  upstairs catches it 
            Throw New ApplicationException("clsRalbetoDbCompany.GetRecord: Error retrieving data from table ""Company"": " & exError.Message, exError)
        End Try
    End Function ' GetRecord

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Load a clsRalbetoDsCompany containing records that satisfy a WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="aspParams">SqlParameters for WHERE clause.</param>
    ''' <returns>
    ''' clsRalbetoDsCompany containing all records that match the key
    ''' </returns>
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetRecord( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                ) As clsRalbetoDsCompany
        '  load dataset
        Try
            '  prepare sql string
            Dim strSql As String = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"
            ' Holds one condition per parameter, in the order the parameters were passed.
            Dim alsWhere As New List(Of String)

            ' look for supplied parameters 
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' build sql query
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' Every parameter is checked before the command is built, so one bad name
                    ' rejects the whole call. Without the '@', the clause would read
                    ' "[CompanyCode] = CompanyCode" and compare the column with itself.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                Else
                    ' The column name is taken from the parameter name, so every parameter must be
                    ' named after a Company column: "@CompanyCode" gives "[CompanyCode] =
                    ' @CompanyCode". Trim removes every leading and trailing '@'. A name that is
                    ' not a column only fails when SQL Server runs the query.
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            '  create sql string
            If alsWhere.Count > 0 Then
                ' Join ANDs the conditions, so a row must match every parameter. For example
                ' "@CompanyCode" and "@SiteID" give " WHERE [CompanyCode] = @CompanyCode AND
                ' [SiteID] = @SiteID". The Count check avoids a bare " WHERE " when no parameters
                ' are passed, and in that case the whole table is returned.
                strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            '  populate a dataset from the database
            Using scmSqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmSqlCommand.CommandTimeout = 15
                ' AddRange puts the caller's own SqlParameter objects into this command. A
                ' SqlParameter can belong to only one SqlParameterCollection, and nothing here
                ' removes it afterwards. Passing the same parameter objects to a second call
                ' therefore raises an ArgumentException, wrapped below, so callers should build
                ' new parameters for each call.
                scmSqlCommand.Parameters.AddRange(aspParams)

                Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scmSqlCommand)
                    '  create a data set and pass it back
                    Dim dsDataSet As New clsRalbetoDsCompany()
                    ' With no parameters this fills the whole Company table.
                    sdaSqlDataAdapter.Fill(dsDataSet, "Company")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            '  This somewhat misleadingly named expcetion is actually thrown when
            '  using Response.Redirect, and should be allowed to rise up to ASP.NET.
            Throw

        Catch exError As Exception
            '  error - wrap in ApplicationException, throw it and hope that someone 
            '  upstairs catches it 
            Throw New ApplicationException("clsRalbetoDbCompany.GetRecord: Error retrieving data from table ""Company"": " & exError.Message, exError)
        End Try
    End Function ' GetRecord

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Load a clsRalbetoDsCompany containing records that satisfy a WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="aspParams">SqlParameters for WHERE clause.</param>
    ''' <returns>
    ''' clsRalbetoDsCompany containing all records that match the key
    ''' </returns>
    ''' <remarks>
    ''' All String parameters will use a LIKE comparison, all other parameters will use an equality.
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetRecordLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                ) As clsRalbetoDsCompany
        '  load dataset
        Try
            '  prepare sql string
            Dim strSql As String = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"
            Dim alsWhere As New List(Of String)

            ' look for supplied parameters 
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' build sql query
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' The check runs before any LIKE or equality text is built, so a bad name
                    ' anywhere in the list stops the query.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ElseIf TypeOf spParam.Value Is String Then
                    ' String values are compared with LIKE, so the caller supplies any wildcards.
                    ' "Ab%" matches values starting with "Ab", and any "%" or "_" in the text acts
                    ' as a wildcard rather than a literal character. A string with no wildcard
                    ' behaves much like an equality test.
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)

                Else
                    ' Values that are not a String, including Nothing, DBNull and Char, fall
                    ' through to equality. With SQL Server's default ANSI_NULLS setting, a DBNull
                    ' value compared with = matches no row.
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            '  create sql string
            If alsWhere.Count > 0 Then
                ' An empty parameter list skips the WHERE, and every row is returned.
                strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            '  populate a dataset from the database
            Using scmSqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmSqlCommand.CommandTimeout = 15
                ' The parameter objects added here are the same ones the names were checked on.
                ' Their names must match the text built above exactly.
                scmSqlCommand.Parameters.AddRange(aspParams)

                Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scmSqlCommand)
                    '  create a data set and pass it back
                    Dim dsDataSet As New clsRalbetoDsCompany()
                    ' With no parameters this fills the whole Company table.
                    sdaSqlDataAdapter.Fill(dsDataSet, "Company")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            '  This somewhat misleadingly named expcetion is actually thrown when
            '  using Response.Redirect, and should be allowed to rise up to ASP.NET.
            Throw

        Catch exError As Exception
            '  error - wrap in ApplicationException, throw it and hope that someone 
            '  upstairs catches it 
            Throw New ApplicationException("clsRalbetoDbCompany.GetRecord: Error retrieving data from table ""Company"": " & exError.Message, exError)
        End Try
    End Function ' GetRecordLike

#End Region

#Region " DataTable Row Retrieval "


    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Get the first row from the Company table into a DataRow.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="stTransaction">SqlTransaction to enrol this select statement in (can be Nothing).</param>
    ''' <returns>DataRow from the Company table.</returns>
    ''' <remarks>
    ''' The returned DataRow contains a singe DataTable row "Company".
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction _
                                            ) As clsRalbetoDbCompany.clsRalbetoDrCompany

        '  initialise return value to null 
        Dim drRow As clsRalbetoDbCompany.clsRalbetoDrCompany = Nothing

        '  get all records from the Company table
        Try
            '  prepare sql string
            Dim strSql As String
            strSql = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            '  populate a table from the database
            Using scmSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' stTransaction may be Nothing only when the connection has no pending local
                ' transaction. When one is pending, SqlClient requires the command to carry that
                ' same transaction and throws InvalidOperationException otherwise.
                scmSqlCommand.CommandTimeout = 15
                Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scmSqlCommand)
                    '  create a data table object and populate it
                    Using dtTable As New clsRalbetoDbCompany.clsRalbetoDtCompany()
                        ' The whole Company table is read to return a single row.
                        sdaSqlDataAdapter.Fill(dtTable)

                        '  get the record, if found
                        If dtTable.Rows.Count > 0 Then
                            ' Only the first row is kept. This query has no WHERE and no ORDER BY,
                            ' so which row comes first is up to SQL Server and may differ between
                            ' calls. An empty table leaves drRow as Nothing, which callers must
                            ' test for.
                            drRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            '  caused by Response.Redirect
            Throw

        Catch exError As Exception
            '  error - wrap in ApplicationException, throw it and hope that someone 
            '  upstairs catches it 
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataRow: Error retrieving data from table ""Company"": " & exError.Message, exError)

        End Try

        '  return value
        Return drRow
    End Function ' GetDataRow

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Get the first row from the Company table into a DataRow.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="stTransaction">SqlTransaction to enrol this select statement in (can be Nothing).</param>
    ''' <param name="aspParams">SQL clause detailing the WHERE CLAUSE.</param>
    ''' <returns>DataRow from the Company table.</returns>
    ''' <remarks>
    ''' The returned DataRow contains a singe DataTable row "Company".
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                                ) As clsRalbetoDbCompany.clsRalbetoDrCompany

        '  initialise return value to null 
        Dim drRow As clsRalbetoDbCompany.clsRalbetoDrCompany = Nothing

        '  get all records from the Company table
        Try
            '  prepare sql string
            Dim strSql As String = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"
            Dim alsWhere As New List(Of String)

            ' look for supplied parameters 
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' build sql query
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' Checked for every parameter before the command is built.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                Else
                    ' Every parameter becomes an equality test, so each must be named after a
                    ' Company column.
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            '  create sql string
            If alsWhere.Count > 0 Then
                ' With no parameters there is no WHERE, so the first row of the whole table is
                ' returned.
                strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            '  populate a table from the database
            Using scmSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' Same rule as in GetRecord: each SqlParameter object can be added to only one
                ' command's collection.
                scmSqlCommand.Parameters.AddRange(aspParams)

                Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scmSqlCommand)
                    '  create a data table object and populate it
                    Using dtTable As New clsRalbetoDbCompany.clsRalbetoDtCompany()
                        sdaSqlDataAdapter.Fill(dtTable)

                        '  get the record, if found
                        If dtTable.Rows.Count > 0 Then
                            ' If several rows match, only the first is returned, and without ORDER
                            ' BY that choice is not stable. With no parameters every row matches.
                            ' No match returns Nothing.
                            drRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            '  caused by Response.Redirect
            Throw

        Catch exError As Exception
            '  error - wrap in ApplicationException, throw it and hope that someone 
            '  upstairs catches it 
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataRow: Error retrieving data from table ""Company"": " & exError.Message, exError)

        End Try

        '  return value
        Return drRow
    End Function ' GetDataRow

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Get the first row from the Company table into a DataRow.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="stTransaction">SqlTransaction to enrol this select statement in (can be Nothing).</param>
    ''' <param name="aspParams">SQL clause detailing the WHERE CLAUSE.</param> 
    ''' <returns>DataRow from the Company table.</returns>
    ''' <remarks>
    ''' All String parameters will use a LIKE comparison, all other parameters will use an equality.
    ''' 
    ''' The returned DataRow contains a singe DataTable row "Company".
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                                    ) As clsRalbetoDbCompany.clsRalbetoDrCompany

        '  initialise return value to null 
        Dim drRow As clsRalbetoDbCompany.clsRalbetoDrCompany = Nothing

        '  get all records from the Company table
        Try
            '  prepare sql string
            Dim strSql As String = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"
            Dim alsWhere As New List(Of String)

            ' look for supplied parameters 
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' build sql query
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' One bad name rejects the call before the command is created.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ElseIf TypeOf spParam.Value Is String Then
                    ' Same LIKE rule as GetRecordLike; the caller puts "%" or "_" in the value
                    ' where a partial match is wanted.
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)

                Else
                    ' Nothing, DBNull and other non-String values use equality here, as in
                    ' GetRecordLike.
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            '  create sql string
            If alsWhere.Count > 0 Then
                ' With no parameters there is no WHERE, so the first row of the whole table is
                ' returned.
                strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            End If

            '  populate a table from the database
            Using scmSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' Same rule as in GetRecord: pass new parameter objects on each call.
                scmSqlCommand.Parameters.AddRange(aspParams)

                Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scmSqlCommand)
                    '  create a data table object and populate it
                    Using dtTable As New clsRalbetoDbCompany.clsRalbetoDtCompany()
                        sdaSqlDataAdapter.Fill(dtTable)

                        '  get the record, if found
                        If dtTable.Rows.Count > 0 Then
                            ' With LIKE conditions several rows can easily match; only the first
                            ' is kept, in no defined order. No match returns Nothing.
                            drRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            '  caused by Response.Redirect
            Throw

        Catch exError As Exception
            '  error - wrap in ApplicationException, throw it and hope that someone 
            '  upstairs catches it 
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataRow: Error retrieving data from table ""Company"": " & exError.Message, exError)

        End Try

        '  return value
        Return drRow
    End Function ' GetDataRowLike


    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Get Company table records into a DataRow.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="stTransaction">SqlTransaction to enrol this select statement in (can be Nothing).</param>
    ''' <param name="intCompanyID">Value for the CompanyID key used to retrieve the record.</param>
    ''' <returns>DataRow from the Company table.</returns>
    ''' <remarks>
    ''' The returned DataRow contains a singe DataTable row "Company".
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction, _
                                            ByVal intCompanyID As Integer _
                                            ) As clsRalbetoDbCompany.clsRalbetoDrCompany

        '  initialise return value to null 
        Dim drRow As clsRalbetoDbCompany.clsRalbetoDrCompany = Nothing

        '  get the matching record from the Company table
        Try
            '  prepare sql string
            Dim strSql As String
            strSql = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] WHERE [CompanyID] = @CompanyID"

            '  populate a table from the database
            Using scmSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                scmSqlCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

                Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scmSqlCommand)
                    '  create a data table object and populate it
                    Using dtTable As New clsRalbetoDbCompany.clsRalbetoDtCompany()
                        sdaSqlDataAdapter.Fill(dtTable)

                        '  get the record, if found
                        If dtTable.Rows.Count > 0 Then
                            ' If no company has this ID, the method returns Nothing rather than
                            ' throwing.
                            drRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            '  caused by Response.Redirect
            Throw

        Catch exError As Exception
            '  error - wrap in ApplicationException, throw it and hope that someone 
            '  upstairs catches it 
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataRow: Error retrieving data from table ""Company"": " & exError.Message, exError)

        End Try

        '  return value
        Return drRow
    End Function ' GetDataRow

#End Region

#Region " DataTable Retrieval "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Get the all rows from the Company table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="stTransaction">SqlTransaction to enrol this select statement in (can be Nothing).</param>
    ''' <returns>DataTable containing records from the Company table.</returns>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction _
                                            ) As clsRalbetoDbCompany.clsRalbetoDtCompany
        '  get all records from the Company table
        Try
            '  prepare sql string
            Dim strSql As String
            ' No WHERE is applied, so every company row is loaded and nothing filters on
            ' CompanyInactive.
            strSql = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            '  populate a data table from the database
            Using scmSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' The same connection rules as above apply: a closed connection is opened and
                ' closed again by Fill.
                Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scmSqlCommand)
                    '  create a data set object
                    Dim dtTable As New clsRalbetoDbCompany.clsRalbetoDtCompany()

                    '  populate the dataset
                    sdaSqlDataAdapter.Fill(dtTable)

                    '  return the populated dataset
                    Return dtTable
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            '  caused by Response.Redirect
            Throw

        Catch exError As Exception
            '  error - wrap in ApplicationException, throw it and hope that someone 
            '  upstairs catches it 
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & exError.Message, exError)

        End Try
    End Function ' GetDataTable

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Get all rows from the Company table.
    ''' </summary>
    ''' <param name="strOrderBy">SQL clause detailing the sort order.</param>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="stTransaction">SqlTransaction to enrol this select statement in (can be Nothing).</param>
    ''' <returns>DataTable containing records from the Company table.</returns>
    ''' <remarks>
    ''' The returned DataTable contains a singe DataTable "Company".
    ''' When the strOrderBy string is null or empty a non-ordered DataTable is returned.
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction _
                                                    ) As clsRalbetoDbCompany.clsRalbetoDtCompany
        '  get all records from the Company table
        Try
            '  prepare sql string
            Dim strSql As String
            strSql = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            '  append the sort order, if supplied
            If Not String.IsNullOrEmpty(strOrderBy) Then
                ' Same pattern as in GetDataSetSort; keep the two identical. Because \w excludes
                ' spaces, a bracketed name with a space in it, such as "[Company Name]", does not
                ' pass.
                If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    ' Caught and re-wrapped by the general catch below, so the query never runs
                    ' when the sort text fails the check.
                    Throw New ApplicationException("Invalid sort order: " & strOrderBy)
                End If
                ' Appended last. With no sort text, rows come back in whatever order SQL Server
                ' returns them.
                strSql &= " ORDER BY " & strOrderBy
            End If

            '  populate a data table from the database
            Using scmSqlCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' Fill opens and closes a closed connection and leaves an open one open.
                Using sdaSqlDataAdapter As New SqlClient.SqlDataAdapter(scmSqlCommand)
                    '  create a data set object
                    Dim dtTable As New clsRalbetoDbCompany.clsRalbetoDtCompany()

                    '  populate the dataset
                    sdaSqlDataAdapter.Fill(dtTable)

                    '  return the populated dataset
                    Return dtTable
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            '  caused by Response.Redirect
            Throw

        Catch exError As Exception
            '  error - wrap in ApplicationException, throw it and hope that someone 
            '  upstairs catches it 
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & exError.Message, exError)

        End Try
    End Function ' GetDataTable

#End Region

End Class ' clsRalbetoDbCompany
