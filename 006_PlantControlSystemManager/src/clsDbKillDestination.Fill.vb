Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKillDestination

#Region " Data Access Methods "

    ''' <summary>
    ''' Retrieves data to populate a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldKillDestinationID As Long)
        ' This overload owns its connection. It opens one from Connection.PcsConnectionString, and
        ' the Using blocks close and dispose it whether the fill succeeds or fails.
        Try
            ' Retrieve the record with the given ID.
            Const strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination] " & _
             "WHERE [fldKillDestinationID] = @fldKillDestinationID"

            ' Open connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Create command and add parameters.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The timeout is in seconds. When it is exceeded, SqlClient throws a
                    ' SqlException, which is wrapped below.
                    scCommand.CommandTimeout = 30
                    ' A Long value makes AddWithValue send a bigint parameter, so the ID is bound
                    ' and never spliced into the SQL text.
                    scCommand.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
                    ' Fill the DataSet.
                    Using daDataAdaptor As New SqlDataAdapter(scCommand)
                        ' Fill adds rows to the "KillDestination" table and creates it with these
                        ' columns if absent, even when no row matches. On an existing table
                        ' without a primary key, repeated calls append duplicate rows. With a key,
                        ' matching rows are refreshed.
                        daDataAdaptor.Fill(dsDataSet, "KillDestination")
                    End Using
                End Using
                ' Close connection.
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' This clause must stay ahead of the general Exception clause so that a thread abort
            ' propagates as itself instead of being wrapped.
            Throw
        Catch exp As Exception
            ' Every other failure, including SQL errors, timeouts and rejected sort expressions,
            ' reaches the caller as ApplicationException with the original kept as InnerException.
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="strOrderBy">Order by column name and optional ASC/DESC.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldKillDestinationID As Long)
        ' The sort text is validated and rebuilt before any SQL is built, and inside the Try. A
        ' bad column or direction, an empty string or Nothing therefore reaches the caller as
        ' ApplicationException, and no query is sent.
        Try
            strOrderBy = KillDestinationOrderBy(strOrderBy)
            ' Retrieve the record with the given ID.
            Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination] " & _
             "WHERE [fldKillDestinationID] = @fldKillDestinationID" & _
            " ORDER BY " & strOrderBy

            ' Open connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Create command and add parameters.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
                    ' Fill the DataSet.
                    Using daDataAdaptor As New SqlDataAdapter(scCommand)
                        daDataAdaptor.Fill(dsDataSet, "KillDestination")
                    End Using
                End Using
                ' Close connection.
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
        ' The caller owns scConnection, and it is neither opened nor disposed here. If it is
        ' closed, the adapter opens it for the fill and closes it again. If it is open, it stays
        ' open.
        Try
            ' Retrieve all records.
            Const strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination]"

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    ' With no WHERE clause the whole table is loaded.
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="strOrderBy">Order by column name and optional ASC/DESC.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        Try
            ' Validation comes first, so a rejected sort expression sends no query and surfaces
            ' wrapped in ApplicationException.
            strOrderBy = KillDestinationOrderBy(strOrderBy)
            ' Retrieve all records.
            Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination]" & _
             " ORDER BY " & strOrderBy

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    ''' <param name="aspParams">Optional parameters which specify optional filter and sort criteria.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This overload uses the caller's connection and exact matching for every filter value.
        Try
            ' Retrieve all records.
            Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination]"

            ' If parameters are supplied, Then add WHERE clause on parameter columns.
            Dim aryWhereList As New List(Of String)
            ' Each parameter becomes one condition on the column named by the parameter, and the
            ' conditions are joined with AND. Example: @fldKillDestinationActive and
            ' @fldKillDestinationCode give "WHERE [fldKillDestinationActive] =
            ' @fldKillDestinationActive AND [fldKillDestinationCode] = @fldKillDestinationCode".
            For Each sprmParameter As SqlParameter In aspParams
                ' The name is checked before it is used as SQL text, so every condition refers to
                ' a placeholder that matches a real parameter name.
                If Not sprmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParameter.ParameterName)
                ' Trim strips '@' from both ends, so the parameter name minus its prefix must be
                ' exactly a column name of the table.
                aryWhereList.Add("[" & sprmParameter.ParameterName.Trim("@"c) & "] = " & sprmParameter.ParameterName)
            Next
            ' With no parameters the ParamArray is empty, no WHERE is added, and every row is
            ' returned.
            If aryWhereList.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereList.ToArray, " AND ")

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects join this command's collection. SqlClient will
                ' not add a parameter that another collection still holds, so each call needs
                ' fresh parameter objects.
                scCommand.Parameters.AddRange(aspParams)
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="strOrderBy">Order by column name and optional ASC/DESC.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    ''' <param name="aspParams">Optional parameters which specify optional filter and sort criteria.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' The sort is validated before the filter is built. A failure here means no SQL is
            ' assembled at all.
            strOrderBy = KillDestinationOrderBy(strOrderBy)
            ' Retrieve all records
            Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination]"

            ' If parameters are supplied, Then add WHERE clause on parameter columns.
            Dim aryWhereList As New List(Of String)
            For Each sprmParameter As SqlParameter In aspParams
                If Not sprmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParameter.ParameterName)
                aryWhereList.Add("[" & sprmParameter.ParameterName.Trim("@"c) & "] = " & sprmParameter.ParameterName)
            Next
            If aryWhereList.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereList.ToArray, " AND ")

            ' ORDER BY must follow the WHERE clause, so this append has to stay after the filter
            ' step.
            strSQL &= " ORDER BY " & strOrderBy

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet, using LIKE on string parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    ''' <param name="aspParams">Optional parameters which specify optional filter and sort criteria.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This overload is the same as the filtered Fill, except that String values are matched
        ' with LIKE.
        Try
            ' Retrieve all records.
            Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination]"

            ' If parameters are supplied, Then add WHERE clause on parameter columns.
            Dim aryWhereList As New List(Of String)
            For Each sprmParameter As SqlParameter In aspParams
                If Not sprmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParameter.ParameterName)
                ' Only values whose runtime type is String use LIKE, so the caller puts any % or _
                ' wildcards in the value. Example: "North%" for @fldKillDestinationName matches
                ' names starting with "North". A string without wildcards behaves like an equality
                ' test.
                If TypeOf sprmParameter.Value Is String Then
                    aryWhereList.Add("[" & sprmParameter.ParameterName.Trim("@"c) & "] LIKE " & sprmParameter.ParameterName)
                Else
                    ' Non-string values, including DBNull, use '='. Under the default ANSI_NULLS
                    ' setting, "= NULL" matches no row.
                    aryWhereList.Add("[" & sprmParameter.ParameterName.Trim("@"c) & "] = " & sprmParameter.ParameterName)
                End If
            Next
            If aryWhereList.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereList.ToArray, " AND ")

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet, using LIKE on string parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="strOrderBy">Order by column name and optional ASC/DESC.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    ''' <param name="aspParams">Optional parameters which specify optional filter and sort criteria.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Validation comes first. A rejected sort surfaces wrapped in ApplicationException
            ' before any SQL is built.
            strOrderBy = KillDestinationOrderBy(strOrderBy)
            ' Retrieve all records.
            Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination]"

            ' If parameters are supplied, Then add WHERE clause on parameter columns.
            Dim aryWhereList As New List(Of String)
            For Each sprmParameter As SqlParameter In aspParams
                If Not sprmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParameter.ParameterName)
                ' Same rule as FillLike: String values use LIKE with caller-supplied wildcards,
                ' and everything else uses '='.
                If TypeOf sprmParameter.Value Is String Then
                    aryWhereList.Add("[" & sprmParameter.ParameterName.Trim("@"c) & "] LIKE " & sprmParameter.ParameterName)
                Else
                    aryWhereList.Add("[" & sprmParameter.ParameterName.Trim("@"c) & "] = " & sprmParameter.ParameterName)
                End If
            Next
            If aryWhereList.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereList.ToArray, " AND ")

            ' The ORDER BY goes after the WHERE clause, as SQL requires.
            strSQL &= " ORDER BY " & strOrderBy

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldKillDestinationID As Long)
        ' This overload reads a single ID over the caller's connection and leaves the connection's
        ' state as the caller set it.
        Try
            ' Retrieve the record with the given ID.
            Const strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination] " & _
             "WHERE [fldKillDestinationID] = @fldKillDestinationID"

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The ID is bound as a bigint parameter rather than written into the SQL text.
                scCommand.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="strOrderBy">Order by column name and optional ASC/DESC.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldKillDestinationID As Long)
        Try
            ' The sort is validated before the SQL is built.
            strOrderBy = KillDestinationOrderBy(strOrderBy)
            ' Retrieve the record with the given ID.
            Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination] " & _
             "WHERE [fldKillDestinationID] = @fldKillDestinationID" & _
            " ORDER BY " & strOrderBy

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    ''' <param name="stTransaction">The SqlTransaction to be used.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        ' stTransaction must be the transaction pending on scConnection. SqlClient rejects a
        ' command on a connection with an open local transaction unless that transaction is set on
        ' the command. Setting it here also lets the read see that transaction's uncommitted
        ' changes.
        Try
            ' Retrieve all records.
            Const strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination]"

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="strOrderBy">Order by column name and optional ASC/DESC.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    ''' <param name="stTransaction">The SqlTransaction to be used.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            ' The sort is validated before the SQL is built. stTransaction must belong to
            ' scConnection.
            strOrderBy = KillDestinationOrderBy(strOrderBy)
            ' Retrieve all records.
            Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination]" & _
             " ORDER BY " & strOrderBy

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    ''' <param name="stTransaction">The SqlTransaction to be used.</param>
    ''' <param name="aspParams">Optional parameters which specify optional filter and sort criteria.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This overload runs inside the caller's transaction and combines the filter parameters
        ' with AND, using exact matching.
        Try
            ' Retrieve all records.
            Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination]"

            ' If parameters are supplied, Then add WHERE clause on parameter columns.
            Dim aryWhereList As New List(Of String)
            For Each sprmParameter As SqlParameter In aspParams
                If Not sprmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParameter.ParameterName)
                aryWhereList.Add("[" & sprmParameter.ParameterName.Trim("@"c) & "] = " & sprmParameter.ParameterName)
            Next
            ' With an empty ParamArray there is no WHERE clause, so every row is read within the
            ' transaction.
            If aryWhereList.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereList.ToArray, " AND ")

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="strOrderBy">Order by column name and optional ASC/DESC.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    ''' <param name="stTransaction">The SqlTransaction to be used.</param>
    ''' <param name="aspParams">Optional parameters which specify optional filter and sort criteria.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' The sort is validated first, and the ORDER BY is appended after any WHERE clause
            ' below.
            strOrderBy = KillDestinationOrderBy(strOrderBy)
            ' Retrieve all records
            Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination]"

            ' If parameters are supplied, Then add WHERE clause on parameter columns.
            Dim aryWhereList As New List(Of String)
            For Each sprmParameter As SqlParameter In aspParams
                If Not sprmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParameter.ParameterName)
                aryWhereList.Add("[" & sprmParameter.ParameterName.Trim("@"c) & "] = " & sprmParameter.ParameterName)
            Next
            If aryWhereList.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereList.ToArray, " AND ")

            ' The ORDER BY must follow the WHERE clause built above.
            strSQL &= " ORDER BY " & strOrderBy

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves data to populate a DataSet, using LIKE on string parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled with data.</param>
    ''' <param name="scConnection">The SqlConnection to be used.</param>
    ''' <param name="stTransaction">The SqlTransaction to be used.</param>
    ''' <param name="aspParams">Optional parameters which specify optional filter and sort criteria.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This overload runs inside the caller's transaction. String values use LIKE and all other
        ' values use '='.
        Try
            ' Retrieve all records.
            Dim strSQL As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], " & _
             "[fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], " & _
             "[fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], " & _
             "[fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
             "FROM [KillDestination]"

            ' If parameters are supplied, Then add WHERE clause on parameter columns.
            Dim aryWhereList As New List(Of String)
            For Each sprmParameter As SqlParameter In aspParams
                If Not sprmParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmParameter.ParameterName)
                ' Only String values get LIKE, so wildcards come from the caller's value, and
                ' DBNull falls to '=', which matches no row.
                If TypeOf sprmParameter.Value Is String Then
                    aryWhereList.Add("[" & sprmParameter.ParameterName.Trim("@"c) & "] LIKE " & sprmParameter.ParameterName)
                Else
                    aryWhereList.Add("[" & sprmParameter.ParameterName.Trim("@"c) & "] = " & sprmParameter.ParameterName)
                End If
            Next
            If aryWhereList.Count > 0 Then strSQL &= " WHERE " & Join(aryWhereList.ToArray, " AND ")

            ' Create command and add parameters.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' These parameter objects now belong to this command's collection and cannot be
                ' added to another command.
                scCommand.Parameters.AddRange(aspParams)
                ' Fill the DataSet.
                Using daDataAdaptor As New SqlDataAdapter(scCommand)
                    daDataAdaptor.Fill(dsDataSet, "KillDestination")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbKillDestination.Fill: Error retrieving data from table ""KillDestination"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' This is the sort whitelist used by KillDestinationOrderBy, and it mirrors the SELECT list. A
    ''' column added to the queries cannot be sorted on until it is added here too.
    ''' </summary>
    Private Shared ReadOnly astrKillDestinationSortColumns() As String = {"fldKillDestinationID", "fldKillDestinationCode", "fldKillDestinationName", _
     "fldKillDestinationAddress", "fldKillDestinationCity", "fldKillDestinationState", "fldKillDestinationPostcode", _
     "fldKillDestinationTel", "fldKillDestinationActive", "fldKillDestinationFax", "fldKillDestinationEmail", _
     "fldKillDestinationWeb", "fldKillDestinationABN", "fldKillDestinationContact1", "fldKillDestinationContact2"}

    ''' <summary>
    ''' Builds an ORDER BY list from column names of the table, each with optional ASC/DESC.
    ''' </summary>
    Private Shared Function KillDestinationOrderBy(ByVal strOrderBy As String) As String
        ' The result is rebuilt only from whitelist entries and the literal words ASC and DESC, so
        ' no caller text is copied into the ORDER BY clause.
        Dim aryTerms As New List(Of String)
        ' Terms are separated by commas. An empty term, from a trailing comma or an empty input,
        ' has no parts and is rejected below. A Nothing input throws on Split.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' A null separator array splits on any whitespace, and RemoveEmptyEntries drops runs
            ' of blanks, so "  fldKillDestinationName   DESC " gives exactly two parts.
            Dim astrParts() As String = strTerm.Split(CType(Nothing, Char()), StringSplitOptions.RemoveEmptyEntries)
            ' One part is a bare column and two parts are a column and a direction. Anything
            ' longer, such as "fldKillDestinationName DESC x", is rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            ' One pair of surrounding brackets is removed, so "[fldKillDestinationCode]" and
            ' "fldKillDestinationCode" are both accepted.
            If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            Dim strMatch As String = Nothing
            For Each strKnown As String In astrKillDestinationSortColumns
                ' Matching ignores case, but the whitelist spelling is what gets emitted. The list
                ' entries are distinct, so at most one can match.
                If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strKnown
            Next
            If strMatch Is Nothing Then Throw New ArgumentException("Invalid sort column: " & strColumn)
            ' Brackets are put back around the whitelisted name, not around the caller's text.
            Dim strItem As String = "[" & strMatch & "]"
            ' With no direction the term is left bare, and SQL Server sorts it ascending.
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strItem &= " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strItem &= " DESC"
                Else
                    Throw New ArgumentException("Invalid sort direction: " & astrParts(1))
                End If
            End If
            ' A column named twice is not rejected here and appears twice in the result.
            aryTerms.Add(strItem)
        Next
        ' Example: "fldkilldestinationname desc, [fldKillDestinationCode]" gives
        ' "[fldKillDestinationName] DESC, [fldKillDestinationCode]".
        Return Join(aryTerms.ToArray, ", ")
    End Function

#End Region

End Class
