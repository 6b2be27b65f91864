Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbPayments

#Region "Methods - Static - Select"

    ''' <summary>
    ''' Selects data from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="strOrderBy">The sort order as a string.</param>
    ''' <param name="aspParams">
    ''' A comma separated set of SqlParameter objects to select from the Payments. 
    ''' The value of a SqlParameter must either represent its column value to be compared with 
    ''' <c>=</c> or be of type <c>string</c> in which case the column value is compared with 
    ''' <c>LIKE</c>.
    ''' </param>
    ''' <returns>A clsDsPayments DataSet.</returns>
    ''' <exception cref="System.ApplicationException">
    ''' If a SqlParameter name misses the leading \@ or if the method fails.
    ''' </exception>
    Friend Overloads Shared Function GetDataSetLikeSort(
            ByVal strOrderBy As String,
            ByVal scConnection As SqlConnection,
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsPayments

        ' strOrderBy is placed after the WHERE clause exactly as given, so it must be a valid
        ' ORDER BY list such as "[fldPaymentDescription] DESC".
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Builds the WHERE clause
            Dim listWhereClause As Generic.List(Of String) = New Generic.List(Of String)
            strSQL = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam In aspParams
                'Checks whether the parameter name misses the leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw is inside the Try, so the general Catch below wraps it again.
                    ' Callers get an ApplicationException whose InnerException carries the '@'
                    ' message.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Adds a condition to the WHERE clause
                If TypeOf (spParam.Value) Is String Then 'String parameter is interpreted as LIKE 
                    ' The column name is the parameter name with the '@' trimmed off, so every
                    ' parameter name must match a Payments column. Example: the String value
                    ' "Card%" under "@fldPaymentDescription" gives "[fldPaymentDescription] LIKE
                    ' @fldPaymentDescription" and matches descriptions starting with "Card". The
                    ' caller supplies the wildcards, and a value without % or _ matches only the
                    ' whole text.
                    listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    ' Every non-String value comes here, including DBNull and Nothing. DBNull
                    ' gives "= NULL", which matches no row under SQL Server's default ANSI_NULLS
                    ' setting. A value left at Nothing is not sent at all, and the query fails
                    ' with a missing-parameter error.
                    listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
                End If
            Next spParam
            If listWhereClause.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy all of them. With no
                ' parameters the WHERE clause is left out and every row of Payments is returned.
                strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            End If

            'Builds the ORDER BY clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Prepares the SqlCommand
            Using cmSql As New SqlCommand(strSQL, scConnection)
                ' The value is in seconds. A longer-running query raises a SqlException, which the
                ' Catch wraps.
                cmSql.CommandTimeout = 30
                ' A SqlParameter can belong to only one command's parameter collection, and
                ' disposing the command does not release it. Passing the same SqlParameter objects
                ' to a second call therefore raises an ArgumentException, which the Catch wraps.
                ' Build new parameters for each call.
                cmSql.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    GetDataSetLikeSort = New clsDsPayments
                    ' Fill opens scConnection when it is closed and closes it again afterwards; an
                    ' already open connection stays open. Rows go into the table named "Payments",
                    ' and if clsDsPayments has no table of that name, Fill adds a new untyped one.
                    ' When nothing matches, that table is empty, not Nothing.
                    daAdapter.Fill(GetDataSetLikeSort, "Payments")
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            ' The abort is rethrown unchanged so that the general Catch does not hide it inside an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure, including SQL errors and timeouts, is wrapped here with the
            ' original kept as InnerException.
            Throw New ApplicationException( _
                "clsDbPayments.GetDataSet: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects a single record from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="lngfldPaymentID">A Long specifying the primary key of the Payments.</param>
    ''' <returns>A clsDsPayments DataSet.</returns>
    ''' <exception cref="System.ApplicationException">If the method fails.</exception>
    Friend Overloads Shared Function GetDataSet(
            ByVal scConnection As SqlConnection, _
            ByVal lngfldPaymentID As Long _
            ) _
            As clsDsPayments

        ' This overload takes no transaction, so scConnection must have no pending local
        ' transaction; ADO.NET will not run a command that lacks it. A key with no matching row
        ' yields an empty "Payments" table.
        Try
            'Prepares the SelectCommand
            Dim strSQL As String =
                "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID"

            Using cmSql As New SqlCommand(strSQL, scConnection)
                cmSql.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.BigInt from the Long value.
                cmSql.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    GetDataSet = New clsDsPayments
                    daAdapter.Fill(GetDataSet, "Payments")
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetDataSet: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects a single record from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="strOrderBy">The sort order as string.</param>
    ''' <param name="lngfldPaymentID">A Long specifying the primary key of the Payments.</param>
    ''' <returns>A clsDsPayments DataSet.</returns>
    ''' <exception cref="System.ApplicationException">If the method fails.</exception>
    Friend Overloads Shared Function GetDataSetSort(
            ByVal strOrderBy As String,
            ByVal scConnection As SqlConnection, _
            ByVal lngfldPaymentID As Long _
            ) _
            As clsDsPayments

        ' strOrderBy follows the key filter as given. Like GetDataSet, this overload takes no
        ' transaction.
        Try
            'Prepares the SelectCommand
            Dim strSQL As String =
                "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmSql As New SqlCommand(strSQL, scConnection)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    GetDataSetSort = New clsDsPayments
                    daAdapter.Fill(GetDataSetSort, "Payments")
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetDataSet: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects a single record from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="lngfldPaymentID">A Long specifying the primary key of the Payments.</param>
    ''' <returns>A clsDsPayments DataSet.</returns>
    ''' <exception cref="System.ApplicationException">If the method fails.</exception>
    Friend Overloads Shared Function GetRecord(
            ByVal scConnection As SqlConnection, _
            ByVal lngfldPaymentID As Long _
            ) _
            As clsDsPayments

        ' This runs the same statement as GetDataSet with a key. No matching row yields an empty
        ' "Payments" table, not Nothing.
        Try
            'Prepares the SelectCommand
            Dim strSQL As String =
                "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID"

            Using cmSql As New SqlCommand(strSQL, scConnection)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    GetRecord = New clsDsPayments
                    daAdapter.Fill(GetRecord, "Payments")
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetRecord: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects data from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">
    ''' A comma separated set of SqlParameter objects to select from the Payments. 
    ''' The value of a SqlParameter must represent its column value.
    ''' </param>
    ''' <returns>A clsDsPayments DataSet.</returns>
    ''' <exception cref="System.ApplicationException">
    ''' If a SqlParameter name misses the leading \@ or if the method fails.
    ''' </exception>
    Friend Overloads Shared Function GetRecord(
            ByVal scConnection As SqlConnection,
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsPayments

        ' Every value is compared with =, even a String value, so % and _ in a value match those
        ' characters literally. Patterns need the Like variants.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Builds the WHERE clause
            Dim listWhereClause As Generic.List(Of String) = New Generic.List(Of String)
            strSQL = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam In aspParams
                'Checks whether the parameter name misses the leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Adds a condition to the WHERE clause
                listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If listWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            End If

            'Prepares the SqlCommand
            Using cmSql As New SqlCommand(strSQL, scConnection)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    GetRecord = New clsDsPayments
                    daAdapter.Fill(GetRecord, "Payments")
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetRecord: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects data from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">
    ''' A comma separated set of SqlParameter objects to select from the Payments. 
    ''' The value of a SqlParameter must either represent its column value to be compared with 
    ''' <c>=</c> or be of type <c>string</c> in which case the column value is compared with 
    ''' <c>LIKE</c>.
    ''' </param>
    ''' <returns>A clsDsPayments DataSet.</returns>
    ''' <exception cref="System.ApplicationException">
    ''' If a SqlParameter name misses the leading \@ or if the method fails.
    ''' </exception>
    Friend Overloads Shared Function GetRecordLike(
            ByVal scConnection As SqlConnection,
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsPayments

        ' The same rules apply as in GetDataSetLikeSort, but with no ORDER BY the row order is
        ' left to SQL Server.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Builds the WHERE clause
            Dim listWhereClause As Generic.List(Of String) = New Generic.List(Of String)
            strSQL = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam In aspParams
                'Checks whether the parameter name misses the leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Adds a condition to the WHERE clause
                If TypeOf (spParam.Value) Is String Then 'String parameter is interpreted as LIKE 
                    listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
                End If
            Next spParam
            If listWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            End If

            'Prepares the SqlCommand
            Using cmSql As New SqlCommand(strSQL, scConnection)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    GetRecordLike = New clsDsPayments
                    daAdapter.Fill(GetRecordLike, "Payments")
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetRecord: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try

    End Function
#End Region 'Methods - Static - Select

#Region "Methods - Static - Select Data Row"

    ''' <summary>
    ''' Selects a data row from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <returns>
    ''' A <c>DataRow</c> object representing the first row of the result set or Nothing if there 
    ''' is no result.
    ''' </returns>
    ''' <exception cref="System.ApplicationException">If the method fails.</exception>
    Friend Overloads Shared Function GetDataRow(
            ByVal scConnection As SqlConnection,
            ByVal stTransaction As SqlTransaction) _
            As clsDrPayments
        ' This stays Nothing when the result set is empty, which is the "no result" return.
        GetDataRow = Nothing

        ' With no WHERE and no ORDER BY, the first row of the whole table is returned. SQL Server
        ' guarantees no row order without ORDER BY, so which row that is may differ between calls.
        Try
            'Prepares the SelectCommand
            Dim strSQL As String =
                "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

            ' stTransaction must be the pending transaction of scConnection, or Nothing when none
            ' is pending. Otherwise executing the command throws an InvalidOperationException.
            Using cmSql As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    Using dsPayments As New clsDtPayments()
                        daAdapter.Fill(dsPayments)
                        If dsPayments.Rows.Count > 0 Then
                            ' The cast holds only if clsDtPayments creates clsDrPayments rows;
                            ' otherwise the InvalidCastException is wrapped below. Any later rows
                            ' are dropped. The returned row keeps its link to the table after the
                            ' Using block disposes it.
                            GetDataRow = DirectCast(dsPayments.Rows(0), clsDrPayments)
                        End If
                    End Using
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetDataRow: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects a data row from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">
    ''' A comma separated set of SqlParameter objects to select from the Payments. 
    ''' The value of a SqlParameter must represent its column value.
    ''' </param>
    ''' <returns>
    ''' A <c>DataRow</c> object representing the first row of the result set or Nothing if there 
    ''' is no result.
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' If a SqlParameter name misses the leading \@ or if the method fails.
    ''' </exception>
    Friend Overloads Shared Function GetDataRow(
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDrPayments
        GetDataRow = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Builds the WHERE clause
            Dim listWhereClause As Generic.List(Of String) = New Generic.List(Of String)
            strSQL = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            ' All conditions use =. Of several matching rows only the first in server order is
            ' returned, since the query has no ORDER BY.
            For Each spParam In aspParams
                'Checks whether the parameter name misses the leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Adds a condition to the WHERE clause
                listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If listWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            End If

            'Prepares the SqlCommand
            Using cmSql As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    Using dsPayments As New clsDtPayments()
                        daAdapter.Fill(dsPayments)
                        If dsPayments.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dsPayments.Rows(0), clsDrPayments)
                        End If
                    End Using
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetDataRow: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects a data row from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">
    ''' A comma separated set of SqlParameter objects to select from the Payments. 
    ''' The value of a SqlParameter must either represent its column value to be compared with 
    ''' <c>=</c> or be of type <c>string</c> in which case the column value is compared with 
    ''' <c>LIKE</c>.
    ''' </param>
    ''' <returns>
    ''' A <c>DataRow</c> object representing the first row of the result set or Nothing if there 
    ''' is no result.
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' If a SqlParameter name misses the leading \@ or if the method fails.
    ''' </exception>
    Friend Overloads Shared Function GetDataRowLike(
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDrPayments
        GetDataRowLike = Nothing

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Builds the WHERE clause
            Dim listWhereClause As Generic.List(Of String) = New Generic.List(Of String)
            strSQL = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam In aspParams
                'Checks whether the parameter name misses the leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Adds a condition to the WHERE clause
                If TypeOf (spParam.Value) Is String Then 'String parameter is interpreted as LIKE 
                    ' The same pattern rules apply as in the other Like methods. A value of "%"
                    ' matches every non-NULL value of that column, and the first such row in
                    ' server order is returned.
                    listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
                End If
            Next spParam
            If listWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            End If

            'Prepares the SqlCommand
            Using cmSql As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    Using dsPayments As New clsDtPayments()
                        daAdapter.Fill(dsPayments)
                        If dsPayments.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(dsPayments.Rows(0), clsDrPayments)
                        End If
                    End Using
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetDataRow: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects a data row from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="lngfldPaymentID">A Long specifying the primary key of the Payments.</param>
    ''' <returns>
    ''' A <c>DataRow</c> object representing the first row of the result set or Nothing if there 
    ''' is no result.
    ''' </returns>
    ''' <exception cref="System.ApplicationException">If the method fails.</exception>
    Friend Overloads Shared Function GetDataRow(
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldPaymentID As Long _
            ) _
            As clsDrPayments
        GetDataRow = Nothing

        Try
            'Prepares the SelectCommand
            Dim strSQL As String =
                "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] WHERE [fldPaymentID] = @fldPaymentID"

            Using cmSql As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.BigInt from the Long value.
                cmSql.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    Using dsPayments As New clsDtPayments()
                        daAdapter.Fill(dsPayments)
                        If dsPayments.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dsPayments.Rows(0), clsDrPayments)
                        End If
                    End Using
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetDataRow: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try
    End Function

#End Region 'Methods - Static - Select Data Row

#Region "Methods - Static - Select Data Table"

    ''' <summary>
    ''' Selects data from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <returns>A clsDtPayments DataTable object.</returns>
    ''' <exception cref="System.ApplicationException">If the method fails.</exception>
    Friend Overloads Shared Function GetDataTable(
            ByVal scConnection As SqlConnection,
            ByVal stTransaction As SqlTransaction) _
            As clsDtPayments

        Try
            'Prepares the SelectCommand
            Dim strSQL As String =
                "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

            ' With no filter, the whole Payments table is read into memory. The transaction rule
            ' is the same as in GetDataRow.
            Using cmSql As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    GetDataTable = New clsDtPayments()
                    ' Fill loads straight into the typed table and opens and closes scConnection
                    ' only if it was closed. An empty table means no rows.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects data from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="strOrderBy">The sort order as string.</param>
    ''' <returns>A clsDtPayments DataTable object.</returns>
    ''' <exception cref="System.ApplicationException">If the method fails.</exception>
    Friend Overloads Shared Function GetDataTableSort(
            ByVal strOrderBy As String,
            ByVal scConnection As SqlConnection,
            ByVal stTransaction As SqlTransaction) _
            As clsDtPayments

        ' strOrderBy is appended as given after FROM.
        Try
            'Prepares the SelectCommand
            Dim strSQL As String =
                "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments] ORDER BY " & _
                OrderByTerm(strOrderBy)

            Using cmSql As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    GetDataTableSort = New clsDtPayments()
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects data from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">
    ''' A comma separated set of SqlParameter objects to select from the Payments. 
    ''' The value of a SqlParameter must represent its column value.
    ''' </param>
    ''' <returns>A clsDtPayments DataTable object.</returns>
    ''' <exception cref="System.ApplicationException">
    ''' If a SqlParameter name misses the leading \@ or if the method fails.
    ''' </exception>
    Friend Overloads Shared Function GetDataTable(
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtPayments

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Builds the WHERE clause
            Dim listWhereClause As Generic.List(Of String) = New Generic.List(Of String)
            strSQL = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            ' Names are checked before any SQL runs, so one bad name stops the whole call with an
            ' ApplicationException.
            For Each spParam In aspParams
                'Checks whether the parameter name misses the leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Adds a condition to the WHERE clause
                listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If listWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            End If

            'Prepares the SqlCommand
            Using cmSql As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    GetDataTable = New clsDtPayments()
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects data from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">
    ''' A comma separated set of SqlParameter objects to select from the Payments. 
    ''' The value of a SqlParameter must represent its column value.
    ''' </param>
    ''' <returns>A clsDtPayments DataTable object.</returns>
    ''' <exception cref="System.ApplicationException">
    ''' If a SqlParameter name misses the leading \@ or if the method fails.
    ''' </exception>
    Friend Overloads Shared Function GetDataTableSort(
            ByVal strOrderBy As String,
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtPayments

        ' The ORDER BY comes after the WHERE clause, as SQL requires, and strOrderBy follows the
        ' same rules as in GetDataSetLikeSort.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Builds the WHERE clause
            Dim listWhereClause As Generic.List(Of String) = New Generic.List(Of String)
            strSQL = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam In aspParams
                'Checks whether the parameter name misses the leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Adds a condition to the WHERE clause
                listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If listWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            End If

            'Builds the ORDER BY clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Prepares the SqlCommand
            Using cmSql As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    GetDataTableSort = New clsDtPayments()
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects data from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">
    ''' A comma separated set of SqlParameter objects to select from the Payments. 
    ''' The value of a SqlParameter must either represent its column value to be compared with 
    ''' <c>=</c> or be of type <c>string</c> in which case the column value is compared with 
    ''' <c>LIKE</c>.
    ''' </param>
    ''' <returns>A clsDtPayments DataTable object.</returns>
    ''' <exception cref="System.ApplicationException">
    ''' If a SqlParameter name misses the leading \@ or if the method fails.
    ''' </exception>
    Friend Overloads Shared Function GetDataTableLike(
            ByVal scConnection As SqlConnection,
            ByVal stTransaction As SqlTransaction,
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtPayments

        ' The pattern rules are those of GetDataSetLikeSort; rows come back in server order.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Builds the WHERE clause
            Dim listWhereClause As Generic.List(Of String) = New Generic.List(Of String)
            strSQL = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam In aspParams
                'Checks whether the parameter name misses the leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Adds a condition to the WHERE clause
                If TypeOf (spParam.Value) Is String Then 'String parameter is interpreted as LIKE 
                    listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
                End If
            Next spParam
            If listWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            End If

            'Prepares the SqlCommand
            Using cmSql As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                ' The parameter objects become bound to this command, so new ones are needed for
                ' each call.
                cmSql.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    GetDataTableLike = New clsDtPayments()
                    daAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects data from table <c>Payments</c>.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">
    ''' A comma separated set of SqlParameter objects to select from the Payments. 
    ''' The value of a SqlParameter must either represent its column value to be compared with 
    ''' <c>=</c> or be of type <c>string</c> in which case the column value is compared with 
    ''' <c>LIKE</c>.
    ''' </param>
    ''' <returns>A clsDtPayments DataTable object.</returns>
    ''' <exception cref="System.ApplicationException">
    ''' If a SqlParameter name misses the leading \@ or if the method fails.
    ''' </exception>
    Friend Overloads Shared Function GetDataTableLikeSort(
            ByVal strOrderBy As String,
            ByVal scConnection As SqlConnection,
            ByVal stTransaction As SqlTransaction,
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDtPayments

        ' This combines the LIKE and = conditions with the caller's sort order, which is placed
        ' last, after the WHERE clause.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter

            'Builds the WHERE clause
            Dim listWhereClause As Generic.List(Of String) = New Generic.List(Of String)
            strSQL = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
            For Each spParam In aspParams
                'Checks whether the parameter name misses the leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                'Adds a condition to the WHERE clause
                If TypeOf (spParam.Value) Is String Then 'String parameter is interpreted as LIKE 
                    listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    listWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
                End If
            Next spParam
            If listWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(listWhereClause.ToArray, " AND ")
            End If

            'Builds the ORDER BY clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Prepares the SqlCommand
            Using cmSql As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSql)
                    'Fills the DataSet 	
                    GetDataTableLikeSort = New clsDtPayments()
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch taex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPayments.GetDataTable: Error retrieving data from table ""Payments"": " & _
                ex.Message, ex)
        End Try

    End Function

#End Region 'Methods - Static - Select Data Table

End Class
