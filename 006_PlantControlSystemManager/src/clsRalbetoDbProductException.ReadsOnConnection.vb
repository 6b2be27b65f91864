Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbProductException


#Region "SELECT Functions"


#Region "DataRow Functions"

    ''' <summary>
    ''' Retrieve a single entry from the "ProductException" table and return it in a "clsRalbetoDrProductException" object.
    ''' </summary>
    ''' <param name="scConnection">The SQL Connection</param>
    ''' <param name="intProductID">ProductException.ProductID</param>
    ''' <param name="intCompanyID">ProductException.CompanyID</param>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDrProductException
        ' Data access for the ProductException table. Every query selects the same seven
        ' columns in the same order, and the typed table and dataset rely on those column
        ' names.
        Dim drReturn As clsRalbetoDrProductException = Nothing

        Try
            Dim strSql As String = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException] " & _
                 "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds. A query running longer than 15 seconds raises a
                ' SqlException, which the general handler wraps.
                cmdSelect.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument, so the key
                ' travels as a typed parameter value, not as SQL text.
                cmdSelect.Parameters.AddWithValue("@ProductID", intProductID)
                cmdSelect.Parameters.AddWithValue("@CompanyID", intCompanyID)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtTable As New clsRalbetoDtProductException
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. An already open connection is left open, so the caller
                        ' owns its lifetime.
                        daAdapter.Fill(dtTable)

                        ' The filter uses both key columns. If more than one row ever matched,
                        ' only the first would be returned.
                        If dtTable.Rows.Count > 0 Then
                            ' The row is taken from the strongly typed table, so it converts
                            ' to the typed row class.
                            drReturn = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            ' The exception is rethrown unchanged so a thread abort is not wrapped in
            ' ApplicationException. This handler must stay ahead of the general one below, or
            ' the general one would catch the abort first.
            Throw
        Catch ex As Exception
            ' Every failure reaches callers as ApplicationException with the original
            ' exception kept as InnerException. That includes connection and timeout errors
            ' from SqlClient.
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataRow: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return drReturn
    End Function

#End Region

