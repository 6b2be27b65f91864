' Reads rows of the ProductException table through ADO.NET and returns them as a typed dataset, a
' typed table, or the first row of that table. Methods without a transaction argument fill a
' clsRalbetoDsProductException on the connection alone; the others run on a given SqlTransaction
' and return a clsRalbetoDtProductException or a clsRalbetoDrProductException. Filters come from
' the ProductID/CompanyID pair, from caller SqlParameters turned into column comparisons, or are
' absent. Sort variants pass caller text through ValidateOrderBy before appending it. Failures
' other than ThreadAbortException are rethrown as ApplicationException with the original as inner
' exception.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbProductException

    ''' <summary>
    ''' Builds the same ProductID/CompanyID filter as the key overload of GetRecord, then adds an
    ''' ORDER BY clause taken from strOrderBy. The sort text is checked before any command is built,
    ''' so a rejected expression never reaches the server. The dataset is filled on the connection
    ''' with no transaction. For example, strOrderBy "ExceptionStartDate DESC" with IDs 7 and 3
    ''' returns the rows for product 7 and company 3, newest start date first.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intProductID As Int32, ByVal intCompanyID As Int32) As clsRalbetoDsProductException

        ' ----------------------------------------------------------------------
        ' Retrieves a specific record by an id or other unique key into a
        ' clsRalbetoDsProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDsReturn As clsRalbetoDsProductException
        ' Declared without a value; the Return below is reached only after Fill has assigned it,
        ' because every failure leaves the method through a Throw.
        Dim strSql1 As String

        Try
            ' ValidateOrderBy either returns strOrderBy unchanged or throws. Because it is called
            ' inside the Try, a rejected sort expression also reaches the caller wrapped in the
            ' ApplicationException built below.
            strSql1 = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID ORDER BY " & ValidateOrderBy(strOrderBy)

            ' This command has no transaction. If the connection already has a pending local
            ' transaction, SqlCommand refuses to execute and throws InvalidOperationException,
            ' which the handler below wraps. Such callers must use one of the overloads that take
            ' a SqlTransaction.
            Using cmdQuery As New SqlCommand(strSql1, scConnection)
                ' Fifteen seconds, half the SqlCommand default of 30. A slow query fails with a
                ' timeout SqlException, which is then wrapped by the general Catch.
                cmdQuery.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Int32 argument, so the key is
                ' compared as an integer with no string conversion.
                cmdQuery.Parameters.AddWithValue("@ProductID", intProductID)
                cmdQuery.Parameters.AddWithValue("@CompanyID", intCompanyID)

                ' Disposing the adapter and the command does not close the connection. The caller
                ' keeps ownership of scConnection.
                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    clsRalbetoDsReturn = New clsRalbetoDsProductException()
                    ' Fill opens the connection itself if it is closed and returns it to its prior
                    ' state afterwards. Rows go into the dataset table named "ProductException",
                    ' which Fill creates if the dataset lacks it. No match leaves that table empty
                    ' rather than returning Nothing.
                    daAdapter.Fill(clsRalbetoDsReturn, "ProductException")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            ' Every failure inside the Try takes this path, including SQL errors, timeouts and
            ' invalid sort text. The original exception is kept as InnerException, so its stack
            ' trace and SqlException details remain available to callers.
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDsReturn
    End Function

    ''' <summary>
    ''' Same query as GetDataSetSort without ORDER BY, so the row order is whatever the server
    ''' returns. The result is a dataset whose "ProductException" table holds the matches for both
    ''' IDs, and it may be empty.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intProductID As Int32, ByVal intCompanyID As Int32) As clsRalbetoDsProductException
        ' ----------------------------------------------------------------------
        ' Retrieves a specific record by an id or other unique key into a
        ' clsRalbetoDsProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDsReturn As clsRalbetoDsProductException
        Dim strSql1 As String

        Try
            strSql1 = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            Using cmdQuery As New SqlCommand(strSql1, scConnection)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddWithValue("@ProductID", intProductID)
                cmdQuery.Parameters.AddWithValue("@CompanyID", intCompanyID)

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    clsRalbetoDsReturn = New clsRalbetoDsProductException()
                    daAdapter.Fill(clsRalbetoDsReturn, "ProductException")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetRecord: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDsReturn
    End Function


    ''' <summary>
    ''' Builds a WHERE clause from the parameters themselves. Each parameter's name, without its
    ''' '@', is used as the column to compare. Calling it with no parameters returns every row of
    ''' the table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductException
        ' ----------------------------------------------------------------------
        ' Retrieves data into a clsRalbetoDsProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDsReturn As clsRalbetoDsProductException
        ' Loop variable for the parameter scan below.
        Dim spParam As SqlParameter
        ' Collects one "[Column] = @Column" fragment per parameter, in the order the parameters
        ' were passed.
        Dim lstParams As New List(Of String)
        Dim strSql As String

        Try
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Add params
            For Each spParam In aspParams
                ' Precondition: every name must start with '@'. The fragment uses the name both as
                ' the placeholder and, trimmed, as the column. A name such as "CompanyID" is
                ' rejected here before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. For example, "@ExceptionActive"
                ' yields "[ExceptionActive] = @ExceptionActive". The column name is taken straight
                ' from the parameter name, so a name that matches no column makes the server raise
                ' an error, and that error is wrapped below.
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With an empty ParamArray, lstParams stays empty and no WHERE is added, so the
            ' statement selects the whole table.
            If lstParams.Count > 0 Then
                ' Join is the Visual Basic runtime function. For two parameters, @ProductID and
                ' @CompanyID, the statement ends with " WHERE [ProductID] = @ProductID AND
                ' [CompanyID] = @CompanyID".
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdQuery As New SqlCommand(strSql, scConnection)
                cmdQuery.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command as they are. A
                ' SqlParameter can belong to only one collection at a time, so passing one still
                ' attached to another command throws ArgumentException, which is then wrapped.
                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    clsRalbetoDsReturn = New clsRalbetoDsProductException()
                    daAdapter.Fill(clsRalbetoDsReturn, "ProductException")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetRecord: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDsReturn
    End Function

    ''' <summary>
    ''' Works like the parameter overload of GetRecord, except that each parameter whose Value is a
    ''' String is compared with LIKE instead of "=". Wildcards must be placed in the value by the
    ''' caller: "%abc%" matches any text containing abc, while "abc" alone matches only the exact
    ''' text.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductException
        ' ----------------------------------------------------------------------
        ' Retrieves data into a clsRalbetoDsProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDsReturn As clsRalbetoDsProductException
        Dim spParam As SqlParameter
        Dim lstParams As New List(Of String)
        Dim strSql As String

        Try
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Add params
            For Each spParam In aspParams
                ' Same '@' precondition as in GetRecord. Here it is checked before the type of the
                ' value is examined.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a value whose runtime type is String selects LIKE. Numbers, dates,
                ' booleans, DBNull and Nothing all fall to the "=" branch.
                If TypeOf spParam.Value Is String Then
                    ' For example, @ExceptionPrice set to 10.5 and a text parameter "@Note" set to
                    ' "A%" produce "[ExceptionPrice] = @ExceptionPrice AND [Note] LIKE @Note".
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Runs on the connection alone, so the pending-transaction rule noted for
            ' GetDataSetSort applies here as well.
            Using cmdQuery As New SqlCommand(strSql, scConnection)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    clsRalbetoDsReturn = New clsRalbetoDsProductException()
                    daAdapter.Fill(clsRalbetoDsReturn, "ProductException")
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetRecord: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDsReturn
    End Function

    ''' <summary>
    ''' Selects the whole table inside stTransaction and returns only the first row, or Nothing when
    ''' the table is empty. There is no ORDER BY, so which row comes first is left to the server.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrProductException
        ' ----------------------------------------------------------------------
        ' Retrieves all data into a clsRalbetoDrProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDrReturn As clsRalbetoDrProductException = Nothing
        Dim strSql As String

        Try
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            ' The three-argument constructor sets the command's Transaction. SqlCommand requires
            ' this to be the connection's pending transaction when one exists, or Nothing when
            ' none exists. A transaction from a different connection causes an
            ' InvalidOperationException at execution.
            Using cmdQuery As New SqlCommand(strSql, scConnection, stTransaction)
                ' The same 15-second limit as the other readers in this class.
                cmdQuery.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    ' Fill(DataTable) fills the typed table directly, with no dataset around it.
                    Using clsRalbetoDtReturn As New clsRalbetoDtProductException
                        daAdapter.Fill(clsRalbetoDtReturn)
                        ' An empty result leaves clsRalbetoDrReturn as Nothing, so callers must
                        ' test for Nothing before reading fields.
                        If clsRalbetoDtReturn.Rows.Count > 0 Then
                            ' Only the first of possibly several rows is kept. The cast succeeds
                            ' only if the typed table creates rows of this type; otherwise it
                            ' throws InvalidCastException, which is wrapped below.
                            clsRalbetoDrReturn = CType(clsRalbetoDtReturn.Rows(0), clsRalbetoDrProductException)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataRow: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDrReturn
    End Function

    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrProductException
        ' ----------------------------------------------------------------------
        ' Retrieves data into a clsRalbetoDrProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDrReturn As clsRalbetoDrProductException = Nothing
        Dim spParam As SqlParameter
        Dim lstParams As New List(Of String)
        Dim strSql As String

        Try
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Add params
            For Each spParam In aspParams
                ' Names without a leading '@' are rejected before any command exists, so nothing
                ' runs inside the transaction.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@CompanyID" becomes "[CompanyID] = @CompanyID". Several parameters
                ' are joined with AND below.
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' No parameters means no WHERE, and the method then behaves like the parameterless
            ' overload.
            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdQuery As New SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                ' The caller's parameter objects become part of this command's collection. The
                ' single-collection rule noted for GetRecord applies.
                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    Using clsRalbetoDtReturn As New clsRalbetoDtProductException
                        daAdapter.Fill(clsRalbetoDtReturn)
                        If clsRalbetoDtReturn.Rows.Count > 0 Then
                            ' When the filter matches several rows, the rest are discarded and
                            ' only the first is returned.
                            clsRalbetoDrReturn = CType(clsRalbetoDtReturn.Rows(0), clsRalbetoDrProductException)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataRow: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDrReturn
    End Function

    ''' <summary>
    ''' The LIKE variant of GetDataRow. String values are matched as patterns and all other values
    ''' by equality, and only the first resulting row is returned, or Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrProductException
        ' ----------------------------------------------------------------------
        ' Retrieves data into a clsRalbetoDrProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDrReturn As clsRalbetoDrProductException = Nothing
        Dim spParam As SqlParameter
        Dim lstParams As New List(Of String)
        Dim strSql As String

        Try
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Add params
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Pattern matching is chosen per parameter from the runtime type of its Value, so
                ' one call can mix LIKE and "=" conditions.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Runs inside stTransaction under the same transaction rules as the other GetDataRow
            ' overloads.
            Using cmdQuery As New SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    Using clsRalbetoDtReturn As New clsRalbetoDtProductException
                        daAdapter.Fill(clsRalbetoDtReturn)
                        If clsRalbetoDtReturn.Rows.Count > 0 Then
                            ' As with the other row readers, only the first row is kept, and an
                            ' empty result leaves Nothing.
                            clsRalbetoDrReturn = CType(clsRalbetoDtReturn.Rows(0), clsRalbetoDrProductException)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataRow: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDrReturn
    End Function


    ''' <summary>
    ''' Reads by the ProductID/CompanyID pair inside stTransaction and returns the first row found,
    ''' or Nothing when no row has both values.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProductID As Int32, ByVal intCompanyID As Int32) As clsRalbetoDrProductException
        ' ----------------------------------------------------------------------
        ' Retrieves a specific record by an id or other unique key into a
        ' clsRalbetoDrProductException object.
        ' ----------------------------------------------------------------------

        Dim strSql As String
        Dim clsRalbetoDrReturn As clsRalbetoDrProductException = Nothing

        Try
            ' Both conditions must hold. A row with the right ProductID but a different CompanyID
            ' is not returned.
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            Using cmdQuery As New SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                ' Both IDs are bound as Int parameters, so the statement text is the same for
                ' every key value.
                cmdQuery.Parameters.AddWithValue("@ProductID", intProductID)
                cmdQuery.Parameters.AddWithValue("@CompanyID", intCompanyID)

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    Using clsRalbetoDtReturn As New clsRalbetoDtProductException
                        daAdapter.Fill(clsRalbetoDtReturn)
                        If clsRalbetoDtReturn.Rows.Count > 0 Then
                            ' Nothing here means no row exists for this pair within what the
                            ' transaction can see.
                            clsRalbetoDrReturn = CType(clsRalbetoDtReturn.Rows(0), clsRalbetoDrProductException)
                        End If
                    End Using
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataRow: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDrReturn
    End Function
    ''' <summary>
    ''' Returns the whole table inside stTransaction as a typed table. An empty table is returned,
    ''' not Nothing, when there are no rows.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtProductException
        ' ----------------------------------------------------------------------
        ' Retrieves all data into a clsRalbetoDtProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDtReturn As clsRalbetoDtProductException
        Dim strSql As String

        Try
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"
            Using cmdQuery As New SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    clsRalbetoDtReturn = New clsRalbetoDtProductException
                    ' The table is created only just before Fill, so a failure while building the
                    ' command leaves nothing to return, and the method throws instead.
                    daAdapter.Fill(clsRalbetoDtReturn)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDtReturn
    End Function

    ''' <summary>
    ''' The unfiltered table read with a validated ORDER BY appended. For example, "CompanyID,
    ''' ProductID DESC" sorts by company, then by product descending within each company.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtProductException
        ' ----------------------------------------------------------------------
        ' Retrieves all data into a clsRalbetoDtProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDtReturn As clsRalbetoDtProductException
        Dim strSql As String

        Try
            ' A sort expression that is empty, Nothing or names an unknown column makes
            ' ValidateOrderBy throw before the command is created. That error is then wrapped
            ' below.
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cmdQuery As New SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    clsRalbetoDtReturn = New clsRalbetoDtProductException
                    daAdapter.Fill(clsRalbetoDtReturn)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDtReturn
    End Function


    ''' <summary>
    ''' Typed-table form of the "=" filter. It returns every matching row, where GetDataRow keeps
    ''' only the first. No parameters means the whole table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductException
        ' ----------------------------------------------------------------------
        ' Retrieves data into a clsRalbetoDtProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDtReturn As clsRalbetoDtProductException
        Dim spParam As SqlParameter
        Dim lstParams As New List(Of String)
        Dim strSql As String

        Try
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Add params
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter adds one equality condition. Two parameters naming the same
                ' column produce two conditions on that column, and both must hold.
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdQuery As New SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                ' Parameters are added after the text is final; their names must match the
                ' placeholders written into the WHERE clause.
                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    clsRalbetoDtReturn = New clsRalbetoDtProductException
                    daAdapter.Fill(clsRalbetoDtReturn)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDtReturn
    End Function

    ''' <summary>
    ''' The filtered typed-table read with sorting added. The WHERE clause is built first and ORDER
    ''' BY is appended last, matching the clause order SQL requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductException
        ' ----------------------------------------------------------------------
        ' Retrieves data into a clsRalbetoDtProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDtReturn As clsRalbetoDtProductException
        Dim spParam As SqlParameter
        Dim lstParams As New List(Of String)
        Dim strSql As String

        Try
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Add params
            For Each spParam In aspParams
                ' The name check runs inside the loop, before the sort check, so a bad parameter
                ' name is reported even when the sort text is also invalid.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' For example, with @CompanyID and "ExceptionPrice ASC", the statement ends with
            ' "WHERE [CompanyID] = @CompanyID ORDER BY ExceptionPrice ASC".
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cmdQuery As New SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    clsRalbetoDtReturn = New clsRalbetoDtProductException
                    daAdapter.Fill(clsRalbetoDtReturn)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDtReturn
    End Function

    ''' <summary>
    ''' Typed-table form of the LIKE filter. It returns all matching rows in server order, with
    ''' String values used as LIKE patterns and all other values compared by "=".
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductException
        ' ----------------------------------------------------------------------
        ' Retrieves data into a clsRalbetoDtProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDtReturn As clsRalbetoDtProductException
        Dim spParam As SqlParameter
        Dim lstParams As New List(Of String)
        Dim strSql As String

        Try
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Add params
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test is on the value present when this method runs. Changing a parameter's
                ' Value to a String afterwards does not change the operator already written.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdQuery As New SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    clsRalbetoDtReturn = New clsRalbetoDtProductException
                    daAdapter.Fill(clsRalbetoDtReturn)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDtReturn
    End Function

    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductException
        ' ----------------------------------------------------------------------
        ' Retrieves data into a clsRalbetoDtProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDtReturn As clsRalbetoDtProductException
        Dim spParam As SqlParameter
        Dim lstParams As New List(Of String)
        Dim strSql As String

        Try
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException]"

            ' Add params
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The same per-value choice between LIKE and "=" as in GetDataTableLike.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Appended after the WHERE clause. When no parameters were given, ORDER BY follows the
            ' FROM clause directly and the whole table is sorted.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cmdQuery As New SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    clsRalbetoDtReturn = New clsRalbetoDtProductException
                    daAdapter.Fill(clsRalbetoDtReturn)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDtReturn
    End Function

    ''' <summary>
    ''' Typed-table counterpart of the key overload of GetDataRow. It returns every row matching
    ''' both IDs, and an empty table when none match.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProductID As Int32, ByVal intCompanyID As Int32) As clsRalbetoDtProductException
        ' ----------------------------------------------------------------------
        ' Retrieves a specific record by an id or other unique key into a
        ' clsRalbetoDtProductException object.
        ' ----------------------------------------------------------------------

        Dim clsRalbetoDtReturn As clsRalbetoDtProductException
        Dim strSql As String

        Try
            ' Same composite filter as GetRecord, run within stTransaction.
            strSql = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] FROM [ProductException] WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            Using cmdQuery As New SqlCommand(strSql, scConnection, stTransaction)
                cmdQuery.CommandTimeout = 15
                cmdQuery.Parameters.AddWithValue("@ProductID", intProductID)
                cmdQuery.Parameters.AddWithValue("@CompanyID", intCompanyID)

                Using daAdapter As New SqlDataAdapter(cmdQuery)
                    clsRalbetoDtReturn = New clsRalbetoDtProductException
                    ' An empty result yields an empty typed table, so callers check Rows.Count
                    ' rather than testing for Nothing.
                    daAdapter.Fill(clsRalbetoDtReturn)
                End Using
            End Using
        Catch ex1 As System.Threading.ThreadAbortException
            'This occurs because of a redirect.  No need to handle.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & ex.Message, ex)
        End Try

        Return clsRalbetoDtReturn
    End Function

    ''' <summary>
    ''' Checks a comma-separated list of sort terms against a pattern. Each term is a column name
    ''' from the fixed list, optionally prefixed with "ProductException." with or without brackets,
    ''' optionally followed by ASC or DESC. Surrounding spaces are allowed, and letter case is
    ''' ignored. For example, "exceptionprice desc , [ProductID]" passes, while "Price" or
    ''' "ProductID ASC DESC" fails.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' ----------------------------------------------------------------------
        ' Allows only the table's columns, optionally with ASC or DESC, in a
        ' sort expression.
        ' ----------------------------------------------------------------------

        Dim strColumn As String = "\s*(\[?ProductException\]?\.)?\[?(ProductID|CompanyID|ExceptionPrice|ExceptionStartDate|ExceptionEndDate|ExceptionDateRequired|ExceptionActive)\]?(\s+(ASC|DESC))?\s*"

        ' The ^ and $ anchors force the whole string to match, not just a part of it. The first
        ' term is required, so an empty or all-space string fails, just as Nothing does. Nothing
        ' is tested first because Regex.IsMatch throws on a null input.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^" & strColumn & "(," & strColumn & ")*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If

        ' The accepted text is returned exactly as given, including the caller's spacing, brackets
        ' and case, and is placed into the SQL as is.
        Return strOrderBy
    End Function
End Class
