' Loads rows of the Company table from SQL Server into a caller-supplied DataSet, always into a
' DataTable named "Company" with the same column list. The overloads vary in three ways. The
' filter can be none, a single CompanyID, or a set of SqlParameters whose names also serve as
' column names. An ORDER BY from OrderByTerm may be appended. The method either opens its own
' connection from Connection.RalbetoConnectionString or uses one the caller supplies. Each
' overload wraps failures in an ApplicationException that keeps the original as InnerException,
' and rethrows ThreadAbortException unwrapped.
Imports System.Data.SqlClient
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsRalbetoDbCompany

    ''' <summary>Fills a DataSet with rows from the Company table, in the default database view.</summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' The SQL text is built before any connection is opened, so a badly named parameter fails
        ' without touching the database. dsDataSet is not changed until Fill runs.
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim astrParams As New List(Of String)()

            ' The same column list is written out in every overload of this file. Changing one
            ' copy changes the result schema of that overload only, so edits have to be repeated
            ' in each copy.
            strCommand = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            ' Each parameter's name is both the placeholder and, without its '@', the column it
            ' filters. For example, @CompanyName and @StateID give "[CompanyName] = @CompanyName
            ' AND [StateID] = @StateID". A name that is not a Company column only fails when SQL
            ' Server runs the query; the resulting SqlException is wrapped by the Catch below.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This exception is raised inside the Try, so the general Catch below catches
                    ' it and wraps it again. Callers see the "clsRalbetoDbCompany.Fill: Error
                    ' retrieving data" message with this text appended, and this exception as
                    ' InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, so "@CompanyName" yields the
                    ' column CompanyName.
                    astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters the ParamArray is an empty array, so the loop adds nothing and
            ' every Company row is returned. WHERE is added only when at least one condition
            ' exists, which keeps the SQL valid. The conditions are joined with AND, so a row must
            ' satisfy all of them.
            If astrParams.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(astrParams.ToArray(), " AND ")
            End If

            ' strOrderBy is appended verbatim after any WHERE clause, so it must be a complete
            ' ORDER BY list such as "[CompanyName], [CompanyID] DESC".
            strCommand = strCommand & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Each call opens its own connection from Connection.RalbetoConnectionString. Using
            ' disposes it even when Open or Fill throws, so a failed query does not leave the
            ' connection held.
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                ' A failed Open, for example an unreachable server, ends up in the general Catch
                ' and reaches the caller wrapped.
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strCommand, scConnection)
                    ' The timeout is in seconds. A query that runs longer raises a SqlException,
                    ' which the Catch below wraps.
                    scCommand.CommandTimeout = 15
                    ' The same SqlParameter objects that named the WHERE conditions are attached
                    ' here. Placeholders and values therefore match by construction, with no
                    ' second list to keep in step.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' If dsDataSet already holds a "Company" table, Fill adds the new rows to
                        ' it instead of replacing them. When that table has a primary key, rows
                        ' with a matching key are updated instead. Callers that want only this
                        ' query's rows must clear the table first.
                        sdaDataAdapter.Fill(dsDataSet, "Company")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            ' Throw without an argument keeps the original stack trace. A thread abort therefore
            ' reaches callers as ThreadAbortException instead of being wrapped by the general
            ' Catch. This Catch must stay above Catch ex As Exception, because the first matching
            ' Catch is the one that runs.
            Throw

        Catch ex As Exception
            ' Every overload uses the same "clsRalbetoDbCompany.Fill" prefix. The InnerException
            ' and its stack trace show which call and which SQL error actually failed.
            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataSet with rows from the Company table, in the default database view.</summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Filters like the parameterised FillSort above, except that string values are compared
        ' with LIKE. No ORDER BY is added, so row order is whatever SQL Server returns.
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim astrParams As New List(Of String)()

            strCommand = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, not on the parameter's
                    ' SqlDbType. No wildcards are added: "Ac%" matches names starting with Ac,
                    ' while "Acme" matches only Acme, so the caller must put % or _ in the value.
                    ' A Value of Nothing is not a String and gets '='.
                    If TypeOf spParam.Value Is String Then
                        ' With @CompanyName = "Ac%" and @StateID = 3, this branch gives
                        ' "[CompanyName] LIKE @CompanyName" and the Else branch gives "[StateID] =
                        ' @StateID".
                        astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If astrParams.Count > 0 Then
                ' From that example, the final clause is "WHERE [CompanyName] LIKE @CompanyName
                ' AND [StateID] = @StateID".
                strCommand = strCommand & " WHERE " & Join(astrParams.ToArray(), " AND ")
            End If

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                ' Each call gets its own connection, so calls of this overload do not share one
                ' connection.
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    ' These are the parameters whose runtime value types picked LIKE or '=' above.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' As in the other overloads, rows are added to any existing "Company"
                        ' table instead of replacing its contents.
                        sdaDataAdapter.Fill(dsDataSet, "Company")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message prefix is the same for every overload, so the calling overload can be
            ' told only from InnerException and the stack trace.
            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataSet with rows from the Company table, in the default database view.</summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Combines FillLike's choice between LIKE and '=' with a sort. The ORDER BY has to come
        ' after the WHERE clause, which is why it is appended only after the conditions are
        ' joined.
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim astrParams As New List(Of String)()

            strCommand = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        ' For string values, any wildcards must already be in the value, as in
                        ' FillLike.
                        astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If astrParams.Count > 0 Then
                ' With no parameters the SQL becomes "... FROM [Company] ORDER BY ...", which is
                ' still valid.
                strCommand = strCommand & " WHERE " & Join(astrParams.ToArray(), " AND ")
            End If

            ' This ORDER BY follows the WHERE clause. An empty strOrderBy leaves the rows
            ' unsorted.
            strCommand = strCommand & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                ' Opened only after the SQL text is complete, so a bad parameter name never opens
                ' a connection.
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' Rows arrive in ORDER BY order. If the target table already has rows, the
                        ' new rows are appended after them, so the table as a whole may not be
                        ' sorted.
                        sdaDataAdapter.Fill(dsDataSet, "Company")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>Fills a DataSet with rows from the Company table, in the default database view.</summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intCompanyID As Integer)
        ' Filters on CompanyID only. The WHERE clause is fixed in the SQL text and the ID is bound
        ' as a parameter, so no name check is needed.
        Try
            Dim strCommand As String

            ' If no row has the given ID, Fill adds no rows. No error is raised for a missing
            ' company.
            strCommand = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] WHERE [CompanyID] = @CompanyID"

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer argument. The name
                    ' "@CompanyID" must match the placeholder in the SQL text above.
                    scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' Rows are added to, or merged by primary key into, any existing "Company"
                        ' table in dsDataSet.
                        sdaDataAdapter.Fill(dsDataSet, "Company")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Open, timeout and SQL errors all arrive here with the same message prefix and the
            ' original exception kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataSet with rows from the Company table, in the default database view.</summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intCompanyID As Integer)
        Try
            Dim strCommand As String

            ' The text from OrderByTerm goes straight into the SQL after the fixed WHERE clause.
            ' Whatever it returns must therefore be valid ORDER BY syntax for Company columns, or
            ' Fill raises a SqlException that the Catch wraps.
            strCommand = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] WHERE [CompanyID] = @CompanyID ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Only the ID is bound as a parameter; the sort term is part of the SQL text
                    ' itself.
                    scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Company")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>Fills a DataSet with rows from the Company table, in the default database view.</summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' Runs on the caller's connection and never opens, closes or disposes it; the caller owns
        ' that connection. SqlDataAdapter.Fill opens a closed connection and closes it again
        ' afterwards, and leaves an open one open. The connection's state after the call therefore
        ' matches its state before.
        Try
            Dim strCommand As String

            ' There is no WHERE clause, so every Company row is loaded.
            strCommand = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            ' Only the command and adapter are disposed here. scConnection is still usable by the
            ' caller afterwards.
            Using scCommand As SqlCommand = New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ' If scConnection is Nothing, Fill has no connection to use and throws. The
                    ' general Catch wraps that like any other failure.
                    sdaDataAdapter.Fill(dsDataSet, "Company")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The caller's connection is left as it was, even when this exception is raised.
            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataSet with rows from the Company table, in the default database view.</summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' Every Company row sorted by strOrderBy, on the caller's connection.
        Try
            Dim strCommand As String

            ' No WHERE clause, so the whole table is loaded in the order that OrderByTerm's text
            ' gives.
            strCommand = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] ORDER BY " & OrderByTerm(strOrderBy)

            ' The command is bound to the caller's connection. As in the other caller-connection
            ' overloads, it is neither opened nor closed here.
            Using scCommand As SqlCommand = New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ' Appends to or merges into any existing "Company" table, as the other
                    ' overloads do.
                    sdaDataAdapter.Fill(dsDataSet, "Company")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>Fills a DataSet with rows from the Company table, in the default database view.</summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter)
        ' Equality-only filtering like the first FillSort, but with no ORDER BY and run on the
        ' caller's connection.
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim astrParams As New List(Of String)()

            strCommand = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            ' Each name is checked before the command is created. One bad name stops the whole
            ' call before anything is sent to the server.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Even string values are compared with '=' here, so a % in a value is matched
                    ' literally, not as a wildcard.
                    astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrParams.Count > 0 Then
                ' For example, @CompanyID = 5 and @GroupID = 2 give "WHERE [CompanyID] =
                ' @CompanyID AND [GroupID] = @GroupID".
                strCommand = strCommand & " WHERE " & Join(astrParams.ToArray(), " AND ")
            End If

            Using scCommand As SqlCommand = New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15
                ' The parameters are attached to a command on the caller's connection. Fill opens
                ' that connection only if it is closed, and then closes it again.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Company")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataSet with rows from the Company table, in the default database view.</summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter)
        ' Equality filtering plus a sort, run on the caller's connection. This is the
        ' caller-connection form of the first FillSort overload.
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim astrParams As New List(Of String)()

            strCommand = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            ' The same checks and condition building as the first FillSort: a name without '@'
            ' stops the call, and every other name becomes "[Name] = @Name".
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrParams.Count > 0 Then
                strCommand = strCommand & " WHERE " & Join(astrParams.ToArray(), " AND ")
            End If

            ' This ORDER BY follows the WHERE clause. An empty strOrderBy leaves the rows
            ' unsorted.
            strCommand = strCommand & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As SqlCommand = New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15
                ' Placeholder names in the WHERE text come from these same objects, so names and
                ' values always match.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ' Rows arrive sorted but are added after any rows the "Company" table already
                    ' holds.
                    sdaDataAdapter.Fill(dsDataSet, "Company")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fills a DataSet with rows from the Company table, in the default database view.</summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter)
        ' The caller-connection form of FillLike. String values use LIKE, others use '=', and no
        ' ORDER BY is added.
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim astrParams As New List(Of String)()

            strCommand = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' As in FillLike, the runtime type of Value picks LIKE or '='. The caller
                    ' supplies any wildcards in the value itself.
                    If TypeOf spParam.Value Is String Then
                        astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If astrParams.Count > 0 Then
                ' Mixed conditions are joined with AND, for example "[CompanyName] LIKE
                ' @CompanyName AND [StateID] = @StateID".
                strCommand = strCommand & " WHERE " & Join(astrParams.ToArray(), " AND ")
            End If

            ' The command uses the caller's connection, which is left open or closed as it was
            ' found.
            Using scCommand As SqlCommand = New SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Company")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Validation, SQL and connection failures all come out as this single wrapped
            ' exception type.
            Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & ex.Message, ex)
        End Try
    End Sub


End Class
