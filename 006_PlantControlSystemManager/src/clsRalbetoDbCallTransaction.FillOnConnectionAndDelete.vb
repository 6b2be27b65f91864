Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbCallTransaction

#Region " Public Methods "

    ''' <summary>
    ''' Fills a DataSet with values from the database
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to fill with values from the database</param>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="aspParams">A parameter number of SqlParameter objects to be used as selection criteria</param>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter)

        ' Builds one condition per parameter, joined with AND. String values are matched with LIKE
        ' and all others with "=". With no parameters every row is returned. scConnection may be
        ' closed: SqlDataAdapter.Fill opens it for the read and closes it again, and leaves an
        ' already open connection open. Any failure, including the name check, surfaces as
        ' ApplicationException with the cause as InnerException. ThreadAbortException passes
        ' through unwrapped.
        Try
            'Local variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            'Get SQL command string
            strSQL = "SELECT [CallTransactionID], [CallDate], [CallCompleted], " & _
                       "[CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                       "FROM [CallTransaction]"

            'Add optional WHERE clause based on parameters, if passed
            For Each aspParam In aspParams
                ' The column name is taken from the parameter name, so each name must be "@" plus
                ' a column of CallTransaction. The check throws before any SQL is sent.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Because string values use LIKE, "%" and "_" in them act as wildcards. Example:
                ' "@CallNote" = "late%" selects notes starting with "late". A Nothing value is not
                ' a String and takes the "=" branch.
                If TypeOf aspParam.Value Is String Then
                    ' Trim("@"c) strips "@" from both ends, so "@CallNote" gives "[CallNote] LIKE
                    ' @CallNote". The value itself stays a bound parameter and never enters the
                    ' SQL text.
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If aList.Count > 0 Then
                ' Example: "@EmployeeID" = 7 and "@CallNote" = "x%" produce " WHERE [EmployeeID] =
                ' @EmployeeID AND [CallNote] LIKE @CallNote".
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds, half the ADO.NET default of 30. A timeout is rethrown
                ' as the wrapped ApplicationException.
                scCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command. ADO.NET refuses
                ' a parameter already held by another command's collection, so callers must build
                ' new SqlParameter objects for each call.
                scCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter to fill the DataSet
                Using adpDataAdapter As New SqlDataAdapter(scCommand)

                    'Fill the DataSet with values from the database
                    adpDataAdapter.Fill(dsDataSet, "CallTransaction")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with Likevalues and sorts based on SortField, returns data from database
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to fill with values from the database</param>
    ''' <param name="strOrderBy">Field(s) to sort by, separated by commas</param>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="aspParams">A parameter number of SqlParameter objects to be used as selection criteria</param>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                             ByVal strOrderBy As String, _
                                             ByVal scConnection As SqlConnection, _
                                             ByVal ParamArray aspParams() As SqlParameter)

        ' Same filtering as FillLike. ORDER BY is always appended; an empty strOrderBy leaves the
        ' rows unsorted. Sort names are quoted by QuoteOrderBy, while filter columns come from
        ' the parameter names.
        Try
            'Local variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            'Get SQL command string
            strSQL = "SELECT [CallTransactionID], [CallDate], [CallCompleted], " & _
                       "[CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                       "FROM [CallTransaction]"

            'Add optional WHERE clause based on parameters, if passed
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Add optional sort
            strSQL &= " ORDER BY " & QuoteOrderBy(strOrderBy)

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter to fill the DataSet
                Using adpDataAdapter As New SqlDataAdapter(scCommand)

                    'Fill the DataSet with values from the database
                    adpDataAdapter.Fill(dsDataSet, "CallTransaction")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with values from the database
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to fill with values from the database</param>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="intCallTransactionID">CallTransactionID value</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                             ByVal scConnection As SqlConnection, _
                             ByVal intCallTransactionID As Int32)
        ' Returns the rows whose CallTransactionID equals the value; if none match, nothing is
        ' added. Rows go into the "CallTransaction" table of dsDataSet. A repeat call on the same
        ' DataSet adds to the rows already there or, if that table has a primary key, refreshes
        ' matching rows.
        Try
            'Get SQL command string
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], " & _
                       "[CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                       "FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID"

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Int32 argument, so the comparison is
                ' integer to integer.
                scCommand.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

                'Create a SqlDataAdapter to fill the DataSet
                Using adpDataAdapter As New SqlDataAdapter(scCommand)

                    'Fill the DataSet with values from the database
                    adpDataAdapter.Fill(dsDataSet, "CallTransaction")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with values from the database and sorts based on SortField, returns data from database
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to fill with values from the database</param>
    ''' <param name="strOrderBy">Field(s) to sort by, separated by commas</param>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="intCallTransactionID">CallTransactionID value</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal intCallTransactionID As Int32)

        ' Same lookup by CallTransactionID as Fill, with ORDER BY always appended from strOrderBy.
        Try
            'Get SQL command string
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], " & _
                       "[CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                       "FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID" & _
                       " ORDER BY " & QuoteOrderBy(strOrderBy)

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

                'Create a SqlDataAdapter to fill the DataSet
                Using adpDataAdapter As New SqlDataAdapter(scCommand)

                    'Fill the DataSet with values from the database
                    adpDataAdapter.Fill(dsDataSet, "CallTransaction")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with values from the database
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to fill with values from the database</param>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="stTransaction">A SqlTransaction object</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction)

        ' No filter: every row of CallTransaction is read inside stTransaction. scConnection must
        ' be the connection stTransaction was started on, so the read sees that transaction's
        ' uncommitted changes.
        Try
            'Get SQL command string
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], " & _
                       "[CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                       "FROM [CallTransaction]"

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                'Create a SqlDataAdapter to fill the DataSet
                Using adpDataAdapter As New SqlDataAdapter(scCommand)

                    'Fill the DataSet with values from the database
                    adpDataAdapter.Fill(dsDataSet, "CallTransaction")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with values from the database and sorts based on SortField, returns data from database
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to fill with values from the database</param>
    ''' <param name="strOrderBy">Field(s) to sort by, separated by commas</param>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="stTransaction">A SqlTransaction object</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                         ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction)

        ' Reads every row inside stTransaction, ordered by strOrderBy, which must name at least
        ' one column.
        Try
            'Get SQL command string
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], " & _
                       "[CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                       "FROM [CallTransaction]" & _
                       " ORDER BY " & QuoteOrderBy(strOrderBy)

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                'Create a SqlDataAdapter to fill the DataSet
                Using adpDataAdapter As New SqlDataAdapter(scCommand)

                    'Fill the DataSet with values from the database
                    adpDataAdapter.Fill(dsDataSet, "CallTransaction")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with values from the database
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to fill with values from the database</param>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="stTransaction">A SqlTransaction object</param>
    ''' <param name="aspParams">A parameter number of SqlParameter objects to be used as selection criteria</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter)

        ' Every parameter is compared with "=", strings included, unlike FillLike, where strings
        ' use LIKE. An empty parameter list reads every row. The read runs inside stTransaction.
        Try
            'Local variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            'Get SQL command string
            strSQL = "SELECT [CallTransactionID], [CallDate], [CallCompleted], " & _
                       "[CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                       "FROM [CallTransaction]"

            'Add optional WHERE clause based on parameters, if passed
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Example: "@EmployeeID" gives "[EmployeeID] = @EmployeeID".
                aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter to fill the DataSet
                Using adpDataAdapter As New SqlDataAdapter(scCommand)

                    'Fill the DataSet with values from the database
                    adpDataAdapter.Fill(dsDataSet, "CallTransaction")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with values from the database and sorts based on SortField, returns data from database
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to fill with values from the database</param>
    ''' <param name="strOrderBy">Field(s) to sort by, separated by commas</param>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="stTransaction">A SqlTransaction object</param>
    ''' <param name="aspParams">A parameter number of SqlParameter objects to be used as selection criteria</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                         ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter)

        ' Exact-match filtering as in the transactional Fill, with ORDER BY always appended from
        ' strOrderBy.
        Try
            'Local variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            'Get SQL command string
            strSQL = "SELECT [CallTransactionID], [CallDate], [CallCompleted], " & _
                       "[CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                       "FROM [CallTransaction]"

            'Add optional WHERE clause based on parameters, if passed
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Add optional sort
            strSQL &= " ORDER BY " & QuoteOrderBy(strOrderBy)

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter to fill the DataSet
                Using adpDataAdapter As New SqlDataAdapter(scCommand)

                    'Fill the DataSet with values from the database
                    adpDataAdapter.Fill(dsDataSet, "CallTransaction")

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with values from the database, data that fits a given parameter of LIKE is returned
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to fill with values from the database</param>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="stTransaction">A SqlTransaction object</param>
    ''' <param name="aspParams">A parameter number of SqlParameter objects to be used as selection criteria</param>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter)

        ' Same LIKE-for-strings rule as the non-transactional FillLike, but the read runs inside
        ' stTransaction on its connection.
        Try
            'Local variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            'Get SQL command string
            strSQL = "SELECT [CallTransactionID], [CallDate], [CallCompleted], " & _
                       "[CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                       "FROM [CallTransaction]"

            'Add optional WHERE clause based on parameters, if passed
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter to fill the DataSet
                Using adpDataAdapter As New SqlDataAdapter(scCommand)

                    'Fill the DataSet with values from the database
                    adpDataAdapter.Fill(dsDataSet, "CallTransaction")

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with values from the database and sorts based on SortField, returns data from database
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to fill with values from the database</param>
    ''' <param name="strOrderBy">Field(s) to sort by, separated by commas</param>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="stTransaction">A SqlTransaction object</param>
    ''' <param name="aspParams">A parameter number of SqlParameter objects to be used as selection criteria</param>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                             ByVal strOrderBy As String, _
                                             ByVal scConnection As SqlConnection, _
                                             ByVal stTransaction As SqlTransaction, _
                                             ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE-for-strings filtering inside stTransaction, with ORDER BY always appended from
        ' strOrderBy.
        Try
            'Local variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            'Get SQL command string
            strSQL = "SELECT [CallTransactionID], [CallDate], [CallCompleted], " & _
                       "[CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                       "FROM [CallTransaction]"

            'Add optional WHERE clause based on parameters, if passed
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Add optional sort
            strSQL &= " ORDER BY " & QuoteOrderBy(strOrderBy)

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter to fill the DataSet
                Using adpDataAdapter As New SqlDataAdapter(scCommand)

                    'Fill the DataSet with values from the database
                    adpDataAdapter.Fill(dsDataSet, "CallTransaction")

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with values from the database
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to fill with values from the database</param>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="stTransaction">A SqlTransaction object</param>
    ''' <param name="intCallTransactionID">CallTransactionID value</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction, _
                         ByVal intCallTransactionID As Int32)

        ' Reads the rows with the given CallTransactionID inside stTransaction, so a row inserted
        ' but not yet committed in that transaction is found.
        Try
            'Get SQL command string
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], " & _
                       "[CallNote], [CallOrder], [EmployeeID], [CompanyContactID] " & _
                       "FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID"

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)

                'Create a SqlDataAdapter to fill the DataSet
                Using adpDataAdapter As New SqlDataAdapter(scCommand)

                    'Fill the DataSet with values from the database
                    adpDataAdapter.Fill(dsDataSet, "CallTransaction")

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Fill: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes a record(s) from the database
    ''' </summary>
    ''' <param name="intCallTransactionID">CallTransactionID value</param>
    Friend Overloads Shared Sub Delete(ByVal intCallTransactionID As Int32)

        ' The delete runs on a connection opened here, so it commits by itself and is not part of
        ' any caller transaction. If no row has this CallTransactionID, nothing is deleted and no
        ' error is raised.
        Try
            'Get SQL command string
            Dim strSQL As String = "DELETE FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID"

            'Create new connection and sqlcommand to database
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                'Create and setup SqlCommand
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)
                    ' The affected-row count is discarded, so callers cannot tell whether a row
                    ' existed.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Delete: Error deleting data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes a record(s) from the database
    ''' </summary>
    ''' <param name="aspParams">A parameter number of SqlParameter objects to be used as selection criteria</param>
    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        ' An empty parameter list leaves the statement without a WHERE clause and deletes every
        ' row of CallTransaction. Each parameter is compared with "=", never LIKE, strings
        ' included. The delete runs on a connection opened here, so it commits by itself and is
        ' not part of any caller transaction.
        Try
            'Local variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            'Get SQL command string
            strSQL = "DELETE FROM [CallTransaction]"

            'Create new connection and sqlcommand to database
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                'Add WHERE clause based on parameters, if passed
                For Each aspParam In aspParams
                    ' The column name comes from the parameter name, so each name must be "@" plus
                    ' a column of CallTransaction. This check runs after the connection is opened;
                    ' the Using still closes it when the exception leaves.
                    If Not aspParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    End If

                    ' Example: "@CompanyContactID" gives "[CompanyContactID] = @CompanyContactID".
                    ' Conditions are joined with AND, so a row must match every parameter to be
                    ' deleted.
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                Next

                If aList.Count > 0 Then
                    strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
                End If

                'Create and setup SqlCommand
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Delete: Error deleting data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes a record(s) from the database
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="intCallTransactionID">CallTransactionID value</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intCallTransactionID As Int32)

        ' scConnection must already be open, because ExecuteNonQuery does not open it, unlike
        ' SqlDataAdapter.Fill. If no row matches, nothing is deleted and no error is raised.
        Try
            'Get SQL command string
            Dim strSQL As String = "DELETE FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID"

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Delete: Error deleting data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes a record(s) from the database
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="aspParams">A parameter number of SqlParameter objects to be used as selection criteria</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlParameter)

        ' An empty parameter list deletes every row of CallTransaction. scConnection must already
        ' be open, because ExecuteNonQuery does not open it, unlike SqlDataAdapter.Fill.
        Try
            'Local variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            'Get SQL command string
            strSQL = "DELETE FROM [CallTransaction]"

            'Add WHERE clause based on parameters, if passed
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Delete: Error deleting data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes a record(s) from the database
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="stTransaction">A SqlTransaction object</param>
    ''' <param name="intCallTransactionID">CallTransactionID value</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal intCallTransactionID As Int32)

        ' The delete joins stTransaction and is undone if the caller rolls it back. scConnection
        ' must be the open connection that transaction was started on.
        Try
            'Get SQL command string
            Dim strSQL As String = "DELETE FROM [CallTransaction] WHERE [CallTransactionID] = @CallTransactionID"

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@CallTransactionID", intCallTransactionID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Delete: Error deleting data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes a record(s) from the database
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object</param>
    ''' <param name="stTransaction">A SqlTransaction object</param>
    ''' <param name="aspParams">A parameter number of SqlParameter objects to be used as selection criteria</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal ParamArray aspParams() As SqlParameter)

        ' An empty parameter list deletes every row the transaction can reach. The deletes take
        ' effect only if the caller commits stTransaction. scConnection must be the open
        ' connection stTransaction was started on.
        Try
            'Local variables
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)

            'Get SQL command string
            strSQL = "DELETE FROM [CallTransaction]"

            'Add WHERE clause based on parameters, if passed
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'Create and setup SqlCommand
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'This type of exception occurs whenever a crystal report is rendered.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCallTransaction.Delete: Error deleting data from table ""CallTransaction"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Builds an ORDER BY list of bracket-quoted field names with optional ASC/DESC
    ''' </summary>
    ''' <param name="strOrderBy">Field(s) to sort by, separated by commas</param>
    Private Shared Function QuoteOrderBy(ByVal strOrderBy As String) As String
        ' Turns a comma-separated sort list into bracket-quoted column names, so each entry is
        ' only ever used as one identifier. Example: "CallDate desc, [Call]]Note]" becomes
        ' "[CallDate] DESC, [Call]]Note]". A Nothing or empty argument gives "(SELECT NULL)", which
        ' leaves the rows unsorted.
        If String.IsNullOrWhiteSpace(strOrderBy) Then Return "(SELECT NULL)"
        Dim aItems As New List(Of String)
        ' Every comma splits, even inside brackets, so a column whose name contains a comma cannot
        ' be named here.
        For Each strItem As String In strOrderBy.Split(","c)
            Dim strField As String = strItem.Trim()
            Dim strDirection As String = String.Empty
            ' Only the last space-separated word is checked for a direction. "CallDate" has no
            ' space (-1) and stays whole. A lone "DESC" is taken as a column named DESC.
            Dim intSpace As Integer = strField.LastIndexOf(" "c)
            If intSpace > 0 Then
                Dim strLast As String = strField.Substring(intSpace + 1)
                ' Any other last word stays part of the name. "Call Date" becomes "[Call Date]"
                ' and "CallDate up" becomes "[CallDate up]".
                If strLast.Equals("ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                   strLast.Equals("DESC", StringComparison.OrdinalIgnoreCase) Then
                    ' The direction is written in upper case. Extra spaces between the name and
                    ' the direction are trimmed off the name.
                    strDirection = " " & strLast.ToUpperInvariant()
                    strField = strField.Substring(0, intSpace).Trim()
                End If
            End If
            If strField.Length >= 2 AndAlso strField.StartsWith("[") AndAlso strField.EndsWith("]") Then
                strField = strField.Substring(1, strField.Length - 2).Replace("]]", "]")
            End If
            ' Every "]" inside the name is doubled, so the whole name stays within one bracketed
            ' identifier.
            aItems.Add("[" & strField.Replace("]", "]]") & "]" & strDirection)
        Next
        Return Join(aItems.ToArray, ", ")
    End Function

#End Region

End Class
