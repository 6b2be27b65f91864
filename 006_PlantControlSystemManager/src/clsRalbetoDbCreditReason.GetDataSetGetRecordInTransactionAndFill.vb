Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCreditReason

    ' <summary>Checks that a sort clause only holds column names with an optional direction</summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' Each sort item is a bracketed name or a run of word characters. It may be dotted
        ' into parts and may end with ASC or DESC after whitespace. Outside brackets only word
        ' characters, dots, commas and whitespace can appear. A bracketed part may hold any
        ' character but a closing bracket.
        Dim strItem As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?"
        ' The pattern is anchored at both ends and needs at least one item, so an empty
        ' string, whitespace alone or a trailing comma fails. "CreditReasonActive DESC,
        ' [CreditReasonID]" passes. IgnoreCase lets "asc" and "desc" through as well.
        Dim strPattern As String = "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$"

        ' Nothing is rejected here rather than concatenated, so a missing sort never produces
        ' a bare ORDER BY. Every caller invokes this inside its Try, so the throw reaches the
        ' caller wrapped in a second ApplicationException.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        ' The input is returned unchanged, not rebuilt, so the SQL gets the caller's exact
        ' text, spacing and case included.
        Return strOrderBy
    End Function

    ' <summary>Returns all records as a data set, resorting</summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsCreditReason
        ' ThreadAbortException is rethrown as is, not wrapped, so callers and the runtime
        ' still see the abort type. Every other failure, an invalid sort included, comes back
        ' as an ApplicationException with the cause as InnerException.
        Try
            ' Define command
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason] " & _
                                   "ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Define parameters
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds is half the SqlCommand default of thirty, and every query in
                ' this class uses it.
                scmCommand.CommandTimeout = 15

                ' Execute command
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Create data set and fill with records
                    GetDataSetSort = New clsRalbetoDsCreditReason()
                    ' Rows go into the set's table named CreditReason. If the typed set's
                    ' table were named otherwise, Fill would add a separate table instead.
                    sdaAdapter.Fill(GetDataSetSort, "CreditReason")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Function

    ' <summary>Get dataset based on parameters</summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditReason
        ' Every parameter becomes an equality test on the column of the same name, and all
        ' tests are joined with AND. With no parameters the whole table is returned. A
        ' SqlParameter can belong to only one command's collection, so the same instances
        ' cannot be passed to a second call.
        Try
            ' Define command string
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason]"

            ' Build where clause
            For Each spParam As SqlParameter In aspParams
                ' Ensure param has '@' and valid name
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' This check only gives a more specific message; the pattern below would
                    ' reject a missing '@' too.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    ' The name is pasted into the SQL as a column name. Only letters, digits
                    ' and underscores may follow the '@', which also keeps a ']' from closing
                    ' the bracket early.
                    Throw New ApplicationException("Parameter name is not valid. Parameter: " & spParam.ParameterName)
                End If

                ' Trim strips the '@', the only non-word character the pattern allows.
                ' "@CreditReasonActive" becomes "[CreditReasonActive] = @CreditReasonActive".
                ' The value only ever travels as a parameter. Under the default ANSI_NULLS
                ' setting a DBNull value matches no rows, because "= NULL" is never true.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add parameters if necessary
            If lstWhere.Count > 0 Then
                ' Two parameters give " WHERE [A] = @A AND [B] = @B". Repeating a parameter
                ' name declares the same variable twice, and the query fails.
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Define parameters
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' Execute command
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Create data set and fill with records
                    GetDataSet = New clsRalbetoDsCreditReason()
                    sdaAdapter.Fill(GetDataSet, "CreditReason")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Function

    ' <summary>Get dataset based on parameters with resort</summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditReason
        ' This is the parameter filter of GetDataSet plus a validated ORDER BY. The sort is
        ' appended after the WHERE clause because SQL requires it to come last.
        Try
            ' Define command string
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason]"

            ' Build where clause
            For Each spParam As SqlParameter In aspParams
                ' Ensure param has '@' and valid name
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name is not valid. Parameter: " & spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add parameters if necessary
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Add the sort parameter
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Define parameters
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' Execute command
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Create data set and fill with records
                    GetDataSetSort = New clsRalbetoDsCreditReason()
                    sdaAdapter.Fill(GetDataSetSort, "CreditReason")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Function

    ' <summary>Get dataset based 'LIKE' the params (strings only)</summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditReason
        ' String values become LIKE tests, so the caller supplies any '%' or '_' wildcards.
        ' Without them, LIKE compares against the whole value. Any other type, DBNull
        ' included, falls back to equality.
        Try
            ' Define command string
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason]"

            ' Build where clause
            For Each spParam As SqlParameter In aspParams
                ' Ensure param has '@' and valid name
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name is not valid. Parameter: " & spParam.ParameterName)
                End If

                ' Use like comparison if using a string
                If TypeOf spParam.Value Is String Then
                    ' For example, "Late%" on @CreditReasonDescription gives
                    ' "[CreditReasonDescription] LIKE @CreditReasonDescription" and matches
                    ' descriptions that start with "Late".
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add parameters if necessary
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Define parameters
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' Execute command
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Create data set and fill with records
                    GetDataSetLike = New clsRalbetoDsCreditReason()
                    sdaAdapter.Fill(GetDataSetLike, "CreditReason")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' This combines the pattern filter of GetDataSetLike with the validated sort of
    ''' GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditReason
        Try
            ' Define command string
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason]"

            ' Build where clause
            For Each spParam As SqlParameter In aspParams
                ' Ensure param has '@' and valid name
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name is not valid. Parameter: " & spParam.ParameterName)
                End If

                ' Use like comparison if using a string
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add parameters if necessary
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Add the sort parameter
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Define parameters
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' Execute command
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Create data set and fill with records
                    GetDataSetLikeSort = New clsRalbetoDsCreditReason()
                    sdaAdapter.Fill(GetDataSetLikeSort, "CreditReason")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Function

    ' <summary>Get dataset based on primary key</summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCreditReasonID As Integer) As clsRalbetoDsCreditReason
        ' An ID with no row, zero included, returns an empty table rather than an error.
        Try
            ' Define command
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason] " & _
                                   "WHERE [CreditReasonID] = @CreditReasonID"

            ' Define parameters
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' AddWithValue infers an int parameter from the Integer argument.
                scmCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)

                ' Execute command
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Create data set and fill with records
                    GetDataSet = New clsRalbetoDsCreditReason()
                    sdaAdapter.Fill(GetDataSet, "CreditReason")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Function

    ' <summary>OBSOLETE. Kept for backward compatibility. PLEASE USE the equivalent GetDataset call</summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCreditReasonID As Integer) As clsRalbetoDsCreditReason
        ' This runs the same query as GetDataSet by ID; only the message prefix on failure
        ' differs.
        Try
            ' Define command
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason] " & _
                                   "WHERE [CreditReasonID] = @CreditReasonID"

            ' Define parameters
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)

                ' Execute command
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Create data set and fill with records
                    GetRecord = New clsRalbetoDsCreditReason()
                    sdaAdapter.Fill(GetRecord, "CreditReason")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetRecord: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Function

    ' <summary>OBSOLETE. Kept for backward compatibility. PLEASE USE the equivalent GetDataset call</summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditReason
        ' This filters exactly as GetDataSet with parameters does, with equality on every
        ' value.
        Try
            ' Define command string
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " &
                                   "FROM [CreditReason]"

            ' Build where clause
            For Each spParam As SqlParameter In aspParams
                ' Ensure param has '@' and valid name
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name is not valid. Parameter: " & spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add parameters if necessary
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Define parameters
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' Execute command
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Create data set and fill with records
                    GetRecord = New clsRalbetoDsCreditReason()
                    sdaAdapter.Fill(GetRecord, "CreditReason")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetRecord: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Function

    ' <summary>OBSOLETE. Kept for backward compatibility. PLEASE USE the equivalent GetDataset call</summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCreditReason
        ' This filters exactly as GetDataSetLike does: LIKE for strings, equality otherwise.
        Try
            ' Define command string
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " &
                                   "FROM [CreditReason]"

            ' Build where clause
            For Each spParam As SqlParameter In aspParams
                ' Ensure param has '@' and valid name
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name is not valid. Parameter: " & spParam.ParameterName)
                End If

                ' Use like comparison if using a string
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add parameters if necessary
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Define parameters
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)

                ' Execute command
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Create data set and fill with records
                    GetRecordLike = New clsRalbetoDsCreditReason()
                    sdaAdapter.Fill(GetRecordLike, "CreditReason")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetRecord: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Function

    ' <summary>OBSOLETE. Kept for backward compatibility. PLEASE USE the equivalent GetDataset call</summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' This fills a caller's data set on its own connection, outside any transaction. Rows
        ' are added to a table named CreditReason, which is created if absent. Rows already
        ' there stay, and if a primary key is defined, rows with a matching key are refreshed
        ' instead of duplicated.
        Try
            ' Define command
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason]"

            ' Define connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection is opened explicitly, and the Using block closes it even when
                ' Fill throws.
                scConnection.Open()

                ' Define command
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 15

                    ' Fill the data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "CreditReason")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Sub

    ' <summary>OBSOLETE. Kept for backward compatibility. PLEASE USE the equivalent GetDataset call</summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' The sort is validated before the connection is opened, so an invalid sort never
        ' opens one.
        Try
            ' Define command
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason] " & _
                                   "ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Define connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Define command
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 15

                    ' Fill the data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "CreditReason")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Sub

    ' <summary>OBSOLETE. Kept for backward compatibility. PLEASE USE the equivalent GetDataset call</summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' This is the equality filter of GetDataSet with parameters, run on its own
        ' connection.
        Try
            ' Define command string
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason]"

            ' Build where clause
            For Each spParam As SqlParameter In aspParams
                ' Ensure param has '@' and valid name
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name is not valid. Parameter: " & spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add parameters if necessary
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Define connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The WHERE clause is complete before this point, so an invalid parameter name
                ' fails without a connection being opened.
                scConnection.Open()

                ' Define command
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 15

                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Fill the data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "CreditReason")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Sub

    ' <summary>OBSOLETE. Kept for backward compatibility. PLEASE USE the equivalent GetDataset call</summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' This is the equality filter plus the validated sort. Both are checked before any
        ' connection is opened.
        Try
            ' Define command string
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason]"

            ' Build where clause
            For Each spParam As SqlParameter In aspParams
                ' Ensure param has '@' and valid name
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name is not valid. Parameter: " & spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add parameters if necessary
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Add the sort parameter
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Define connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Define command
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 15

                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Fill the data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "CreditReason")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Sub

    ' <summary>OBSOLETE. Kept for backward compatibility. PLEASE USE the equivalent GetDataset call</summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' This is the LIKE-for-strings filter of GetDataSetLike, run on its own connection
        ' into the caller's set.
        Try
            ' Define command string
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason]"

            ' Build where clause
            For Each spParam As SqlParameter In aspParams
                ' Ensure param has '@' and valid name
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name is not valid. Parameter: " & spParam.ParameterName)
                End If

                ' Use like comparison if using a string
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add parameters if necessary
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Define connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Define command
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 15

                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Fill the data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "CreditReason")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Sub

    ' <summary>OBSOLETE. Kept for backward compatibility. PLEASE USE the equivalent GetDataset call</summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' This is the LIKE-for-strings filter plus the validated sort, run on its own
        ' connection.
        Try
            ' Define command string
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason]"

            ' Build where clause
            For Each spParam As SqlParameter In aspParams
                ' Ensure param has '@' and valid name
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name is not valid. Parameter: " & spParam.ParameterName)
                End If

                ' Use like comparison if using a string
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add parameters if necessary
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Add the sort parameter
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Define connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Define command
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 15

                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Fill the data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "CreditReason")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Sub

    ' <summary>OBSOLETE. Kept for backward compatibility. PLEASE USE the equivalent GetDataset call</summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intCreditReasonID As Integer)
        ' This is the single-ID lookup run on its own connection. An ID with no row adds
        ' nothing to the set.
        Try
            ' Define command
            Dim strSQL As String = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive] " & _
                                   "FROM [CreditReason] " & _
                                   "WHERE [CreditReasonID] = @CreditReasonID"

            ' Define connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Define command
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 15
                    ' The key is always an int parameter here, never text pasted into the SQL.
                    scmCommand.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)

                    ' Fill the data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "CreditReason")
                    End Using
                End Using

                ' Close the connection
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' Ignore this error
            Throw
        Catch exError As Exception
            ' Some other error
            Throw New ApplicationException("clsRalbetoDbCreditReason.Fill: " & "Error retrieving data from table ""CreditReason"": " & exError.Message, exError)
        End Try
    End Sub

End Class
