Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSalesShift

    ''' <summary>
    ''' Checks that a sort order only names columns of the SalesShift table.
    ''' </summary>
    ''' <param name="strOrderBy">String: Sort order.</param>
    ''' <returns>String: The checked sort order.</returns>
    ''' <remarks>If the sort order is not valid, ApplicationException is thrown.</remarks>
    Private Shared Function CheckSalesShiftOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' Terms are split on commas and checked one by one. "fldSalesShiftClosed,
        ' fldSalesShiftOpenDate DESC" passes because both terms pass, while an empty term, as
        ' from a trailing comma, fails.
        For Each sTerm As String In strOrderBy.Split(","c)
            ' The sort text goes into the SQL as written, not as a parameter, so this pattern
            ' is what keeps it to the six SalesShift columns. Each term may have an optional
            ' SalesShift. prefix, optional square brackets and ASC or DESC, in any letter
            ' case. For example "[SalesShift].[fldSalesShiftOpenDate] desc" passes, while an
            ' expression, a function call or a second statement fails.
            If Not Regex.IsMatch(sTerm, "^\s*(\[?SalesShift\]?\.)?\[?(fldSalesShiftID|fldSalesShiftOpenDate|fldSalesShiftCloseDate|fldSalesShiftClosed|fldSalesShiftComputerName|fldSalesShiftNote)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                ' The message quotes the whole sort text, not only the term that failed. It is
                ' thrown inside the callers' Try blocks, so it reaches them wrapped in a
                ' second ApplicationException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The text is returned exactly as given, spacing and case included, and is not rebuilt
        ' from the match.
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Returns data from the SalesShift table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: SQL database connection.</param>
    ''' <returns>Tables.clsDsSalesShift</returns>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShift
        Dim sSQL As String
        Dim aList As List(Of String)
        Dim spParam As SqlParameter
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' Create the WHERE clause using the supplied parameters
            aList = New List(Of String)
            ' Each parameter name, less its '@', is used as the column name, so callers must
            ' name parameters after SalesShift columns. With no parameters no WHERE clause is
            ' added and every row is read. Passing Nothing instead of an array fails here and
            ' is reported through the catch below.
            For Each spParam In aspParams
                ' The same name is written into the SQL as the placeholder, so it must start
                ' with '@' for SQL Server to read it as a parameter. This exception is raised
                ' inside the Try and comes back wrapped with the method prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example "@fldSalesShiftClosed" gives "[fldSalesShiftClosed] =
                ' @fldSalesShiftClosed". All conditions are joined with AND, so a row must
                ' meet every one.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' If there is a WHERE clause, append it to the SQL
            If aList.Count > 0 Then sSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            ' The caller's connection is used as it is: if it is closed, Fill opens it and
            ' closes it again afterwards. stTransaction may be Nothing, but if the connection
            ' has a pending transaction, SqlCommand requires that transaction here.
            Using cmdData As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
                ' Thirty seconds, the value every query in this class uses. A slower query
                ' fails with a timeout, which is reported through the catch below.
                cmdData.CommandTimeout = 30
                ' Add WHERE parameters
                cmdData.Parameters.AddRange(aspParams)
                ' The caller's parameter objects are now attached to this command. A
                ' SqlParameter can belong to only one parameter collection, so callers should
                ' build new ones for each call. An empty result leaves the SalesShift table
                ' with no rows rather than raising an error.
                Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                    ' Create table adapter
                    GetDataSet = New clsDsSalesShift
                    ' Create dataset
                    adToN.Fill(GetDataSet, "SalesShift")
                    ' Load data
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is passed on as itself so it is not wrapped below. It would
            ' be raised again at the end of any catch anyway.
            Throw
        Catch ex As Exception
            ' Every other failure, including the checks thrown above, is wrapped here. The
            ' original stays as InnerException and its message is appended after the method
            ' prefix.
            Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from the SalesShift table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: SQL database connection.</param>
    ''' <param name="stTransaction">SQLTransaction: Optional transaction to assign query.</param>
    ''' <returns>Tables.clsDsSalesShift</returns>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShift
        Dim sSQL As String
        Dim aList As List(Of String)
        Dim spParam As SqlParameter
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' Create the WHERE clause using the supplied parameters
            aList = New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' If there is a WHERE clause, append it to the SQL
            If aList.Count > 0 Then sSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            ' Handle the sort order.
            sSQL &= " ORDER BY " & CheckSalesShiftOrderBy(strOrderBy)
            ' The sort text was checked and appended after the WHERE clause before any command
            ' is made, so an unlisted column fails without a round trip to the server.
            Using cmdData As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                ' Add WHERE parameters
                cmdData.Parameters.AddRange(aspParams)
                Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                    ' Create table adapter
                    GetDataSetSort = New clsDsSalesShift
                    ' Create dataset
                    adToN.Fill(GetDataSetSort, "SalesShift")
                    ' Load data
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This prefix names GetDataSet, as the other read methods on a caller's connection
            ' do. The prefix alone does not tell which of them failed; the inner exception and
            ' stack trace do.
            Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from the SalesShift table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: SQL database connection.</param>
    ''' <returns>Tables.clsDsSalesShift</returns>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShift
        Dim sSQL As String
        Dim aList As List(Of String)
        Dim spParam As SqlParameter
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' Create the WHERE clause using the supplied parameters
            aList = New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice rests on the .NET type of Value, not on SqlDbType. A String value
                ' is matched with LIKE, so the caller supplies any wildcards: "POS%" matches
                ' every computer name starting with POS. Underscores and square brackets in
                ' the value also act as pattern characters.
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Any other value uses "=", and this includes DBNull.Value. Under SQL
                    ' Server's default ANSI_NULLS setting "= NULL" matches no row, so a null
                    ' value finds nothing.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' If there is a WHERE clause, append it to the SQL
            If aList.Count > 0 Then sSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            Using cmdData As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                ' Add WHERE parameters
                cmdData.Parameters.AddRange(aspParams)
                Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                    ' Create table adapter
                    GetDataSetLike = New clsDsSalesShift
                    ' Create dataset
                    adToN.Fill(GetDataSetLike, "SalesShift")
                    ' Load data
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Same GetDataSet prefix as the other read methods on a caller's connection.
            Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from the SalesShift table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: SQL database connection.</param>
    ''' <param name="stTransaction">SQLTransaction: Optional transaction to assign query.</param>
    ''' <returns>Tables.clsDsSalesShift</returns>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShift
        Dim sSQL As String
        Dim aList As List(Of String)
        Dim spParam As SqlParameter
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' Create the WHERE clause using the supplied parameters
            aList = New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same rule as in GetDataSetLike: String values use LIKE with caller-supplied
                ' wildcards, and all other values use "=".
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' If there is a WHERE clause, append it to the SQL
            If aList.Count > 0 Then sSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            ' Handle the sort order.
            sSQL &= " ORDER BY " & CheckSalesShiftOrderBy(strOrderBy)
            ' The ORDER BY text was checked above, so only a valid order reaches the command.
            Using cmdData As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                ' Add WHERE parameters
                cmdData.Parameters.AddRange(aspParams)
                Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                    ' Create table adapter
                    GetDataSetLikeSort = New clsDsSalesShift
                    ' Create dataset
                    adToN.Fill(GetDataSetLikeSort, "SalesShift")
                    ' Load data
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Same GetDataSet prefix as the other read methods on a caller's connection.
            Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns data from the SalesShift table.
    ''' </summary>
    ''' <param name="lngfldSalesShiftID">Long: Value for SalesShiftID.</param>
    ''' <returns>Tables.clsDsSalesShift</returns>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSalesShiftID As Long) As clsDsSalesShift
        ' The ID goes in as a parameter, and AddWithValue infers bigint from the Long. An
        ' unknown ID gives a data set whose SalesShift table has no rows.
        Dim sSQL As String
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift] WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using cmdData As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                ' Add WHERE parameters
                cmdData.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                    ' Create table adapter
                    GetDataSet = New clsDsSalesShift
                    ' Create dataset
                    adToN.Fill(GetDataSet, "SalesShift")
                    ' Load data
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns one record from the SalesShift table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: SQL database connection.</param>
    ''' <param name="lngfldSalesShiftID">Long: Value for SalesShiftID.</param>
    ''' <returns>Tables.clsDsSalesShift</returns>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSalesShiftID As Long) As clsDsSalesShift
        ' Same query as GetDataSet by ID. The whole data set is returned, and nothing beyond
        ' the ID condition limits it to one row.
        Dim sSQL As String
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift] WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using cmdData As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                ' Add WHERE parameters
                cmdData.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                ' When the ID is not found, the returned data set is not Nothing; its
                ' SalesShift table simply has no rows.
                Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                    ' Create table adapter
                    GetRecord = New clsDsSalesShift
                    ' Create dataset
                    adToN.Fill(GetRecord, "SalesShift")
                    ' Load data
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetRecord: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns one record from the SalesShift table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: SQL database connection.</param>
    ''' <param name="stTransaction">SQLTransaction: Optional transaction to assign query.</param>
    ''' <returns>Tables.clsDsSalesShift</returns>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShift
        ' Every row that matches all the parameters is returned, not just the first. With no
        ' parameters that is the whole table.
        Dim sSQL As String
        Dim aList As List(Of String)
        Dim spParam As SqlParameter
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' Create the WHERE clause using the supplied parameters
            aList = New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' If there is a WHERE clause, append it to the SQL
            If aList.Count > 0 Then sSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            Using cmdData As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                ' Add WHERE parameters
                cmdData.Parameters.AddRange(aspParams)
                Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                    ' Create table adapter
                    GetRecord = New clsDsSalesShift
                    ' Create dataset
                    adToN.Fill(GetRecord, "SalesShift")
                    ' Load data
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.GetRecord: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns one record from the SalesShift table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: SQL database connection.</param>
    ''' <param name="stTransaction">SQLTransaction: Optional transaction to assign query.</param>
    ''' <returns>Tables.clsDsSalesShift</returns>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShift
        ' String values use LIKE as in GetDataSetLike, so one pattern can return many rows.
        Dim sSQL As String
        Dim aList As List(Of String)
        Dim spParam As SqlParameter
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' Create the WHERE clause using the supplied parameters
            aList = New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' If there is a WHERE clause, append it to the SQL
            If aList.Count > 0 Then sSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            Using cmdData As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                ' Add WHERE parameters
                cmdData.Parameters.AddRange(aspParams)
                Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                    ' Create table adapter
                    GetRecordLike = New clsDsSalesShift
                    ' Create dataset
                    adToN.Fill(GetRecordLike, "SalesShift")
                    ' Load data
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The prefix names GetRecord, the same as the exact-match GetRecord methods.
            Throw New ApplicationException("clsDbSalesShift.GetRecord: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fills a data set with the records of the SalesShift table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet: Values for dataset.</param>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet)
        ' Opens its own connection from Connection.PcsConnectionString, so this read runs
        ' outside any transaction a caller holds on another connection.
        Dim sSQL As String
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()
                ' The connection is opened explicitly here. The Using block closes it even if
                ' Fill throws, so the explicit Close below runs only on success.
                Using cmdData As SqlCommand = New SqlCommand(sSQL, cnConnection)
                    cmdData.CommandTimeout = 30
                    ' Rows are added to the caller's data set without clearing it first. If
                    ' its SalesShift table has a primary key, a row with an existing key
                    ' overwrites the stored values; without one, repeated calls add the rows
                    ' again.
                    Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                        ' Create table adapter
                        adToN.Fill(dsDataSet, "SalesShift")
                        ' Fill dataset
                    End Using
                End Using
                ' Close database connection
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with the sorted records of the SalesShift table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet: Values for dataset.</param>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Dim sSQL As String
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift] ORDER BY " & CheckSalesShiftOrderBy(strOrderBy)
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()
                Using cmdData As SqlCommand = New SqlCommand(sSQL, cnConnection)
                    cmdData.CommandTimeout = 30
                    Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                        ' Create table adapter
                        adToN.Fill(dsDataSet, "SalesShift")
                        ' Fill dataset
                    End Using
                End Using
                ' Close database connection
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The prefix names Fill for every Fill variant, sorted or filtered alike.
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with records from the SalesShift table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet: Values for dataset.</param>
    ''' <param name="aspParams">SqlParameter(): Parameter values.</param>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Dim sSQL As String
        Dim aList As List(Of String)
        Dim spParam As SqlParameter
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' Create the WHERE clause using the supplied parameters
            aList = New List(Of String)
            ' Same name-to-column rule as in GetDataSet. With no parameters there is no WHERE
            ' clause, and the whole table is added to the data set.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' If there is a WHERE clause, append it to the SQL
            If aList.Count > 0 Then sSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            ' A new connection is made for each call, so filtered reads here never see a
            ' caller's uncommitted changes made on another connection.
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()
                Using cmdData As SqlCommand = New SqlCommand(sSQL, cnConnection)
                    cmdData.CommandTimeout = 30
                    ' Add WHERE parameters
                    cmdData.Parameters.AddRange(aspParams)
                    Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                        ' Create table adapter
                        adToN.Fill(dsDataSet, "SalesShift")
                        ' Fill dataset
                    End Using
                End Using
                ' Close database connection
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with sorted records from the SalesShift table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet: Values for dataset.</param>
    ''' <param name="aspParams">SqlParameter(): Parameter values.</param>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Dim sSQL As String
        Dim aList As List(Of String)
        Dim spParam As SqlParameter
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' Create the WHERE clause using the supplied parameters
            aList = New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' If there is a WHERE clause, append it to the SQL
            If aList.Count > 0 Then sSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            ' Handle the sort order.
            sSQL &= " ORDER BY " & CheckSalesShiftOrderBy(strOrderBy)
            ' The ORDER BY was checked above, so this connection opens only for a valid sort
            ' order.
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()
                Using cmdData As SqlCommand = New SqlCommand(sSQL, cnConnection)
                    cmdData.CommandTimeout = 30
                    ' Add WHERE parameters
                    cmdData.Parameters.AddRange(aspParams)
                    Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                        ' Create table adapter
                        adToN.Fill(dsDataSet, "SalesShift")
                        ' Fill dataset
                    End Using
                End Using
                ' Close database connection
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with records from the SalesShift table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet: Values for dataset.</param>
    ''' <param name="aspParams">SqlParameter(): Parameter values.</param>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Dim sSQL As String
        Dim aList As List(Of String)
        Dim spParam As SqlParameter
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' Create the WHERE clause using the supplied parameters
            aList = New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value is matched with LIKE, so the caller adds wildcards such as
                ' "%". Non-strings, DBNull.Value included, use "=".
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' If there is a WHERE clause, append it to the SQL
            If aList.Count > 0 Then sSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            ' Filtered rows are added to whatever the data set already holds; nothing is
            ' removed first.
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()
                Using cmdData As SqlCommand = New SqlCommand(sSQL, cnConnection)
                    cmdData.CommandTimeout = 30
                    ' Add WHERE parameters
                    cmdData.Parameters.AddRange(aspParams)
                    Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                        ' Create table adapter
                        adToN.Fill(dsDataSet, "SalesShift")
                        ' Fill dataset
                    End Using
                End Using
                ' Close database connection
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with sorted records from the SalesShift table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet: Values for dataset.</param>
    ''' <param name="aspParams">SqlParameter(): Parameter values.</param>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Dim sSQL As String
        Dim aList As List(Of String)
        Dim spParam As SqlParameter
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' Create the WHERE clause using the supplied parameters
            aList = New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same LIKE-or-equals rule as in FillLike, decided by the .NET type of each
                ' value.
                If TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' If there is a WHERE clause, append it to the SQL
            If aList.Count > 0 Then sSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            ' Handle the sort order.
            sSQL &= " ORDER BY " & CheckSalesShiftOrderBy(strOrderBy)
            ' The sort was checked before this point, so a bad column name fails before a
            ' connection is made.
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()
                Using cmdData As SqlCommand = New SqlCommand(sSQL, cnConnection)
                    cmdData.CommandTimeout = 30
                    ' Add WHERE parameters
                    cmdData.Parameters.AddRange(aspParams)
                    Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                        ' Create table adapter
                        adToN.Fill(dsDataSet, "SalesShift")
                        ' Fill dataset
                    End Using
                End Using
                ' Close database connection
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with a specific record from the SalesShift table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet: Values for dataset.</param>
    ''' <param name="lngfldSalesShiftID">Long: Value for SalesShiftID.</param>
    ''' <remarks>If error occurs, ApplicationException is thrown.</remarks>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldSalesShiftID As Long)
        ' Fills the single matching row. An unknown ID adds nothing and leaves rows already in
        ' the data set in place.
        Dim sSQL As String
        Try
            ' Create the SELECT statement to obtain data from the table
            sSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift] WHERE [fldSalesShiftID] = @fldSalesShiftID"
            ' Own connection and no transaction, as in the other Fill methods.
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Open database connection
                cnConnection.Open()
                Using cmdData As SqlCommand = New SqlCommand(sSQL, cnConnection)
                    ' Thirty seconds, as everywhere in this class.
                    cmdData.CommandTimeout = 30
                    ' Add WHERE parameters
                    cmdData.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                    Using adToN As SqlDataAdapter = New SqlDataAdapter(cmdData)
                        ' Create table adapter
                        adToN.Fill(dsDataSet, "SalesShift")
                        ' Fill dataset
                    End Using
                End Using
                ' Close database connection
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & ex.Message, ex)
        End Try
    End Sub

End Class
