Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region "GET METHODS"

    ''' <summary>
    ''' Gets a table from the database, optionally based on a WHERE clause. No parameters are allowed in the WHERE
    ''' clause other than null checks, otherwise all strings are interpreted to be LIKE searches. Thus '=' comparisons
    ''' should be specified first and then the LIKE comparisons.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to order the table.</param>
    ''' <param name="scConnection">The SqlConnection to use to communicate with the database.</param>
    ''' <param name="aspParams">Optional parent list of variable length affecting what data is returned from the table.
    ''' Variable length list of image parameters, allows us to go @param1, value1, @param2, value2, etc.
    ''' The first character of the parameter name must be an @ and the parameter name must match the table fields to 
    ''' which you are applying the WHERE restrictions.</param>
    ''' <returns>A strongly typed clsRalbetoDtCompany table, possibly empty but never null.</returns>
    ''' <exception cref="ApplicationException">ApplicationException wraps SqlExceptions for display in the UI.</exception>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCompany
        ' Builds one SELECT over every Company column, adds a WHERE condition per parameter
        ' (String values use LIKE, all others '='), and sorts by the checked strOrderBy. The
        ' connection belongs to the caller, and each call returns a new table.
        Dim dtCompany As clsRalbetoDtCompany
        Dim strSQLSelect As String
        Dim aspParam As SqlParameter
        ' Holds one condition per parameter. If it stays empty, no WHERE is written and every row
        ' is returned.
        Dim listWhere As New List(Of String)

        Try
            ' strOrderBy is pasted into the SQL text, not sent as a parameter, so only column
            ' names, each with an optional ASC or DESC, are let through. "CompanyName DESC,
            ' [CompanyID]" passes, while anything with a quote, semicolon, dash or parenthesis is
            ' rejected. An empty string fails because the pattern needs at least one character,
            ' and Nothing makes Regex.IsMatch throw ArgumentNullException, which is also wrapped
            ' below.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' This is thrown inside the Try, so the general Catch wraps it again. The caller
                ' sees "clsRalbetoDbCompany.GetDataTable: Error retrieving data from table "Company":
                ' Invalid ORDER BY clause: ..." with this exception as InnerException.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The result columns are matched to the typed table by name. A column the typed table
            ' lacks is added as an extra untyped column by the adapter's default schema action.
            ' This column list is repeated in every method here, so a column added or renamed must
            ' be changed in each one to keep all overloads filling the same shape. The text ends
            ' at "[Company]" with no trailing space, so every clause appended later starts with a
            ' space.
            strSQLSelect = "SELECT [CompanyID], " & _
                "[SuburbID], " & _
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
                "[CompanyABN] " & _
                "FROM [Company]"
            ' Conditions follow the order of aspParams. Because they are all joined with AND, that
            ' order does not change which rows match. An empty ParamArray skips this loop
            ' entirely.
            For Each aspParam In aspParams
                ' The column name is taken from the parameter name, so a missing '@' would leave
                ' nothing to tell column and placeholder apart.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The choice between LIKE and '=' depends only on the runtime type of Value. No
                ' wildcards are added, so the caller puts % or _ into the value, and a string
                ' without them matches much like equality. Nothing and DBNull.Value are not
                ' String, so they produce an '=' condition.
                If TypeOf aspParam.Value Is String Then
                    ' Trim removes every '@' at either end, so @CompanyName with value "Green%"
                    ' becomes "[CompanyName] LIKE @CompanyName".
                    listWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    listWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' For example, @CompanyName = "Green%" and @CompanyInactive = False give " WHERE
            ' [CompanyName] LIKE @CompanyName AND [CompanyInactive] = @CompanyInactive". Two
            ' parameters with the same name make the query fail at the server.
            If listWhere.Count > 0 Then
                strSQLSelect = strSQLSelect & " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            ' ORDER BY must come after any WHERE clause, so it is appended last.
            strSQLSelect = strSQLSelect & " ORDER BY " & strOrderBy

            ' The Using blocks dispose the command and adapter only; the connection passed in is
            ' not closed or disposed here.
            Using scmdSelectCommand As New SqlCommand(strSQLSelect, scConnection)
                ' A query that runs longer than this raises a SqlException, which is wrapped below
                ' like any other error.
                scmdSelectCommand.CommandTimeout = 15 ' seconds, default due to laptop/netbook; seemingly connection timeout
                ' A SqlParameter can belong to only one parameter collection, and disposing the
                ' command does not release it, so callers must pass new SqlParameter objects on
                ' every call. Reusing one from an earlier call throws ArgumentException, which is
                ' wrapped below. Each parameter name must also match the placeholder written into
                ' the WHERE text.
                scmdSelectCommand.Parameters.AddRange(aspParams)
                Using sdaSelectAdapter As New SqlDataAdapter(scmdSelectCommand)
                    dtCompany = New clsRalbetoDtCompany
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open. The caller therefore keeps
                    ' ownership of the connection's state. A query that matches nothing leaves the
                    ' new table empty rather than throwing.
                    sdaSelectAdapter.Fill(dtCompany)
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException ' Do not wrap ThreadAbortException
            ' Throw without an argument keeps the original stack trace. This Catch must stay above
            ' the general one, because the first matching Catch wins and the general one would
            ' wrap the abort.
            Throw

        Catch Ex As Exception
            ' Every other failure, including the ORDER BY and '@' checks above, a null entry in
            ' aspParams and a command timeout, ends up here with the original exception kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & Ex.Message, Ex)

        End Try
        ' This is reached only when Fill succeeded, because every Catch rethrows, so the returned
        ' table is never Nothing.
        Return dtCompany

    End Function

    ''' <summary>
    ''' Gets a table from the database holding the company with the given ID.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use to communicate with the database.</param>
    ''' <param name="intCompanyID">Mandatory primary key of the company to retrieve.</param>
    ''' <returns>A strongly typed clsRalbetoDtCompany table, possibly empty but never null.</returns>
    ''' <exception cref="ApplicationException">ApplicationException wraps SqlExceptions for display in the UI.</exception>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal intCompanyID As Integer) As clsRalbetoDtCompany
        ' Returns the rows whose CompanyID equals intCompanyID. An unknown ID gives an empty
        ' table, not an exception.
        Dim dtCompany As clsRalbetoDtCompany
        Dim strSQLSelect As String

        Try
            ' There is no ORDER BY here, so if more than one row matched, SQL Server would return
            ' them in no guaranteed order.
            strSQLSelect = "SELECT [CompanyID], " & _
                "[SuburbID], " & _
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
                "[CompanyABN] " & _
                "FROM [Company]" & _
                " WHERE [CompanyID] = @CompanyID"

            Using scmdSelectCommand As New SqlCommand(strSQLSelect, scConnection)
                scmdSelectCommand.CommandTimeout = 15 ' seconds, default due to laptop/netbook; seemingly connection timeout
                ' AddWithValue with an Integer sends the value typed as Int. The name must match
                ' the @CompanyID placeholder in the text.
                scmdSelectCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaSelectAdapter As New SqlDataAdapter(scmdSelectCommand)
                    dtCompany = New clsRalbetoDtCompany
                    ' Fill has the same connection handling as the other overloads: a closed
                    ' connection is opened and closed again, and an open one stays open.
                    sdaSelectAdapter.Fill(dtCompany)
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException ' Do not wrap ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & Ex.Message, Ex)

        End Try
        Return dtCompany
    End Function

    ''' <summary>
    ''' Gets a table from the database holding the company with the given ID, ordered by the given clause.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to order the table.</param>
    ''' <param name="scConnection">The SqlConnection to use to communicate with the database.</param>
    ''' <param name="intCompanyID">Mandatory primary key of the company to retrieve.</param>
    ''' <returns>A strongly typed clsRalbetoDtCompany table, possibly empty but never null.</returns>
    ''' <exception cref="ApplicationException">ApplicationException wraps SqlExceptions for display in the UI.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal intCompanyID As Integer) As clsRalbetoDtCompany
        ' Same lookup as GetDataTable by ID, with the checked strOrderBy appended.
        Dim dtCompany As clsRalbetoDtCompany
        Dim strSQLSelect As String

        Try
            ' Same character check as in the other sorted overloads, because strOrderBy is
            ' concatenated into the SQL text.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The order of clauses is fixed by SQL: FROM, then WHERE, then ORDER BY. Each appended
            ' fragment begins with a space so it does not run into the previous one.
            strSQLSelect = "SELECT [CompanyID], " & _
                "[SuburbID], " & _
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
                "[CompanyABN] " & _
                "FROM [Company]" & _
                " WHERE [CompanyID] = @CompanyID" & _
                " ORDER BY " & strOrderBy

            Using scmdSelectCommand As New SqlCommand(strSQLSelect, scConnection)
                scmdSelectCommand.CommandTimeout = 15 ' seconds, default due to laptop/netbook; seemingly connection timeout
                scmdSelectCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaSelectAdapter As New SqlDataAdapter(scmdSelectCommand)
                    dtCompany = New clsRalbetoDtCompany
                    sdaSelectAdapter.Fill(dtCompany)
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException ' Do not wrap ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & Ex.Message, Ex)

        End Try
        Return dtCompany
    End Function

    ''' <summary>
    ''' Gets a DataSet from the database holding all rows of the Company table.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use to communicate with the database.</param>
    ''' <returns>A DataSet, possibly empty but never null.</returns>
    ''' <exception cref="ApplicationException">ApplicationException wraps SqlExceptions for display in the UI.</exception>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsCompany
        ' Returns every Company row in no guaranteed order. The whole table is loaded into memory
        ' in one call.
        Dim dsCompany As clsRalbetoDsCompany
        Dim strSQLSelect As String

        Try
            strSQLSelect = "SELECT [CompanyID], " & _
                "[SuburbID], " & _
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
                "[CompanyABN] " & _
                "FROM [Company]"

            Using scmdSelectCommand As New SqlCommand(strSQLSelect, scConnection)
                scmdSelectCommand.CommandTimeout = 15 ' seconds, default due to laptop/netbook; seemingly connection timeout
                Using sdaSelectAdapter As New SqlDataAdapter(scmdSelectCommand)
                    ' A new dataset is created for every call, so no rows from an earlier call can
                    ' carry over.
                    dsCompany = New clsRalbetoDsCompany
                    ' The table name "Company" routes the rows into the typed dataset's Company
                    ' table. Without it, Fill would create a separate table called "Table" and
                    ' leave the typed one empty.
                    sdaSelectAdapter.Fill(dsCompany, "Company")
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException ' Do not wrap ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & Ex.Message, Ex)

        End Try
        Return dsCompany
    End Function

    ''' <summary>
    ''' Gets a DataSet from the database holding all rows of the Company table, ordered by the given clause.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to order the table.</param>
    ''' <param name="scConnection">The SqlConnection to use to communicate with the database.</param>
    ''' <returns>A DataSet, possibly empty but never null.</returns>
    ''' <exception cref="ApplicationException">ApplicationException wraps SqlExceptions for display in the UI.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) As clsRalbetoDsCompany
        ' All rows, sorted by strOrderBy after the same character check as the other sorted
        ' overloads.
        Dim dsCompany As clsRalbetoDsCompany
        Dim strSQLSelect As String

        Try
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQLSelect = "SELECT [CompanyID], " & _
                "[SuburbID], " & _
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
                "[CompanyABN] " & _
                "FROM [Company]" & _
                " ORDER BY " & strOrderBy

            Using scmdSelectCommand As New SqlCommand(strSQLSelect, scConnection)
                scmdSelectCommand.CommandTimeout = 15 ' seconds, default due to laptop/netbook; seemingly connection timeout
                Using sdaSelectAdapter As New SqlDataAdapter(scmdSelectCommand)
                    dsCompany = New clsRalbetoDsCompany
                    ' The name "Company" is needed here for the same reason as in GetDataSet.
                    sdaSelectAdapter.Fill(dsCompany, "Company")
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException ' Do not wrap ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & Ex.Message, Ex)

        End Try
        Return dsCompany
    End Function

    ''' <summary>
    ''' Gets a DataSet from the database, based on the passed-in parameters. All parameters are applied as '='
    ''' comparisons joined with AND.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use to communicate with the database.</param>
    ''' <param name="aspParams">Parent list of parameters for the query. Variable length list of image parameters,
    ''' allows us to go @param1, value1, @param2, value2, etc. The first character of the parameter name must
    ''' be an @ and the parameter name must match the table fields to which you are applying the WHERE restrictions.</param>
    ''' <returns>A DataSet, possibly empty but never null.</returns>
    ''' <exception cref="ApplicationException">ApplicationException wraps SqlExceptions for display in the UI.</exception>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCompany
        ' Unlike GetDataSetLike, every parameter is compared with '=', so string values are
        ' matched exactly and % or _ in them is not treated as a wildcard.
        Dim dsCompany As clsRalbetoDsCompany
        Dim strSQLSelect As String
        Dim aspParam As SqlParameter
        Dim listWhere As New List(Of String)

        Try
            strSQLSelect = "SELECT [CompanyID], " & _
                "[SuburbID], " & _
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
                "[CompanyABN] " & _
                "FROM [Company]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' For example, @CompanyCode = "AB1" gives "[CompanyCode] = @CompanyCode".
                listWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If listWhere.Count > 0 Then
                strSQLSelect = strSQLSelect & " WHERE " & Join(listWhere.ToArray, " AND ")
            End If

            Using scmdSelectCommand As New SqlCommand(strSQLSelect, scConnection)
                scmdSelectCommand.CommandTimeout = 15 ' seconds, default due to laptop/netbook; seemingly connection timeout
                ' The parameters must be new objects that are not already held by another command,
                ' for the same reason as in GetDataTableLikeSort.
                scmdSelectCommand.Parameters.AddRange(aspParams)
                Using sdaSelectAdapter As New SqlDataAdapter(scmdSelectCommand)
                    dsCompany = New clsRalbetoDsCompany
                    sdaSelectAdapter.Fill(dsCompany, "Company")
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException ' Do not wrap ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & Ex.Message, Ex)

        End Try
        Return dsCompany
    End Function

    ''' <summary>
    ''' Gets a DataSet from the database, based on the passed-in parameters. All parameters are applied as '='
    ''' comparisons joined with AND.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to order the table.</param>
    ''' <param name="scConnection">The SqlConnection to use to communicate with the database.</param>
    ''' <param name="aspParams">Parent list of parameters for the query. Variable length list of image parameters,
    ''' allows us to go @param1, value1, @param2, value2, etc. The first character of the parameter name must
    ''' be an @ and the parameter name must match the table fields to which you are applying the WHERE restrictions.</param>
    ''' <returns>A DataSet, possibly empty but never null.</returns>
    ''' <exception cref="ApplicationException">ApplicationException wraps SqlExceptions for display in the UI.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCompany
        ' Combines the exact-match filtering of GetDataSet with the checked ORDER BY.
        Dim dsCompany As clsRalbetoDsCompany
        Dim strSQLSelect As String
        Dim aspParam As SqlParameter
        Dim listWhere As New List(Of String)

        Try
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQLSelect = "SELECT [CompanyID], " & _
                "[SuburbID], " & _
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
                "[CompanyABN] " & _
                "FROM [Company]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Strings are compared with '=' here too. Use GetDataSetLikeSort for pattern
                ' matches.
                listWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If listWhere.Count > 0 Then
                strSQLSelect = strSQLSelect & " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            ' This is appended after the WHERE clause, which is only present if at least one
            ' parameter was given.
            strSQLSelect = strSQLSelect & " ORDER BY " & strOrderBy

            Using scmdSelectCommand As New SqlCommand(strSQLSelect, scConnection)
                scmdSelectCommand.CommandTimeout = 15 ' seconds, default due to laptop/netbook; seemingly connection timeout
                scmdSelectCommand.Parameters.AddRange(aspParams)
                Using sdaSelectAdapter As New SqlDataAdapter(scmdSelectCommand)
                    dsCompany = New clsRalbetoDsCompany
                    sdaSelectAdapter.Fill(dsCompany, "Company")
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException ' Do not wrap ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & Ex.Message, Ex)

        End Try
        Return dsCompany
    End Function

    ''' <summary>
    ''' Gets a DataSet from the database, optionally based on a WHERE clause. String values are interpreted to be
    ''' LIKE searches, all other values are '=' comparisons.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use to communicate with the database.</param>
    ''' <param name="aspParams">Optional parent list of variable length affecting what data is returned from the table.
    ''' Variable length list of image parameters, allows us to go @param1, value1, @param2, value2, etc.
    ''' The first character of the parameter name must be an @ and the parameter name must match the table fields to 
    ''' which you are applying the WHERE restrictions.</param>
    ''' <returns>A DataSet, possibly empty but never null.</returns>
    ''' <exception cref="ApplicationException">ApplicationException wraps SqlExceptions for display in the UI.</exception>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCompany
        ' The same filtering rules as GetDataTableLikeSort, with no ORDER BY, and the result is a
        ' dataset rather than a table.
        Dim dsCompany As clsRalbetoDsCompany
        Dim strSQLSelect As String
        Dim aspParam As SqlParameter
        Dim listWhere As New List(Of String)

        Try
            strSQLSelect = "SELECT [CompanyID], " & _
                "[SuburbID], " & _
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
                "[CompanyABN] " & _
                "FROM [Company]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Only String values get LIKE. A number, a Boolean or DBNull.Value still produces
                ' an '=' condition.
                If TypeOf aspParam.Value Is String Then
                    listWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    listWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                strSQLSelect = strSQLSelect & " WHERE " & Join(listWhere.ToArray, " AND ")
            End If

            Using scmdSelectCommand As New SqlCommand(strSQLSelect, scConnection)
                scmdSelectCommand.CommandTimeout = 15 ' seconds, default due to laptop/netbook; seemingly connection timeout
                scmdSelectCommand.Parameters.AddRange(aspParams)
                Using sdaSelectAdapter As New SqlDataAdapter(scmdSelectCommand)
                    dsCompany = New clsRalbetoDsCompany
                    sdaSelectAdapter.Fill(dsCompany, "Company")
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException ' Do not wrap ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & Ex.Message, Ex)

        End Try
        Return dsCompany
    End Function

    ''' <summary>
    ''' Gets a DataSet from the database, optionally based on a WHERE clause. String values are interpreted to be
    ''' LIKE searches, all other values are '=' comparisons.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to order the table.</param>
    ''' <param name="scConnection">The SqlConnection to use to communicate with the database.</param>
    ''' <param name="aspParams">Optional parent list of variable length affecting what data is returned from the table.
    ''' Variable length list of image parameters, allows us to go @param1, value1, @param2, value2, etc.
    ''' The first character of the parameter name must be an @ and the parameter name must match the table fields to 
    ''' which you are applying the WHERE restrictions.</param>
    ''' <returns>A DataSet, possibly empty but never null.</returns>
    ''' <exception cref="ApplicationException">ApplicationException wraps SqlExceptions for display in the UI.</exception>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCompany
        ' Pattern filtering as in GetDataSetLike, plus the checked ORDER BY.
        Dim dsCompany As clsRalbetoDsCompany
        Dim strSQLSelect As String
        Dim aspParam As SqlParameter
        Dim listWhere As New List(Of String)

        Try
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQLSelect = "SELECT [CompanyID], " & _
                "[SuburbID], " & _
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
                "[CompanyABN] " & _
                "FROM [Company]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    listWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    listWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                strSQLSelect = strSQLSelect & " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            ' strOrderBy has already passed the character check at the top, before any SQL was
            ' built.
            strSQLSelect = strSQLSelect & " ORDER BY " & strOrderBy

            Using scmdSelectCommand As New SqlCommand(strSQLSelect, scConnection)
                scmdSelectCommand.CommandTimeout = 15 ' seconds, default due to laptop/netbook; seemingly connection timeout
                scmdSelectCommand.Parameters.AddRange(aspParams)
                Using sdaSelectAdapter As New SqlDataAdapter(scmdSelectCommand)
                    dsCompany = New clsRalbetoDsCompany
                    sdaSelectAdapter.Fill(dsCompany, "Company")
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException ' Do not wrap ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & Ex.Message, Ex)

        End Try
        Return dsCompany
    End Function

    ''' <summary>
    ''' Gets a DataSet from the database holding the company with the given ID.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use to communicate with the database.</param>
    ''' <param name="intCompanyID">Mandatory primary key of the company to retrieve.</param>
    ''' <returns>A DataSet, possibly empty but never null.</returns>
    ''' <exception cref="ApplicationException">ApplicationException wraps SqlExceptions for display in the UI.</exception>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intCompanyID As Integer) As clsRalbetoDsCompany
        ' Returns the rows whose CompanyID equals intCompanyID. An unknown ID leaves the Company
        ' table of the dataset empty.
        Dim dsCompany As clsRalbetoDsCompany
        Dim strSQLSelect As String

        Try
            strSQLSelect = "SELECT [CompanyID], " & _
                "[SuburbID], " & _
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
                "[CompanyABN] " & _
                "FROM [Company]" & _
                " WHERE [CompanyID] = @CompanyID"

            Using scmdSelectCommand As New SqlCommand(strSQLSelect, scConnection)
                scmdSelectCommand.CommandTimeout = 15 ' seconds, default due to laptop/netbook; seemingly connection timeout
                ' The value is sent as an Int parameter rather than pasted into the text.
                scmdSelectCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaSelectAdapter As New SqlDataAdapter(scmdSelectCommand)
                    dsCompany = New clsRalbetoDsCompany
                    ' "Company" must match the typed dataset's table name, or the rows land in a
                    ' new table called "Table".
                    sdaSelectAdapter.Fill(dsCompany, "Company")
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException ' Do not wrap ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & Ex.Message, Ex)

        End Try
        Return dsCompany
    End Function

#End Region ' GET METHODS

End Class