#Region "DataTable Functions"

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDtProductException" object.
    ''' </summary>
    ''' <param name="scConnection">The SQL Connection</param>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtProductException
        ' With no filter the result holds every row. It is an empty table, never Nothing, when
        ' the table has no rows.
        Dim dtReturn As clsRalbetoDtProductException

        Try
            Dim strSql As String = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException]"

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtProductException
                    ' Columns are matched to the typed table by name.
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDtProductException" object.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY SQL string</param>
    ''' <param name="scConnection">The SQL Connection</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtProductException
        ' strOrderBy is placed in the SQL text as given once CheckOrderBy accepts it. Only
        ' names and ASC/DESC pass, for example "CompanyID, ProductID DESC".
        Dim dtReturn As clsRalbetoDtProductException

        Try
            ' CheckOrderBy runs while the string is built inside the Try. A rejected sort
            ' therefore throws before any command exists, and the caller sees it wrapped in
            ' ApplicationException.
            Dim strSql As String = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException] " & _
                 "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtProductException
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDtProductException" object.
    ''' The Where clause can be customised via the passed "aspParams"
    ''' </summary>
    ''' <param name="scConnection">The SQL Connection</param>
    ''' <param name="aspParams">A comma delimited list of "SqlParameter"s</param>
    ''' <remarks>
    ''' Parameters are joined by AND clauses, eg. "WHERE Param1 = x AND Param2 = y"
    ''' </remarks>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductException
        ' Each parameter becomes one equality test on the column of the same name, and the
        ' tests are joined with AND. For example, @CompanyID = 7 and @ExceptionActive = True
        ' give "WHERE [CompanyID] = @CompanyID AND [ExceptionActive] = @ExceptionActive".
        Dim dtReturn As clsRalbetoDtProductException

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New Generic.List(Of String)

            ' Build the SQL
            strSql = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException]"

            ' Add the "Where" parameters
            For Each spParam In aspParams
                ' The name serves both as the SQL placeholder and, with '@' stripped, as the
                ' column name. A Nothing element fails here with NullReferenceException, which
                ' is wrapped like any other error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes every '@' at either end, so "@CompanyID" yields "[CompanyID] =
                ' @CompanyID". A value of DBNull.Value never matches, because '=' against NULL
                ' is not true under the default ANSI_NULLS setting.
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add the "Where" parameters to the SQL
            If aList.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The same array that built the WHERE text supplies the values, so names and
                ' placeholders always match. A SqlParameter can belong to only one parameter
                ' collection. Pass objects that have not already been added to another
                ' command.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtProductException
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDtProductException" object.
    ''' The Where clause can be customised via the passed "aspParams"
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY SQL string</param>
    ''' <param name="scConnection">The SQL Connection</param>
    ''' <param name="aspParams">A comma delimited list of "SqlParameter"s</param>
    ''' <remarks>
    ''' Parameters are joined by AND clauses, eg. "WHERE Param1 = x AND Param2 = y"
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductException
        ' This is equality filtering as in GetDataTable with parameters, plus a validated
        ' sort. Nothing or an empty sort string throws instead of leaving the rows unsorted.
        Dim dtReturn As clsRalbetoDtProductException

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New Generic.List(Of String)

            ' Build the SQL
            strSql = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException]"

            ' Add the "Where" parameters
            For Each spParam In aspParams
                ' Names without the leading '@' are rejected before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add the "Where" parameters to the SQL
            If aList.Count > 0 Then
                ' ORDER BY must come after WHERE, so the sort is appended only once the filter
                ' is in place.
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Parameter objects must not already belong to another command's collection.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtProductException
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDtProductException" object.
    ''' The Where clause can contain LIKE or = values and can be customised via the passed "aspParams"
    ''' </summary>
    ''' <param name="scConnection">The SQL Connection</param>
    ''' <param name="aspParams">A comma delimited list of "SqlParameter"s</param>
    ''' <remarks>
    ''' Parameters are joined by AND clauses, eg. "WHERE Param1 LIKE x AND Param2 = y"
    ''' </remarks>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductException
        ' String parameters become LIKE tests and all other values become equality tests,
        ' joined with AND.
        Dim dtReturn As clsRalbetoDtProductException

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New Generic.List(Of String)

            ' Build the SQL
            strSql = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException]"

            ' Add the "Where" parameters
            For Each spParam In aspParams
                ' A missing '@' is rejected because the name also supplies the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values become LIKE tests, and the value itself is the pattern.
                ' Callers therefore add the wildcards: "ABC%" matches values starting with
                ' ABC. In SQL Server '%', '_' and '[' inside the value act as pattern
                ' characters. A string with none of them matches whole values only. Values of
                ' any other type, DBNull included, get an '=' test.
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the "Where" parameters to the SQL
            If aList.Count > 0 Then
                ' With no parameters there is no WHERE clause and every row is returned.
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Each SqlParameter can belong to only one parameter collection, so pass fresh
                ' objects.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtProductException
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDtProductException" object.
    ''' The Where clause can contain LIKE or = values and can be customised via the passed "aspParams"
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY SQL string</param>
    ''' <param name="scConnection">The SQL Connection</param>
    ''' <param name="aspParams">A comma delimited list of "SqlParameter"s</param>
    ''' <remarks>
    ''' Parameters are joined by AND clauses, eg. "WHERE Param1 LIKE x AND Param2 = y"
    ''' </remarks>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductException
        ' This combines LIKE filtering for strings with a validated sort, and a bad sort
        ' string throws before the query runs.
        Dim dtReturn As clsRalbetoDtProductException

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New Generic.List(Of String)

            ' Build the SQL
            strSql = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException]"

            ' Add the "Where" parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values become LIKE tests with the value as the pattern, so '%', '_'
                ' and '[' in it act as wildcards. All other value types, DBNull included, are
                ' compared with '='.
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the "Where" parameters to the SQL
            If aList.Count > 0 Then
                ' The WHERE clause must be in place before ORDER BY is appended.
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtProductException
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieve a single entry from the "ProductException" table and return it in a "clsRalbetoDtProductException" object.
    ''' </summary>
    ''' <param name="scConnection">The SQL Connection</param>
    ''' <param name="intProductID">ProductException.ProductID</param>
    ''' <param name="intCompanyID">ProductException.CompanyID</param>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDtProductException
        ' This uses the same key filter as GetDataRow but returns the typed table. The table
        ' is empty rather than Nothing when the pair is absent.
        Dim dtReturn As clsRalbetoDtProductException

        Try
            Dim strSql As String = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException] " & _
                 "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Both keys are sent as Int parameters.
                cmdSelect.Parameters.AddWithValue("@ProductID", intProductID)
                cmdSelect.Parameters.AddWithValue("@CompanyID", intCompanyID)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtProductException
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Retrieve a single entry from the "ProductException" table and return it in a "clsRalbetoDtProductException" object.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY SQL string</param>
    ''' <param name="scConnection">The SQL Connection</param>
    ''' <param name="intProductID">ProductException.ProductID</param>
    ''' <param name="intCompanyID">ProductException.CompanyID</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDtProductException
        Dim dtReturn As clsRalbetoDtProductException

        Try
            ' With both keys fixed, the sort orders only rows sharing that pair. The sort
            ' string is still required and validated, so Nothing or an empty string throws.
            Dim strSql As String = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException] " & _
                 "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID " & _
                 "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@ProductID", intProductID)
                cmdSelect.Parameters.AddWithValue("@CompanyID", intCompanyID)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtProductException
                    daAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dtReturn
    End Function

#End Region

#Region "DataSet Functions"

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDsProductException" object.
    ''' </summary>
    ''' <param name="scConnection">The SQL Connection</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsProductException
        ' This returns a new typed DataSet whose ProductException table holds every row. The
        ' DataSet is never Nothing on success.
        Dim dsReturn As clsRalbetoDsProductException

        Try
            Dim strSql As String = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException]"

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsProductException
                    ' The name must match the typed DataSet's table so Fill loads rows into
                    ' that table. Under any other name Fill would create a separate untyped
                    ' table and leave the typed one empty.
                    daAdapter.Fill(dsReturn, "ProductException")
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDsProductException" object.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY SQL string</param>
    ''' <param name="scConnection">The SQL Connection</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsProductException
        Dim dsReturn As clsRalbetoDsProductException

        Try
            ' The sort string is checked while the SQL is built, so an invalid one fails
            ' before the command runs.
            Dim strSql As String = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException] " & _
                 "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsProductException
                    ' This uses the typed table's name so the rows land in it rather than in a
                    ' new table.
                    daAdapter.Fill(dsReturn, "ProductException")
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDsProductException" object.
    ''' The Where clause can be customised via the passed "aspParams"
    ''' </summary>
    ''' <param name="scConnection">The SQL Connection</param>
    ''' <param name="aspParams">A comma delimited list of "SqlParameter"s</param>
    ''' <remarks>
    ''' Parameters are joined by AND clauses, eg. "WHERE Param1 = x AND Param2 = y"
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductException
        ' Each parameter becomes an equality test on the column of the same name, joined with
        ' AND. An empty list returns every row.
        Dim dsReturn As clsRalbetoDsProductException

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New Generic.List(Of String)

            ' Build the SQL
            strSql = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException]"

            ' Add the "Where" parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' "@ProductID" becomes "[ProductID] = @ProductID". A DBNull value never
                ' matches any row.
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add the "Where" parameters to the SQL
            If aList.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Each parameter object can belong to only one collection.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsProductException
                    daAdapter.Fill(dsReturn, "ProductException")
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDsProductException" object.
    ''' The Where clause can be customised via the passed "aspParams"
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY SQL string</param>
    ''' <param name="scConnection">The SQL Connection</param>
    ''' <param name="aspParams">A comma delimited list of "SqlParameter"s</param>
    ''' <remarks>
    ''' Parameters are joined by AND clauses, eg. "WHERE Param1 = x AND Param2 = y"
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductException
        ' This is equality filtering with a validated sort appended after the WHERE clause.
        Dim dsReturn As clsRalbetoDsProductException

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New Generic.List(Of String)

            ' Build the SQL
            strSql = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException]"

            ' Add the "Where" parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add the "Where" parameters to the SQL
            If aList.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsProductException
                    daAdapter.Fill(dsReturn, "ProductException")
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDsProductException" object.
    ''' The Where clause can contain LIKE or = values and can be customised via the passed "aspParams"
    ''' </summary>
    ''' <param name="scConnection">The SQL Connection</param>
    ''' <param name="aspParams">A comma delimited list of "SqlParameter"s</param>
    ''' <remarks>
    ''' Parameters are joined by AND clauses, eg. "WHERE Param1 LIKE x AND Param2 = y"
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductException
        ' String values become LIKE patterns that carry the caller's own wildcards, and other
        ' values use '='.
        Dim dsReturn As clsRalbetoDsProductException

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New Generic.List(Of String)

            ' Build the SQL
            strSql = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException]"

            ' Add the "Where" parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each String value is a LIKE pattern supplied by the caller, for example
                ' "12%". Non-string values, including DBNull, use '='.
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the "Where" parameters to the SQL
            If aList.Count > 0 Then
                ' When no parameters are passed, the WHERE clause is left out and all rows are
                ' returned.
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsProductException
                    daAdapter.Fill(dsReturn, "ProductException")
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDsProductException" object.
    ''' The Where clause can contain LIKE or = values and can be customised via the passed "aspParams"
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY SQL string</param>
    ''' <param name="scConnection">The SQL Connection</param>
    ''' <param name="aspParams">A comma delimited list of "SqlParameter"s</param>
    ''' <remarks>
    ''' Parameters are joined by AND clauses, eg. "WHERE Param1 LIKE x AND Param2 = y"
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductException
        ' This applies LIKE filtering for strings and '=' for other values, then the validated
        ' sort.
        Dim dsReturn As clsRalbetoDsProductException

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aList As New Generic.List(Of String)

            ' Build the SQL
            strSql = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException]"

            ' Add the "Where" parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' LIKE is used only for String values, whose '%', '_' and '[' characters act
                ' as wildcards. Everything else uses '='.
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the "Where" parameters to the SQL
            If aList.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause
            strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsProductException
                    daAdapter.Fill(dsReturn, "ProductException")
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Retrieve a set of entries from the "ProductException" table and return them in a "clsRalbetoDsProductException" object.
    ''' </summary>
    ''' <param name="scConnection">The SQL Connection</param>
    ''' <param name="intProductID">ProductException.ProductID</param>
    ''' <param name="intCompanyID">ProductException.CompanyID</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDsProductException
        ' The result holds only the rows matching both keys. Its ProductException table is
        ' empty, not missing, when none match.
        Dim dsReturn As clsRalbetoDsProductException

        Try
            Dim strSql As String = "SELECT " & _
                 "[ProductID], " & _
                 "[CompanyID], " & _
                 "[ExceptionPrice], " & _
                 "[ExceptionStartDate], " & _
                 "[ExceptionEndDate], " & _
                 "[ExceptionDateRequired], " & _
                 "[ExceptionActive] " & _
                 "FROM [ProductException] " & _
                 "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            ' Create the command and add parameters
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@ProductID", intProductID)
                cmdSelect.Parameters.AddWithValue("@CompanyID", intCompanyID)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsProductException
                    ' The table name must match the typed DataSet's table so the rows go into
                    ' it.
                    daAdapter.Fill(dsReturn, "ProductException")
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Dim strDetails As String = "clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & ex.Message
            Throw New ApplicationException(strDetails, ex)
        End Try

        Return dsReturn
    End Function

#End Region


#End Region

    ''' <summary>
    ''' Check that an ORDER BY string holds only column names, each with an optional sort direction.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY SQL string</param>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Nothing is tested first so Regex.IsMatch is never given a null input, which it would
        ' reject with ArgumentNullException. The pattern accepts one or more comma-separated
        ' items. Each item is a name, optionally qualified by one dot, with or without square
        ' brackets, and may be followed by ASC or DESC in any case. For example, "[CompanyID]
        ' DESC, ProductID" and "ProductException.ExceptionPrice asc" pass, while an empty
        ' string, "ExceptionPrice * 2" or "LEN(ProductID)" are rejected.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            ' This is thrown inside the callers' Try blocks, so it reaches their callers
            ' wrapped in a second ApplicationException, with this one as InnerException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The input is returned unchanged, surrounding whitespace included. Names are not
        ' checked against the table's columns, so an unknown column passes here and then fails
        ' at the server.
        Return strOrderBy
    End Function


End Class
