' Reads rows of the LotDestination table (its two columns, fldLotID and DestfldKillDestinationID)
' into a DataSet table named LotDestination. The overloads differ on three points: whether they
' open their own connection from Connection.PcsConnectionString or run on one the caller supplies
' (GetRecordLike also takes the caller's transaction), how they filter (no filter, a WHERE built
' from caller parameters using = or LIKE, or a fixed match on both columns), and whether they
' sort. Every sort string passes through BuildOrderBy, which rebuilds it from the two known column
' names. Failures are rethrown as ApplicationException carrying the original exception, except
' ThreadAbortException, which passes through unchanged.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbLotDestination

#Region "Methods..."

    ''' <summary>
    ''' Returns a new clsDsLotDestination holding the rows that match every parameter, read on the
    ''' caller's connection inside the caller's transaction. The caller keeps ownership of both,
    ''' since nothing here commits, rolls back or closes anything. Parameters whose value is a
    ''' String become LIKE tests, so the caller supplies any % or _ wildcards. Every other value,
    ''' including Nothing, becomes an equality test. With no parameters the query returns the whole
    ''' table.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
                            ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter) As clsDsLotDestination

        ' Everything runs inside this Try, including the parameter-name check below. A bad name
        ' therefore surfaces as the wrapped ApplicationException from the general Catch, with its
        ' message prefixed.
        Try

            'build the query
            Dim strSelect As String
            Dim aspParam As SqlParameter
            ' Collects one condition per parameter, in the order the parameters were passed. They
            ' are joined with AND, so a row must satisfy all of them.
            Dim alstrFields As New List(Of String)
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination]"
            For Each aspParam In aspParams
                ' The column name is taken from the parameter name. A name without the @ prefix
                ' could not serve as both column and placeholder, so it is rejected before any SQL
                ' runs.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & aspParam.ParameterName)
                End If
                ' Only values whose runtime type is String get LIKE. For example, @fldLotID with
                ' the Long value 5 yields [fldLotID] = @fldLotID, while the string value 1% under
                ' the same name yields [fldLotID] LIKE @fldLotID.
                If TypeOf aspParam.Value Is String Then
                    ' Trim strips @ from both ends of the name, so @fldLotID becomes the bracketed
                    ' column [fldLotID]. The remaining name must therefore equal a real column of
                    ' LotDestination, or the server rejects the query.
                    alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Zero parameters leave the statement without a WHERE clause, which returns every row.
            If alstrFields.Count > 0 Then
                strSelect &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If

            ' The transaction must be attached because SqlClient refuses to run a command on a
            ' connection with a pending local transaction unless the command's Transaction is that
            ' transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection, stTransaction)

                'set command timeout
                cmdToExecute.CommandTimeout = 30

                'add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                ' The caller's SqlParameter objects were added to this command's collection just
                ' above. A SqlParameter can belong to only one collection at a time, so the same
                ' objects cannot be passed to a second call.
                Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' A fresh typed dataset is created on every call, so the result never shares
                    ' rows with an earlier call. Fill then loads the rows into its table named
                    ' LotDestination.
                    GetRecordLike = New clsDsLotDestination()
                    da.Fill(GetRecordLike, "LotDestination")

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is rather than wrapped, so the abort is not
            ' hidden inside an ApplicationException.
            Throw

        Catch exp As Exception
            ' Wraps any other failure, keeping the original as InnerException and appending its
            ' message. Callers can catch ApplicationException and still reach the underlying SQL
            ' error.
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.GetRecord: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Function


    ''' <summary>
    ''' Loads the whole table into dsDataSet on a connection of its own, opened and disposed within
    ''' the call. Fill creates the LotDestination table when it is absent and does not clear an
    ''' existing one. Repeated calls on one DataSet therefore add the rows again, unless that table
    ''' has a primary key for Fill to match rows on.
    ''' </summary>
    Friend Shared Sub Fill( _
                        ByVal dsDataSet As DataSet)

        Try

            'get the sql string
            Dim strSelect As String
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                            "FROM [LotDestination]"
            Using scConnection As SqlConnection = _
                    New SqlConnection(Connection.PcsConnectionString)

                ' The connection is opened explicitly so it stays open across the command and
                ' adapter below. The Using block releases it however the block exits.
                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                    'set command timeout
                    cmdToExecute.CommandTimeout = 30

                    Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        da.Fill(dsDataSet, "LotDestination")
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub


    ''' <summary>
    ''' Same as the unfiltered Fill, but the rows are ordered by strOrderBy. That string must be one
    ''' or more comma-separated terms naming fldLotID or DestfldKillDestinationID, each optionally
    ''' followed by ASC or DESC.
    ''' </summary>
    Friend Shared Sub FillSort( _
                    ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String)

        Try

            'get the sql string
            Dim strSelect As String
            ' BuildOrderBy runs while the string is built, before the connection is opened, so an
            ' invalid sort expression fails without touching the database. Its exception passes
            ' through the Catch as a wrapped ApplicationException, and a Nothing strOrderBy fails
            ' the same way.
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination] " & _
                        "ORDER BY " & BuildOrderBy(strOrderBy)
            Using scConnection As SqlConnection = _
                    New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                    'set command timeout
                    cmdToExecute.CommandTimeout = 30

                    Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        da.Fill(dsDataSet, "LotDestination")
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows matching all parameters on its own connection, comparing every parameter with
    ''' = whatever its value type. FillLike is the variant that switches string values to LIKE. Each
    ''' parameter name, minus its @, must be a column of LotDestination.
    ''' </summary>
    Friend Shared Sub Fill( _
                        ByVal dsDataSet As DataSet, _
                        ByVal ParamArray aspParams() As SqlParameter)

        Try

            'build the query
            Dim strSelect As String
            Dim aspParam As SqlParameter
            Dim alstrFields As New List(Of String)
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & aspParam.ParameterName)
                End If
                ' For example, parameters @fldLotID and @DestfldKillDestinationID produce WHERE
                ' [fldLotID] = @fldLotID AND [DestfldKillDestinationID] =
                ' @DestfldKillDestinationID.
                alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSelect &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If

            ' A new connection is made on every call, so this overload cannot take part in a
            ' transaction the caller already holds.
            Using scConnection As SqlConnection = _
                    New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                    'set command timeout
                    cmdToExecute.CommandTimeout = 30

                    'add parameters
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        da.Fill(dsDataSet, "LotDestination")
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub


    ''' <summary>
    ''' Combines the parameter filter of Fill with the ordering of FillSort, on its own connection.
    ''' </summary>
    Friend Shared Sub FillSort( _
                    ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String, _
                    ByVal ParamArray aspParams() As SqlParameter)

        Try

            'build the query
            Dim strSelect As String
            Dim aspParam As SqlParameter
            Dim alstrFields As New List(Of String)
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & aspParam.ParameterName)
                End If
                alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSelect &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE because SQL requires that clause
            ' order. With no parameters the result is simply the whole table, sorted.
            strSelect &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scConnection As SqlConnection = _
                    New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                    'set command timeout
                    cmdToExecute.CommandTimeout = 30

                    'add parameters
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        da.Fill(dsDataSet, "LotDestination")
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub


    ''' <summary>
    ''' Like Fill with parameters, but a String value is matched with LIKE, so a value such as 12%
    ''' matches by pattern. Non-string values still use =.
    ''' </summary>
    Friend Shared Sub FillLike( _
                        ByVal dsDataSet As DataSet, _
                        ByVal ParamArray aspParams() As SqlParameter)

        Try

            'build the query
            Dim strSelect As String
            Dim aspParam As SqlParameter
            Dim alstrFields As New List(Of String)
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & aspParam.ParameterName)
                End If
                ' A string value without intended wildcards still goes through LIKE. Any %, _ or [
                ' characters it contains are read as pattern characters rather than literal text.
                If TypeOf (aspParam.Value) Is String Then
                    alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSelect &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If

            Using scConnection As SqlConnection = _
                    New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                    'set command timeout
                    cmdToExecute.CommandTimeout = 30

                    'add parameters
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        da.Fill(dsDataSet, "LotDestination")
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub


    ''' <summary>
    ''' Pattern-matching filter plus validated ordering, on its own connection. The WHERE is built
    ''' exactly as in FillLike and the ORDER BY exactly as in FillSort.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
                        ByVal dsDataSet As DataSet, _
                        ByVal strOrderBy As String, _
                        ByVal ParamArray aspParams() As SqlParameter)

        Try

            'build the query
            Dim strSelect As String
            Dim aspParam As SqlParameter
            Dim alstrFields As New List(Of String)
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSelect &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            ' Traced example: parameter @fldLotID with the value 1% and the sort string fldlotid
            ' desc give SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] WHERE
            ' [fldLotID] LIKE @fldLotID ORDER BY [fldLotID] DESC.
            strSelect &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scConnection As SqlConnection = _
                    New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                    'set command timeout
                    cmdToExecute.CommandTimeout = 30

                    'add parameters
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        da.Fill(dsDataSet, "LotDestination")
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows whose two columns equal both given values, on its own connection. The SQL
    ''' text is fixed and only the two values vary.
    ''' </summary>
    Friend Shared Sub Fill( _
                        ByVal dsDataSet As DataSet, _
                        ByVal lngfldLotID As Long, _
                        ByVal lngDestfldKillDestinationID As Long)

        Try

            'get the sql string
            Dim strSelect As String
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination] " & _
                        "WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
            Using scConnection As SqlConnection = _
                    New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                    'set command timeout
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value, so these Long
                    ' arguments are sent as bigint parameters.
                    cmdToExecute.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                    cmdToExecute.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                    Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        da.Fill(dsDataSet, "LotDestination")
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Fixed two-column match, with the result ordered by strOrderBy after BuildOrderBy has checked
    ''' it.
    ''' </summary>
    Friend Shared Sub FillSort( _
                    ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String, _
                    ByVal lngfldLotID As Long, _
                    ByVal lngDestfldKillDestinationID As Long)

        Try

            'get the sql string
            Dim strSelect As String
            ' The space at the end of the WHERE literal separates the last placeholder from ORDER
            ' BY. Without it the two would run together into one invalid token.
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination] " & _
                        "WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID " & _
                        "ORDER BY " & BuildOrderBy(strOrderBy)
            Using scConnection As SqlConnection = _
                    New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                    'set command timeout
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                    cmdToExecute.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                    Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        da.Fill(dsDataSet, "LotDestination")
                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the whole table on the caller's connection, which this method neither opens nor closes
    ''' itself. SqlDataAdapter.Fill opens a closed connection for the duration of the fill and
    ''' closes it again, and leaves an already-open connection open. No transaction is attached, so
    ''' this overload cannot run on a connection with a pending local transaction.
    ''' </summary>
    Friend Shared Sub Fill( _
                      ByVal dsDataSet As DataSet, _
                      ByVal scConnection As SqlConnection)

        Try

            'get the sql string
            Dim strSelect As String
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination]"
            ' Only the command and adapter are disposed here. The connection remains the caller's
            ' to close.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                'set command timeout
                cmdToExecute.CommandTimeout = 30

                Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    da.Fill(dsDataSet, "LotDestination")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub


    ''' <summary>
    ''' Caller-connection version of the sorted whole-table load. Connection handling is as in the
    ''' Fill overload that takes a connection.
    ''' </summary>
    Friend Shared Sub FillSort( _
                  ByVal dsDataSet As DataSet, _
                  ByVal strOrderBy As String, _
                  ByVal scConnection As SqlConnection)

        Try

            'get the sql string
            Dim strSelect As String
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination] " & _
                        "ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                'set command timeout
                cmdToExecute.CommandTimeout = 30

                Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    da.Fill(dsDataSet, "LotDestination")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection version of the equality filter. The parameter-name rule and the
    ''' no-parameter case are the same as in the Fill overload that opens its own connection.
    ''' </summary>
    Friend Shared Sub Fill( _
                        ByVal dsDataSet As DataSet, _
                        ByVal scConnection As SqlConnection, _
                        ByVal ParamArray aspParams() As SqlParameter)

        Try

            'build the query
            Dim strSelect As String
            Dim aspParam As SqlParameter
            Dim alstrFields As New List(Of String)
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & aspParam.ParameterName)
                End If
                ' The order of the conditions follows the order of the parameters, but it does not
                ' change which rows match.
                alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSelect &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                'set command timeout
                cmdToExecute.CommandTimeout = 30

                'add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    da.Fill(dsDataSet, "LotDestination")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection version that combines the equality filter with validated ordering.
    ''' </summary>
    Friend Shared Sub FillSort( _
                        ByVal dsDataSet As DataSet, _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlConnection, _
                        ByVal ParamArray aspParams() As SqlParameter)

        Try

            'build the query
            Dim strSelect As String
            Dim aspParam As SqlParameter
            Dim alstrFields As New List(Of String)
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & aspParam.ParameterName)
                End If
                alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If alstrFields.Count > 0 Then
                strSelect &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            strSelect &= " ORDER BY " & BuildOrderBy(strOrderBy)


            Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                'set command timeout
                cmdToExecute.CommandTimeout = 30

                'add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    da.Fill(dsDataSet, "LotDestination")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub


    ''' <summary>
    ''' Caller-connection version of FillLike: string values use LIKE and all others use =.
    ''' </summary>
    Friend Shared Sub FillLike( _
                        ByVal dsDataSet As DataSet, _
                        ByVal scConnection As SqlConnection, _
                        ByVal ParamArray aspParams() As SqlParameter)

        Try

            'build the query
            Dim strSelect As String
            Dim aspParam As SqlParameter
            Dim alstrFields As New List(Of String)
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSelect &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                'set command timeout
                cmdToExecute.CommandTimeout = 30

                'add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    da.Fill(dsDataSet, "LotDestination")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub


    ''' <summary>
    ''' Caller-connection version of FillLikeSort. Both the WHERE and the ORDER BY are built the
    ''' same way.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
                    ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal ParamArray aspParams() As SqlParameter)

        Try

            'build the query
            Dim strSelect As String
            Dim aspParam As SqlParameter
            Dim alstrFields As New List(Of String)
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                "Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    alstrFields.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If alstrFields.Count > 0 Then
                strSelect &= " WHERE " & Join(alstrFields.ToArray, " AND ")
            End If
            strSelect &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                'set command timeout
                cmdToExecute.CommandTimeout = 30

                'add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    da.Fill(dsDataSet, "LotDestination")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection version of the fixed two-column match. The connection is left in whatever
    ''' open or closed state it was found in.
    ''' </summary>
    Friend Shared Sub Fill( _
                        ByVal dsDataSet As DataSet, _
                        ByVal scConnection As SqlConnection, _
                        ByVal lngfldLotID As Long, _
                        ByVal lngDestfldKillDestinationID As Long)

        Try

            'get the sql string
            Dim strSelect As String
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination] " & _
                        "WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                'set command timeout
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                cmdToExecute.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    da.Fill(dsDataSet, "LotDestination")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection version of the sorted fixed two-column match. Ordering still goes through
    ''' BuildOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort( _
                    ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal lngfldLotID As Long, _
                    ByVal lngDestfldKillDestinationID As Long)

        Try

            'get the sql string
            Dim strSelect As String
            strSelect = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                        "FROM [LotDestination] " & _
                        "WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID " & _
                        "ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmdToExecute As SqlCommand = New SqlCommand(strSelect, scConnection)

                'set command timeout
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                cmdToExecute.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                Using da As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    da.Fill(dsDataSet, "LotDestination")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException( _
                        "clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Turns a caller sort string into ORDER BY text by parsing each comma-separated term and
    ''' writing it back out from fixed pieces, so the caller's raw text never reaches the SQL. Any
    ''' term that does not parse rejects the whole string. Example: " lotdestination.fldlotid
    ''' desc,[DestfldKillDestinationID]" becomes "[fldLotID] DESC, [DestfldKillDestinationID]".
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String

        Dim alstrTerms As New List(Of String)
        ' Split keeps empty pieces. An empty string, a doubled comma or a trailing comma therefore
        ' yields an empty term that fails the pattern, and a Nothing argument throws from Split
        ' itself.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' The pattern allows surrounding spaces, an optional table prefix LotDestination
            ' followed by a dot (each part optionally bracketed), and one of the two column names
            ' with optional brackets. An optional ASC or DESC may follow after whitespace, and
            ' matching ignores case.
            Dim mTerm As Match = Regex.Match(strTerm, _
                        "^\s*(?:\[?LotDestination\]?\s*\.\s*)?\[?(fldLotID|DestfldKillDestinationID)\]?(?:\s+(ASC|DESC))?\s*$", _
                        RegexOptions.IgnoreCase)
            ' Whichever term fails, the message quotes the full original string.
            If Not mTerm.Success Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strTermSql As String
            ' The regex matched without regard to case, so this comparison must ignore case too.
            ' Group 1 can only hold one of the two column names, so any match other than fldLotID
            ' is DestfldKillDestinationID.
            If String.Equals(mTerm.Groups(1).Value, "fldLotID", StringComparison.OrdinalIgnoreCase) Then
                strTermSql = "[fldLotID]"
            Else
                strTermSql = "[DestfldKillDestinationID]"
            End If
            ' Group 2 succeeds only when a direction was written, and it is upper-cased so that
            ' desc becomes DESC. Without a direction, SQL Server sorts ascending.
            If mTerm.Groups(2).Success Then
                strTermSql &= " " & mTerm.Groups(2).Value.ToUpperInvariant()
            End If
            alstrTerms.Add(strTermSql)
        Next
        ' Terms keep the caller's order, which sets sort precedence: the first term is the primary
        ' sort and later terms only break ties.
        Return Join(alstrTerms.ToArray, ", ")

    End Function

#End Region

End Class
