' Reads rows of the Company table into datasets, and every method selects the same fixed list of
' columns. The functions that take a connection and transaction run on the caller's connection and
' return a new clsRalbetoDsCompany. The Fill subs open their own connection from
' modGlobals.Connection.RalbetoConnectionString and load rows into a dataset the caller supplies.
' Filtered variants turn each SqlParameter into a WHERE term named after the parameter and join
' the terms with AND. The Like variants compare String values with LIKE, and the Sort variants
' append an ORDER BY built by OrderByTerm. Failures other than ThreadAbortException come back
' wrapped in ApplicationException, with the original kept as the inner exception.
Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region "Public Methods"

    ''' <summary>
    ''' Returns a new clsRalbetoDsCompany holding the Company rows that equal every parameter, in
    ''' the order given by OrderByTerm(strOrderBy). The command is bound to stTransaction, which
    ''' must belong to scConnection. If the connection already has an open local transaction,
    ''' passing Nothing makes SqlCommand refuse to run.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompany

        ' The parameter-name check sits inside this Try, so a bad name surfaces as an
        ' ApplicationException whose message is the method prefix followed by the inner "Parameter
        ' name missing" text.
        Try
            'Add the where clauses
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            ' The columns are listed explicitly, so the filled table gets exactly these columns in
            ' this order even if the table later gains columns.
            strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"
            ' Each parameter name doubles as a column name. With an empty ParamArray the loop adds
            ' nothing, no WHERE is written and every row of the table is read.
            For Each aspParam In aspParams
                ' A name without '@' is rejected before any SQL is sent, because the placeholder
                ' written into the text is the parameter name itself and must match a real
                ' parameter.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Trim strips every leading and trailing '@', so "@StateID" yields the term
                    ' "[StateID] = @StateID". The square brackets let column names that are
                    ' reserved words still work as identifiers.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Two parameters @StateID and @GroupID give " WHERE [StateID] = @StateID AND [GroupID]
            ' = @GroupID", so a row must match all of them to be returned.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' strOrderBy is appended as written after the WHERE clause, so it must be a valid
            ' ORDER BY list for this table, such as "[CompanyName], [CompanyID]".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Passing stTransaction makes the read part of the caller's transaction, so it sees
            ' that transaction's own uncommitted changes. The connection is not opened here. When
            ' it is closed and no transaction is given, SqlDataAdapter.Fill opens it and closes it
            ' again.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is 15 seconds, half the SqlCommand default of 30. A slower query
                ' raises a timeout SqlException, which the Catch below wraps.
                scmCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command. ADO.NET lets a
                ' parameter belong to only one collection, so callers must build fresh parameters
                ' for each call instead of reusing them.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Assigning to the function name sets the return value. If Fill throws,
                    ' control goes to the Catch and no dataset is returned.
                    GetDataSetSort = New clsRalbetoDsCompany
                    ' Fill adds one row per result row to the table named Company and creates that
                    ' table if it is absent. An empty result leaves an empty table, not Nothing.
                    sdaDataAdapter.Fill(GetDataSetSort, "Company")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException

            ' ThreadAbortException is rethrown unchanged so it is not hidden inside an
            ' ApplicationException.
            Throw

        Catch e As Exception

            ' Every other failure is wrapped with this fixed prefix plus the original message, and
            ' the original exception is kept as InnerException for callers that need the
            ' SqlException details.
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & e.Message, e)

        End Try

    End Function

    ''' <summary>
    ''' Filters like GetRecord's parameter overload, except that a parameter whose Value is a String
    ''' is matched with LIKE. There is no ORDER BY, so row order is left to the server.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompany

        ' A missing '@' thrown in the loop below is caught by this Try and rethrown with the
        ' GetDataSet prefix.
        Try
            'Add the where clauses
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"
            ' An empty ParamArray leaves the query unfiltered and returns the whole table.
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' The choice rests on the runtime type of Value. A String gets LIKE. Numbers,
                    ' dates, booleans, Nothing and DBNull.Value all get '='.
                    If TypeOf aspParam.Value Is String Then
                        ' The value acts as a pattern. 'Ac%' matches Acme and Acorn, while a plain
                        ' 'Acme' matches only Acme. Any '%', '_' or '[' inside the value also acts
                        ' as a wildcard.
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        ' Non-string values keep exact equality, so @StateID = 3 becomes
                        ' "[StateID] = @StateID".
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            ' For example, @CompanyName = 'Ac%' and @StateID = 3 give " WHERE [CompanyName] LIKE
            ' @CompanyName AND [StateID] = @StateID".
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' The command joins the caller's transaction, as in GetDataSetSort, and stTransaction
            ' must belong to scConnection.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' The same parameter objects that named the columns now supply the values, so each
                ' placeholder in the text has a matching parameter.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetLike = New clsRalbetoDsCompany
                    ' Rows land in the table named Company of the new dataset. When nothing
                    ' matches, that table is empty.
                    sdaDataAdapter.Fill(GetDataSetLike, "Company")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch e As Exception

            ' The original exception is kept as InnerException, and its message is appended after
            ' the fixed prefix.
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & e.Message, e)

        End Try

    End Function

    ''' <summary>
    ''' Combines GetDataSetLike's LIKE-or-equality filter with the ORDER BY of GetDataSetSort. The
    ''' sort text is the only part of the SQL not passed as a parameter.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompany

        Try
            'Add the where clauses
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' String values become patterns and all other values are compared for
                    ' equality, as in GetDataSetLike.
                    If TypeOf aspParam.Value Is String Then
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            ' With no parameters the statement is the full column list followed directly by "
            ' ORDER BY" and the sort term.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' The sort text goes last because SQL requires ORDER BY after WHERE.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The same 15-second limit applies, and ordering can make a large scan slower than
                ' the unsorted variants.
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetLikeSort = New clsRalbetoDsCompany
                    ' The dataset is created fresh, so rows come back in the order the query
                    ' produced them.
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "Company")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch e As Exception

            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & e.Message, e)

        End Try

    End Function

    ''' <summary>
    ''' Fetches the row whose CompanyID equals intCompanyID. The Company table holds zero rows when
    ''' no company has that ID. It builds the same SQL as the Integer overload of GetRecord.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCompanyID As Integer) As clsRalbetoDsCompany

        Try
            Dim strSQL As String

            strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] WHERE [CompanyID] = @CompanyID"

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument. This method creates
                ' its own parameter, so the one-collection rule for caller parameters does not
                ' arise here.
                scmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSet = New clsRalbetoDsCompany
                    ' The caller reads the row from the Company table of the returned dataset and
                    ' should check its row count before indexing row 0.
                    sdaDataAdapter.Fill(GetDataSet, "Company")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch e As Exception

            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & e.Message, e)

        End Try

    End Function

    ''' <summary>
    ''' Same query and result as GetDataSet. Only the method name in the wrapped error message
    ''' differs.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCompanyID As Integer) As clsRalbetoDsCompany

        Try
            Dim strSQL As String

            strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] WHERE [CompanyID] = @CompanyID"

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' The ID is sent as a parameter and never concatenated into the SQL text.
                scmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecord = New clsRalbetoDsCompany
                    sdaDataAdapter.Fill(GetRecord, "Company")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch e As Exception

            Throw New ApplicationException("clsRalbetoDbCompany.GetRecord: Error retrieving data from table ""Company"": " & e.Message, e)

        End Try

    End Function

    ''' <summary>
    ''' Equality-only filtering, like GetDataSetSort without the sort. Despite the name, every
    ''' matching row is returned, not just one.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompany

        Try
            'Add the where clauses
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"
            ' Each parameter becomes a "[Column] = @Column" term. A name without '@' stops the
            ' call before the query runs.
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' With no parameters the query is unfiltered, and the "record" result holds the whole
            ' table.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' Callers must pass parameters not already attached to another command.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecord = New clsRalbetoDsCompany
                    sdaDataAdapter.Fill(GetRecord, "Company")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch e As Exception

            Throw New ApplicationException("clsRalbetoDbCompany.GetRecord: Error retrieving data from table ""Company"": " & e.Message, e)

        End Try

    End Function

    ''' <summary>
    ''' Builds the same SQL as GetDataSetLike but reports errors under the GetRecord prefix. Several
    ''' rows come back when a pattern matches more than one company.
    ''' </summary>
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompany

        Try
            'Add the where clauses
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Only a String Value takes the LIKE branch, so a pattern passed as another
                    ' type is compared with '='.
                    If TypeOf aspParam.Value Is String Then
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                    Else
                        lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next
            ' Terms are ANDed, so each added pattern narrows the result.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecordLike = New clsRalbetoDsCompany
                    sdaDataAdapter.Fill(GetRecordLike, "Company")
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch e As Exception

            ' The message prefix names GetRecord, so a log entry from this method reads the same
            ' as one from either GetRecord overload.
            Throw New ApplicationException("clsRalbetoDbCompany.GetRecord: Error retrieving data from table ""Company"": " & e.Message, e)

        End Try

    End Function

    ''' <summary>
    ''' Fills the caller's dataset using its own connection from
    ''' modGlobals.Connection.RalbetoConnectionString, so it runs outside any caller transaction. Rows
    ''' go into the table named "Company". If that table already exists, the rows are added to it,
    ''' and without a primary key a second call duplicates them.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Dim strSQL As String

            strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            ' The connection lives only for this call, and the Using disposes it even when Open or
            ' Fill throws.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection is opened explicitly, so a failure to reach the server surfaces
                ' here and is wrapped with the Fill prefix.
                scConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 15
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' dsDataSet can be any DataSet, typed or not. The Company table is created
                        ' from the result's columns if it does not already exist.
                        sdaDataAdapter.Fill(dsDataSet, "Company")
                    End Using
                End Using
                ' End Using would also close the connection. If an exception occurs, this line is
                ' skipped and disposal still closes it.
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch e As Exception

            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & e.Message, e)

        End Try

    End Sub

    ''' <summary>
    ''' Loads every Company row, unfiltered, into dsDataSet in the order given by
    ''' OrderByTerm(strOrderBy), on its own connection as Fill does. The rows are appended to any
    ''' existing Company table, so the order holds only among the rows added by this call.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try
            Dim strSQL As String

            ' There is no WHERE clause, so ORDER BY follows FROM [Company] directly.
            strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The command runs outside any caller transaction, because this connection is new
                ' and no transaction is set on it.
                scConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 15
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' Rows are appended in the order the query returns them. Existing rows
                        ' keep their positions ahead of them.
                        sdaDataAdapter.Fill(dsDataSet, "Company")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch e As Exception

            ' The prefix is the same as the one-argument Fill, so a caller cannot tell from the
            ' message which of the two subs failed.
            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & e.Message, e)

        End Try

    End Sub

    ''' <summary>
    ''' Applies the equality filter of GetRecord's parameter overload on a private connection and
    ''' appends the rows to the caller's dataset. With no parameters it reads the same rows as the
    ''' one-argument Fill.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            'Add the where clauses
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"
            For Each aspParam In aspParams
                ' The check runs before the connection opens, so a bad name costs no round trip to
                ' the server.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Matching is exact for every type here, strings included. Use GetDataSetLike for
            ' patterns.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 15
                    ' The parameters join a command on a new connection with no transaction, so
                    ' this read is not part of any caller transaction. Fresh parameter objects are
                    ' still needed on each call.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' Repeated calls with different filters accumulate rows in one Company
                        ' table. Without a primary key, overlapping filters duplicate rows.
                        sdaDataAdapter.Fill(dsDataSet, "Company")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch e As Exception

            ' The original exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & e.Message, e)

        End Try

    End Sub

#End Region

End Class
