Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbOrderTemplatesDetails


    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            ' Conditions are collected in the order of aspParams, so the AND clause follows the
            ' caller's argument order. The same parameter name passed twice yields that condition
            ' twice and puts two parameters of that name on the command.
            Dim aryWhere As New List(Of String)

            ' Every SELECT in this class names the same six columns, so any overload loads rows of
            ' the same shape into the one OrderTemplatesDetails table of the dataset.
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            ' Calling with no parameter arguments gives an empty array, so the loop is skipped. An
            ' explicit Nothing array, or a Nothing element, throws a NullReferenceException here,
            ' and the outer Catch wraps it like any other failure.
            For Each spParameter In aspParams
                ' The SQL text uses the parameter name itself as the placeholder and the name
                ' minus '@' as the column, so names must start with '@'. Others are rejected
                ' before any SQL is built.
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Only a String value chooses LIKE, and the caller supplies any % or _ wildcards.
                ' Nothing, DBNull and numeric values take the = branch.
                If TypeOf spParameter.Value Is String Then
                    ' Trim removes '@' from both ends, so "@ProductID" yields the column
                    ' [ProductID].
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' A DBNull value still produces "= @name". Under the SQL Server default
                    ' ANSI_NULLS setting that comparison is never true, so it matches no rows
                    ' rather than the rows holding NULL.
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE clause and every row of the table is loaded.
            If aryWhere.Count > 0 Then
                ' Join here is the Visual Basic Strings.Join. Two conditions give "WHERE a AND b",
                ' and a single condition gives "WHERE a" with no AND.
                strSQL &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            ' strOrderBy is appended as SQL text, not bound as a parameter, so it must be a valid
            ' ORDER BY list such as "[ProductID] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Only the connection is passed to the command. The caller owns scConnection, and this
            ' method never disposes it.
            Using cmdData As New SqlCommand(strSQL, scConnection)
                ' Fifteen seconds, half the ADO.NET default of 30. Every command in this class
                ' uses the same limit.
                cmdData.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command as they are.
                ' ADO.NET refuses a parameter that already belongs to another command's
                ' collection.
                cmdData.Parameters.AddRange(aspParams)
                ' The adapter takes cmdData as its SelectCommand, so the parameters attached above
                ' are the ones sent with the query.
                Using adpData As New SqlDataAdapter(cmdData)
                    ' Fill opens a closed connection and closes it again afterwards. It adds rows
                    ' to an existing "OrderTemplatesDetails" table in the dataset rather than
                    ' replacing that table.
                    adpData.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown untouched so it is not turned into an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including the missing-'@' exception above, is wrapped with the
            ' table name, and the original is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows matching both OrderTemplateID and ProductID, with both values bound as
    ''' Integer parameters.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer)
        Try
            Dim strSQL As String

            ' Both key values are bound as parameters, so neither value is written into the SQL
            ' text.
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            Using cmdData As New SqlCommand(strSQL, scConnection)
                cmdData.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so both keys are
                ' sent as int. For example, 12 and 340 load only rows whose OrderTemplateID is 12
                ' and whose ProductID is 340. A pair with no match adds no rows.
                cmdData.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                cmdData.Parameters.AddWithValue("@ProductID", intProductID)
                Using adpData As New SqlDataAdapter(cmdData)
                    ' Unlike the ParamArray overloads, this method creates its own parameters, so
                    ' the caller does not need to supply new SqlParameter objects on each call.
                    adpData.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same two-key match as the Fill above, with the result ordered by strOrderBy. No
    ''' transaction is attached to the command.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer)
        Try
            Dim strSQL As String

            ' The key values stay parameters; only the sort text is concatenated into the
            ' statement.
            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdData As New SqlCommand(strSQL, scConnection)
                cmdData.CommandTimeout = 15
                cmdData.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                cmdData.Parameters.AddWithValue("@ProductID", intProductID)
                Using adpData As New SqlDataAdapter(cmdData)
                    adpData.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Every Fill, FillSort and FillLike overload here uses the same message prefix naming
            ' Fill, so the text alone does not identify which overload failed. The
            ' InnerException's stack trace does.
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the whole table inside stTransaction. While a connection has a pending local
    ''' transaction, ADO.NET requires every command on it to carry that transaction, so these
    ''' overloads pass it to the command.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String

            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            ' The three-argument constructor attaches stTransaction. Passing Nothing behaves like
            ' the transactionless overloads, which the connection accepts only while no local
            ' transaction is pending.
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 15
                Using adpData As New SqlDataAdapter(cmdData)
                    ' With no filter, a second call on the same dataset adds every row again. If
                    ' the DataTable has a primary key, Fill updates the matching rows instead of
                    ' duplicating them.
                    adpData.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the whole table inside stTransaction, ordered by strOrderBy, with no WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String

            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 15
                Using adpData As New SqlDataAdapter(cmdData)
                    ' A transaction exists only on an open connection, so Fill finds the
                    ' connection open here. It closes only connections it opened itself, so the
                    ' connection is left open.
                    adpData.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match counterpart of FillLike: every parameter, strings included, is compared with =.
    ''' Empty aspParams loads the whole table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' A call with only dsDataSet, scConnection and stTransaction binds to the three-parameter
        ' Fill above, because Visual Basic overload resolution prefers a candidate that needs no
        ' ParamArray expansion. Both versions load the whole table.
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)

            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' String values are compared with = here, so a value such as "%note%" finds only a
                ' note that literally contains those percent signs, not every note containing the
                ' word note.
                aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If

            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 15
                cmdData.Parameters.AddRange(aspParams)
                Using adpData As New SqlDataAdapter(cmdData)
                    adpData.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the exact-match filter of the Fill overload above and then orders the result by
    ''' strOrderBy, all inside stTransaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)

            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            ' ORDER BY must come after WHERE, so it is appended only once the joined conditions
            ' are in place.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 15
                cmdData.Parameters.AddRange(aspParams)
                Using adpData As New SqlDataAdapter(cmdData)
                    adpData.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same LIKE and = rules as the first FillLikeSort, run inside stTransaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)

            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The test looks at the parameter's Value, not its SqlDbType. A parameter typed
                ' NVarChar that holds an Integer therefore takes the = branch.
                If TypeOf spParameter.Value Is String Then
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If

            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 15
                cmdData.Parameters.AddRange(aspParams)
                Using adpData As New SqlDataAdapter(cmdData)
                    adpData.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Transactional counterpart of the first FillLikeSort. String values use LIKE and all other
    ''' values use =, the conditions are joined with AND, and the rows are ordered by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)

            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If
            ' With no parameters the statement becomes the full SELECT followed directly by ORDER
            ' BY, so the whole table is loaded in sorted order.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 15
                cmdData.Parameters.AddRange(aspParams)
                Using adpData As New SqlDataAdapter(cmdData)
                    adpData.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the two-key match inside stTransaction, so the read sees changes the caller has already
    ''' made in that transaction but not yet committed, such as an earlier Delete.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer)
        Try
            Dim strSQL As String

            strSQL = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 15
                cmdData.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                cmdData.Parameters.AddWithValue("@ProductID", intProductID)
                Using adpData As New SqlDataAdapter(cmdData)
                    adpData.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens its own connection from Connection.RalbetoConnectionString, so this delete takes effect on
    ''' its own and cannot join a caller's transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"

            ' The connection is created, opened and disposed inside this method, so none of the
            ' caller's connections or transactions take part in the delete.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdData As New SqlCommand(strSQL, scConnection)
                    cmdData.CommandTimeout = 15
                    cmdData.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    cmdData.Parameters.AddWithValue("@ProductID", intProductID)
                    ' ExecuteNonQuery returns the number of rows deleted, and that count is
                    ' discarded. A key pair that matches nothing therefore completes without any
                    ' error.
                    cmdData.ExecuteNonQuery()
                End Using
                ' Close runs only on success. If the delete throws, End Using still disposes the
                ' connection, and so closes it, before the Catch runs.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Delete: Error deleting data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes rows matching every parameter with =, with column names taken from parameter names
    ''' as in the Fill overloads.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)

            ' The base statement has no WHERE clause. Only the conditions added below limit which
            ' rows are removed.
            strSQL = "DELETE FROM [OrderTemplatesDetails]"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' The names are checked after the connection is opened. A bad name throws inside
                ' the Using block, which still disposes the connection.
                For Each spParameter In aspParams
                    If spParameter.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                    End If
                    ' String values are compared with = here too, so % and _ are matched
                    ' literally. No Delete overload in this class offers a LIKE form.
                    aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                Next

                ' With no parameters there is no WHERE clause and every row in
                ' OrderTemplatesDetails is deleted.
                If aryWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
                End If

                Using cmdData As New SqlCommand(strSQL, scConnection)
                    cmdData.CommandTimeout = 15
                    ' The caller's parameter objects join this command's collection, following the
                    ' same ownership rule as the Fill overloads.
                    cmdData.Parameters.AddRange(aspParams)
                    cmdData.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The missing-'@' exception is caught here too and wrapped, so callers find it as the
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Delete: Error deleting data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' The connection must already be open, because ExecuteNonQuery does not open it the way Fill
    ''' does. It is left open for the caller.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            ' No transaction is attached, so this call fails if scConnection has a pending local
            ' transaction. The overload that takes stTransaction covers that case.
            Using cmdData As New SqlCommand(strSQL, scConnection)
                cmdData.CommandTimeout = 15
                cmdData.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                cmdData.Parameters.AddWithValue("@ProductID", intProductID)
                ' The deleted-row count is ignored, as in the other Delete overloads, so a missing
                ' key pair is not reported to the caller.
                cmdData.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Delete: Error deleting data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the caller's open connection. As above, empty aspParams leaves no WHERE clause and
    ''' deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)

            strSQL = "DELETE FROM [OrderTemplatesDetails]"
            ' All names are checked before any command is created, so a rejected name means no
            ' DELETE statement is sent.
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If

            Using cmdData As New SqlCommand(strSQL, scConnection)
                cmdData.CommandTimeout = 15
                cmdData.Parameters.AddRange(aspParams)
                ' The statement runs on the caller's connection with no transaction and takes
                ' effect immediately. This method neither opens nor closes scConnection.
                cmdData.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Delete: Error deleting data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs inside stTransaction, so the rows are removed only if the caller commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            ' The command joins stTransaction, so the delete is undone if the caller rolls back.
            ' Its row locks are held until the caller commits or rolls back.
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 15
                cmdData.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                cmdData.Parameters.AddWithValue("@ProductID", intProductID)
                ' If this call fails, the error is wrapped and rethrown, but this method neither
                ' commits nor rolls back the transaction. That decision stays with the caller.
                cmdData.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Delete: Error deleting data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Filtered delete inside stTransaction. Empty aspParams deletes every row once the caller
    ''' commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim aryWhere As New List(Of String)

            strSQL = "DELETE FROM [OrderTemplatesDetails]"

            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The column comes from the parameter name, so "@ProductID" with value 5 adds
                ' "[ProductID] = @ProductID", and only rows with ProductID 5 are removed when the
                ' caller commits.
                aryWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next

            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If

            ' Both scConnection and stTransaction stay owned by the caller. Only the command is
            ' disposed when this method ends.
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 15
                cmdData.Parameters.AddRange(aspParams)
                ' As in every Delete here, the affected-row count is not returned, so the caller
                ' cannot tell whether any row matched.
                cmdData.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Delete: Error deleting data from table ""OrderTemplatesDetails"": " & ex.Message, ex)
        End Try
    End Sub

End Class
