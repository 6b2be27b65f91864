Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region " Methods "

    ''' <summary>
    ''' Returns the Company rows whose columns equal every given parameter. Each parameter's name
    ''' without its '@' picks the column to compare.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDSCompany
        ' Every step runs inside this one Try, from building the SQL to filling the dataset. The
        ' caller therefore gets either a filled dataset or an exception from one of the two
        ' catches below. A dataset that Fill only partly filled before failing is dropped and
        ' never returned.
        Try
            ' strSQL starts as the fixed SELECT list. It gains its WHERE text only after every
            ' parameter has passed the name check in the loop below, so a bad name stops the
            ' method before any connection is opened.
            Dim strSQL As String
            Dim objParam As SqlParameter
            ' aList holds one condition string per parameter, in the order the parameters were
            ' passed. That order only sets the order of the AND terms and does not change which
            ' rows match.
            Dim aList As New List(Of String)

            ' The same column list appears in every method of this class. A column added or
            ' removed in one must be changed in all of them, or the dataset will be filled
            ' differently depending on which method ran.
            strSQL = "SELECT " & _
                "[CompanyID], " & _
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

            ' A call with no arguments gives an empty array, so the loop is skipped. A Nothing
            ' element, or Nothing passed in place of the whole array, makes this loop throw a
            ' NullReferenceException, which reaches the caller wrapped like the other errors.
            For Each objParam In aspParams
                ' Without the leading '@' the name would be read as a column rather than a
                ' parameter, so the check is made before any SQL is sent. This exception is thrown
                ' inside the Try and is wrapped again by the catch below.
                If (Not objParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' The parameter name does double duty: with its '@' trimmed it becomes the column
                ' name, and untrimmed it is the placeholder. For example, "@SiteID" gives
                ' "[SiteID] = @SiteID". Each parameter must therefore be named after a Company
                ' column, or the server rejects the query and the error comes back wrapped.
                aList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next

            If (aList.Count > 0) Then
                ' With no parameters no WHERE is added and every Company row is returned. Two
                ' parameters give "WHERE [CompanyName] = @CompanyName AND [SiteID] = @SiteID", and
                ' a row must satisfy every condition.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Create Connection & Adaptors
            Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened before the command and adapter exist. Fill leaves a
                ' connection that was already open in that state, so the query runs on this
                ' connection. The Using block still disposes the connection when an exception
                ' skips the Close call below.
                objConnection.Open()
                ' The three Using blocks nest, so the adapter is disposed first, then the command,
                ' then the connection, the reverse of the order in which they were made.
                Using objSelectCommand As New SqlCommand(strSQL, objConnection)
                    ' The timeout is 15 seconds, half the SqlCommand default of 30. When it
                    ' expires a SqlException is raised, which the catch below wraps like any other
                    ' failure.
                    objSelectCommand.CommandTimeout = 15
                    ' The caller's SqlParameter objects themselves are added here. A parameter
                    ' still held by another command's collection, such as one passed to an earlier
                    ' call, makes AddRange throw, so each call needs new parameter objects. A
                    ' parameter whose Value is Nothing is not sent, and the server reports it as
                    ' not supplied.
                    objSelectCommand.Parameters.AddRange(aspParams)
                    ' The adapter is given only a SelectCommand, so in this method it reads rows
                    ' and nothing writes changes back through it.
                    Using objAdapter As New SqlDataAdapter(objSelectCommand)
                        ' Assigning to the function name sets the value the function returns. A
                        ' new dataset is made on each call, so rows from an earlier call never mix
                        ' with these. If Fill throws, the catch rethrows and this dataset is not
                        ' returned.
                        GetDataSet = New clsRalbetoDSCompany
                        ' Rows go into the dataset table named "Company", which Fill creates if it
                        ' is missing. Result columns are matched to that table's columns by name,
                        ' so the names in the SELECT list must stay as they are. When nothing
                        ' matches, the table is left empty and the dataset is still returned,
                        ' never Nothing.
                        objAdapter.Fill(GetDataSet, "Company")
                    End Using
                End Using
                ' Close runs only on the normal path. On an error, the End Using disposal closes
                ' the connection instead, so both paths end with the connection released.
                objConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not turned into an
            ' ApplicationException. This catch must stay above the general one, or the general one
            ' would take it first.
            Throw
        Catch ex As Exception
            ' Every other error, including the bad parameter name above, is wrapped with the table
            ' name, and the original exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Works like the exact-match GetDataSet, but the rows are sorted by strOrderBy, which is
    ''' placed after ORDER BY once the WHERE clause is built.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDSCompany

        ' Up to the WHERE clause this builds the same SQL as the exact-match GetDataSet. It then
        ' adds the sort check and the ORDER BY clause, and runs the query the same way.
        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT " & _
                "[CompanyID], " & _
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

            ' The parameters are checked and turned into conditions before the sort text is
            ' checked. When both a parameter name and strOrderBy are bad, the error passed back is
            ' therefore the one about the parameter name.
            For Each objParam In aspParams
                If (Not objParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' For example, "@CompanyCode" gives "[CompanyCode] = @CompanyCode". The
                ' placeholder keeps its '@' so that it matches the name of the SqlParameter added
                ' to the command below.
                aList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next

            ' With no parameters the query becomes "SELECT ... FROM [Company] ORDER BY ..." with
            ' no WHERE, so the whole table comes back sorted.
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' A SqlParameter carries a value, not a column name. The sort text therefore has to be
            ' placed in the SQL string itself, and it is tested against SortListOrBlankPattern
            ' first. When strOrderBy is Nothing, the pattern test is skipped altogether.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            ' ORDER BY is appended only after the WHERE text because SQL requires WHERE to come
            ' first; the other order would give a statement the server rejects. strOrderBy,
            ' Nothing included, is handed to OrderByTerm, and whatever that returns follows ORDER
            ' BY.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create Connection & Adaptors
            Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
                objConnection.Open()
                Using objSelectCommand As New SqlCommand(strSQL, objConnection)
                    objSelectCommand.CommandTimeout = 15
                    ' These are the same parameter objects whose names built the WHERE text above.
                    ' Every placeholder in the SQL therefore has a parameter with the same name,
                    ' and no other parameters are added.
                    objSelectCommand.Parameters.AddRange(aspParams)
                    Using objAdapter As New SqlDataAdapter(objSelectCommand)
                        GetDataSetSort = New clsRalbetoDSCompany
                        ' Fill adds rows to the Company table in the order the reader returns
                        ' them, so the table rows follow the ORDER BY.
                        objAdapter.Fill(GetDataSetSort, "Company")
                    End Using
                End Using
                objConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Works like the exact-match GetDataSet, except that string values are matched with LIKE and
    ''' all other values with "=".
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDSCompany
        ' The SQL layout, the name check, the connection handling and the error wrapping are the
        ' same as in GetDataSet. Only the operator chosen for each condition differs.
        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT " & _
                "[CompanyID], " & _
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

            ' Each parameter gets its operator from its own Value, so one call can mix LIKE and
            ' "=" conditions.
            For Each objParam In aspParams
                If (Not objParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Only String values are matched with LIKE, and the caller supplies any wildcards
                ' in the value. For example, "North%" matches every name starting with North;
                ' without a wildcard the test acts as equality. Values of any other type, DBNull
                ' included, are compared with "=", and "= NULL" matches no rows under the usual
                ' ANSI_NULLS setting.
                If (TypeOf objParam.Value Is String) Then
                    ' For example, "@CompanyName" with Value "North%" gives "[CompanyName] LIKE
                    ' @CompanyName". In SQL Server LIKE, '_' and '[' are pattern characters as
                    ' well as '%'. A value meant to match such characters literally must have them
                    ' escaped by the caller.
                    aList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    ' A Value of Nothing is not a String either and lands here. For example,
                    ' "@SiteID" with Value 3 gives "[SiteID] = @SiteID".
                    aList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next

            ' For example, "@CompanyName" = "A%" and "@SiteID" = 3 give "WHERE [CompanyName] LIKE
            ' @CompanyName AND [SiteID] = @SiteID". Only rows whose name starts with A and whose
            ' SiteID is 3 come back.
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Create Connection & Adaptors
            Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
                objConnection.Open()
                Using objSelectCommand As New SqlCommand(strSQL, objConnection)
                    objSelectCommand.CommandTimeout = 15
                    ' The choice between LIKE and "=" above looked only at each Value's .NET type.
                    ' The parameters themselves are added unchanged, with whatever type and size
                    ' the caller gave them.
                    objSelectCommand.Parameters.AddRange(aspParams)
                    Using objAdapter As New SqlDataAdapter(objSelectCommand)
                        GetDataSetLike = New clsRalbetoDSCompany
                        ' As in GetDataSet, a pattern that matches nothing leaves the Company
                        ' table empty, and the dataset is still returned.
                        objAdapter.Fill(GetDataSetLike, "Company")
                    End Using
                End Using
                objConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE matching of GetDataSetLike with the sorting of GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDSCompany
        ' The SQL is built in three stages in a fixed order. First comes the SELECT list, then the
        ' LIKE or "=" conditions as in GetDataSetLike, then the checked ORDER BY as in
        ' GetDataSetSort.
        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT " & _
                "[CompanyID], " & _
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

            ' This loop runs before the sort check further down, so a bad parameter name is
            ' reported ahead of a bad strOrderBy.
            For Each objParam In aspParams
                If (Not objParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' String values use LIKE with caller-supplied wildcards, and all other values use
                ' "=", the same as in GetDataSetLike.
                If (TypeOf objParam.Value Is String) Then
                    ' For example, "@CompanyName" with Value "%Farm%" gives "[CompanyName] LIKE
                    ' @CompanyName", which matches any name containing Farm anywhere.
                    aList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    ' Non-string values take this branch. For example, an Int32 for "@CountryID"
                    ' gives "[CountryID] = @CountryID".
                    aList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE, and the ORDER BY below then sorts the whole
            ' table.
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' The sort text goes into the SQL as it stands. The same column-list check is made
            ' here, and the ArgumentException reaches the caller wrapped by the catch below.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            ' This line comes after the conditions are joined, which keeps ORDER BY behind the
            ' WHERE text as the statement requires. strOrderBy reaches OrderByTerm even when it is
            ' Nothing.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create Connection & Adaptors
            Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
                objConnection.Open()
                Using objSelectCommand As New SqlCommand(strSQL, objConnection)
                    objSelectCommand.CommandTimeout = 15
                    objSelectCommand.Parameters.AddRange(aspParams)
                    Using objAdapter As New SqlDataAdapter(objSelectCommand)
                        GetDataSetLikeSort = New clsRalbetoDSCompany
                        ' The rows reach the Company table in the order the query sorted them.
                        objAdapter.Fill(GetDataSetLikeSort, "Company")
                    End Using
                End Using
                objConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Returns the rows with the given CompanyID. The dataset's Company table is empty if there is
    ''' none.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intCompanyID As System.Int32) As clsRalbetoDSCompany
        ' This overload builds a fixed statement with one placeholder, so there is no
        ' parameter-name check and no WHERE assembled at run time. An Int32 cannot be Nothing, so
        ' the DBNull and Nothing cases of the parameter overloads cannot arise here.
        Try
            Dim strSQL As String

            ' The placeholder "@CompanyID" at the end of this statement must match the name given
            ' to AddWithValue below, letter for letter. A mismatch leaves the server with an
            ' undeclared variable, and the call ends in the catch.
            strSQL = "SELECT " & _
                "[CompanyID], " & _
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
                "FROM [Company] " & _
                    "WHERE [CompanyID] = @CompanyID"

            'Create Connection & Adaptors
            Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
                objConnection.Open()
                Using objSelectCommand As New SqlCommand(strSQL, objConnection)
                    objSelectCommand.CommandTimeout = 15
                    ' An Int32 value passed to AddWithValue is sent as a SQL int.
                    objSelectCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                    Using objAdapter As New SqlDataAdapter(objSelectCommand)
                        GetDataSet = New clsRalbetoDSCompany
                        objAdapter.Fill(GetDataSet, "Company")
                    End Using
                End Using
                objConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Returns the rows for one CompanyID, sorted by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intCompanyID As System.Int32) As clsRalbetoDSCompany
        ' The statement is fixed apart from the sort text, so strOrderBy is the only input that
        ' can be rejected before the query runs.
        Try
            Dim strSQL As String

            ' This check runs before the SQL is built and makes the same column-list check as the
            ' parameter overloads. It is still inside the Try, so the caller sees an
            ' ApplicationException rather than the ArgumentException.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            ' The space after "@CompanyID " is needed. Without it the text would read
            ' "@CompanyIDORDER BY", which the server parses as a different, undeclared variable.
            ' OrderByTerm runs here while the string is built, after the sort check above.
            strSQL = "SELECT " & _
                "[CompanyID], " & _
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
                    "FROM [Company] " & _
                        "WHERE [CompanyID] = @CompanyID " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

            'Create Connection & Adaptors
            Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
                objConnection.Open()
                Using objSelectCommand As New SqlCommand(strSQL, objConnection)
                    objSelectCommand.CommandTimeout = 15
                    ' This name must match the "@CompanyID" placeholder in the statement above, or
                    ' the server reports the variable as undeclared.
                    objSelectCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                    Using objAdapter As New SqlDataAdapter(objSelectCommand)
                        GetDataSetSort = New clsRalbetoDSCompany
                        ' All rows here share one CompanyID, so the ORDER BY only decides the
                        ' order among rows with that ID.
                        objAdapter.Fill(GetDataSetSort, "Company")
                    End Using
                End Using
                objConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' This runs the same query as GetDataSet with an ID. Nothing limits the result to one row, so
    ''' every row with that CompanyID is returned.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal intCompanyID As System.Int32) As clsRalbetoDSCompany
        ' This runs the same statement and steps as the ID overload of GetDataSet. The visible
        ' difference is the GetRecord name in the wrapped error message.
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                "[CompanyID], " & _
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
                    "FROM [Company] " & _
                        "WHERE [CompanyID] = @CompanyID"

            'Create Connection & Adaptors
            Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
                objConnection.Open()
                Using objSelectCommand As New SqlCommand(strSQL, objConnection)
                    objSelectCommand.CommandTimeout = 15
                    objSelectCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                    Using objAdapter As New SqlDataAdapter(objSelectCommand)
                        GetRecord = New clsRalbetoDSCompany
                        ' When no row has this ID, the Company table is left empty and the dataset
                        ' is still returned rather than Nothing. A caller checks the row count to
                        ' find out whether the company exists.
                        objAdapter.Fill(GetRecord, "Company")
                    End Using
                End Using
                objConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetRecord, so a logged error shows that this lookup, not the
            ' GetDataSet one, failed.
            Throw New ApplicationException("clsRalbetoDbCompany.GetRecord: Error retrieving data from table ""Company"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' This runs the same exact-match query as the GetDataSet overload that takes parameters. There
    ''' is no TOP clause, so several rows can come back.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDSCompany
        ' Every matching row goes into the returned dataset, and picking one of them is left to
        ' the caller.
        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT " & _
                "[CompanyID], " & _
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

            ' The loop throws on the first parameter without a leading '@', so any parameters
            ' after it are never looked at.
            For Each objParam In aspParams
                If (Not objParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                aList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next

            ' Called with no parameters, this lookup returns every row of the table, since no
            ' WHERE is added.
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Create Connection & Adaptors
            Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
                objConnection.Open()
                Using objSelectCommand As New SqlCommand(strSQL, objConnection)
                    objSelectCommand.CommandTimeout = 15
                    ' As in GetDataSet, the parameter objects become part of this command's
                    ' collection, so each call needs new parameter objects.
                    objSelectCommand.Parameters.AddRange(aspParams)
                    Using objAdapter As New SqlDataAdapter(objSelectCommand)
                        GetRecord = New clsRalbetoDSCompany
                        ' Several matching rows all land in the Company table, and none is
                        ' dropped.
                        objAdapter.Fill(GetRecord, "Company")
                    End Using
                End Using
                objConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetRecord: Error retrieving data from table ""Company"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' This uses the same LIKE matching as GetDataSetLike. There is no TOP clause, so several rows
    ''' can come back.
    ''' </summary>
    Friend Overloads Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDSCompany
        ' The matching is the same as in GetDataSetLike. Errors from this method carry the
        ' GetRecord prefix in their message.
        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT " & _
                "[CompanyID], " & _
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

            ' As in the other loops, the name check comes first, so a name without '@' is rejected
            ' before its value's type is looked at.
            For Each objParam In aspParams
                If (Not objParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' String values use LIKE with caller-supplied wildcards, and all other values use
                ' "=".
                If (TypeOf objParam.Value Is String) Then
                    ' A wildcard pattern can match many rows. For example, "B%" on CompanyName
                    ' returns every company whose name starts with B, and all of them go into the
                    ' dataset.
                    aList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    ' Non-string values, DBNull and Nothing included, are compared with "=".
                    aList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE, and every Company row is returned.
            If (aList.Count > 0) Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Create Connection & Adaptors
            Using objConnection As New SqlConnection(Connection.RalbetoConnectionString)
                objConnection.Open()
                Using objSelectCommand As New SqlCommand(strSQL, objConnection)
                    objSelectCommand.CommandTimeout = 15
                    objSelectCommand.Parameters.AddRange(aspParams)
                    Using objAdapter As New SqlDataAdapter(objSelectCommand)
                        GetRecordLike = New clsRalbetoDSCompany
                        ' As with GetRecord, an empty table rather than Nothing signals that
                        ' nothing matched.
                        objAdapter.Fill(GetRecordLike, "Company")
                    End Using
                End Using
                objConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompany.GetRecord: Error retrieving data from table ""Company"": " & ex.Message, ex)

        End Try
    End Function

#End Region

End Class
