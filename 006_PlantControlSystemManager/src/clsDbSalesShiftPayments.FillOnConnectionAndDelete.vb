' Reads and deletes rows of the SalesShiftPayments table through SqlClient. Every method is a
' shared routine that builds its SQL text and runs it on a SqlCommand with a 30-second timeout,
' either filling the "SalesShiftPayments" table of a caller's DataSet or executing a DELETE.
' Parameter-filtered overloads turn each passed SqlParameter name into a column condition joined
' with AND, while key overloads match both fldSalesShiftID and fldPaymentID. Overloads differ in
' whether they open their own connection or use the caller's, enlist a transaction, add a sort
' term built by OrderByTerm, or use LIKE for string values. Any failure other than a thread abort
' is rethrown as an ApplicationException that carries the table name and the inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesShiftPayments
#Region " Public Methods "
    ''' <summary>
    ''' Filters by every passed parameter with equality, then sorts. SqlDataAdapter.Fill opens a
    ''' closed connection and closes it afterwards, and it leaves an open one open, so scConnection
    ''' may be in either state. No transaction is set on the command, so the connection must not
    ''' have a pending local transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim astrWhere As New List(Of String)

            ' The six selected columns are the same in every query here, so DataSet tables filled
            ' by different overloads share one schema.
            strSQL = "SELECT " & _
                    "[fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                    "FROM [SalesShiftPayments]"

            For Each spParam In aspParams
                ' Each parameter name serves both as the SQL placeholder and, with '@' trimmed
                ' off, as the bracketed column name. A name without the prefix is rejected before
                ' any SQL is sent. That throw is caught by the handler below and rewrapped with
                ' the Fill error prefix.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For parameters @fldSalesShiftID = 7 and @fldPaymentID = 3 this adds
                    ' "[fldSalesShiftID] = @fldSalesShiftID" and "[fldPaymentID] = @fldPaymentID",
                    ' which are joined below with AND. The values travel as parameters and never
                    ' appear in the text.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the list stays empty and no WHERE is written, so the whole table
            ' is read.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' strOrderBy is appended as raw SQL text after any WHERE clause, so it must be a valid
            ' sort list for this table, for example "[fldPaymentID] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Thirty seconds; a slower query ends in a SqlException, which the general handler
                ' wraps.
                cmdCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects. A SqlParameter already
                ' contained by another command's collection makes AddRange throw, so the objects
                ' passed in must not belong to another command.
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' Rows go into the DataSet table named SalesShiftPayments, which the adapter
                    ' creates on first use. Repeated calls add to the rows already there rather
                    ' than replacing them, unless a primary key on that table lets the adapter
                    ' update matching rows.
                    sdpDataAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on unwrapped; the general handler below would otherwise
            ' turn it into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Callers see one exception type for any read failure. The original message is
            ' appended and the original exception is kept as InnerException.
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

	''' <summary>
	''' Filters like the overload above, but picks the operator for each parameter from the .NET
	''' type of its Value. It adds no sorting and sets no transaction.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim astrWhere As New List(Of String)

			strSQL = "SELECT " & _
					"[fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
					"FROM [SalesShiftPayments]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Only a Value that is a String gets LIKE, so % and _ in it act as wildcards;
					' numeric, date, DBNull or Nothing values get "=". For example, @fldPaymentID
					' holding the string "1%" gives "[fldPaymentID] LIKE @fldPaymentID", whereas
					' the Long 1 gives "[fldPaymentID] = @fldPaymentID".
					If TypeOf spParam.Value Is String Then
						astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
					Else
						astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
					End If
				End If
			Next
			' No parameters means no WHERE, and since no ORDER BY is added here the rows come back
			' in whatever order the server returns them.
			If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				Using sdpDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
					sdpDataAdapter.Fill(dsDataSet, "SalesShiftPayments")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
		End Try
	End Sub

    ''' <summary>
    ''' Combines FillLike's per-type choice between LIKE and "=" with a trailing ORDER BY built from
    ''' strOrderBy by OrderByTerm. The connection is used without a transaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
                    "[fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                    "FROM [SalesShiftPayments]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' ORDER BY must follow WHERE, so it is appended only after the filter list is
            ' complete, and it is added even when there is no filter.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    sdpDataAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the rows whose fldSalesShiftID and fldPaymentID both equal the given values. Because
    ''' the keys go in as parameters, the SQL text is identical for every key.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long)
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                    "[fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                    "FROM [SalesShiftPayments] " & _
                    "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                ' These placeholder names must match the ones in the WHERE text exactly.
                ' AddWithValue infers the SQL type from the Long, so both keys bind as bigint.
                cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                cmdCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    sdpDataAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same two-column key lookup as the overload above, with ORDER BY placed straight after the
    ''' fixed WHERE clause in one concatenation.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long)
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                    "[fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                    "FROM [SalesShiftPayments] " & _
                    "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                cmdCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    sdpDataAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole table with the command enlisted in stTransaction, so it sees that
    ''' transaction's own uncommitted changes. The transaction must belong to scConnection or
    ''' SqlClient refuses to run the command.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                    "[fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                    "FROM [SalesShiftPayments]"

            ' The transaction is passed here because SqlClient rejects a command without it on a
            ' connection that has a local transaction open. Nothing is accepted when no
            ' transaction is pending.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    sdpDataAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Whole-table read inside stTransaction, sorted by the term OrderByTerm builds from
    ''' strOrderBy. No WHERE clause is ever added.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                    "[fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                    "FROM [SalesShiftPayments] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    sdpDataAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter built from the parameter names, as in the first FillSort, run inside
    ''' stTransaction without sorting. An empty parameter list reads every row.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
                    "[fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                    "FROM [SalesShiftPayments]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    sdpDataAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction-bound counterpart of the first FillSort: an equality filter from the parameter
    ''' names, then the ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
                    "[fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                    "FROM [SalesShiftPayments]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    sdpDataAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction-bound FillLike: String values match with LIKE and all other values with "=". The
    ''' result is unsorted.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
                    "[fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                    "FROM [SalesShiftPayments]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The operator follows the runtime type of Value, not the column's type, so a
                    ' number passed as a String still gets LIKE.
                    If TypeOf spParam.Value Is String Then
                        astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    sdpDataAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction-bound FillLikeSort. The WHERE list is finished before ORDER BY is appended, and
    ''' an empty list still gets the sort.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
                    "[fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                    "FROM [SalesShiftPayments]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    sdpDataAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Key lookup on both columns inside stTransaction; with Nothing as the transaction it behaves
    ''' like the non-transaction key overload.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long)
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                    "[fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                    "FROM [SalesShiftPayments] " & _
                    "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                cmdCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    sdpDataAdapter.Fill(dsDataSet, "SalesShiftPayments")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Fill: Error retrieving data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens its own connection from Connection.PcsConnectionString, so the delete commits on its
    ''' own, outside any transaction the caller holds on another connection. A key with no matching
    ''' row deletes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [SalesShiftPayments] " & _
                    "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            Using cnDBConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened explicitly because ExecuteNonQuery, unlike
                ' SqlDataAdapter.Fill, does not open a closed connection.
                cnDBConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnDBConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                    cmdCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                    cmdCommand.ExecuteNonQuery()
                End Using
                ' If ExecuteNonQuery throws, this Close is skipped, but leaving the Using block
                ' still closes the connection.
                cnDBConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Delete: Error deleting data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes, on its own connection, every row that equals all the given parameters. With no
    ''' parameters no WHERE is built and every row in the table is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "DELETE FROM [SalesShiftPayments]"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the names are checked, so a name without '@'
                ' throws while it is open; leaving the Using block closes it again.
                scConnection.Open()
                For Each spParam In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    Else
                        astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                Next
                ' For a single @fldSalesShiftID = 12 the text becomes "DELETE FROM
                ' [SalesShiftPayments] WHERE [fldSalesShiftID] = @fldSalesShiftID", which removes
                ' every payment row of that shift.
                If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)
                    cmdCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Delete: Error deleting data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open because ExecuteNonQuery does not
    ''' open it; this method neither opens nor closes it. It sets no transaction, so it cannot run
    ''' while that connection has a local transaction pending.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [SalesShiftPayments] " & _
                    "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                cmdCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                ' The affected-row count is discarded, so a key that matches nothing is not
                ' reported.
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Delete: Error deleting data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of the parameter-filtered delete. Every name is checked before
    ''' anything runs, and an empty parameter list deletes all rows.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "DELETE FROM [SalesShiftPayments]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row is deleted only when it matches every
            ' passed parameter.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                cmdCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Delete: Error deleting data from table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub
#End Region
End Class
