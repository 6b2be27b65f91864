' Reads rows of the PosReceiptOptions table into clsDtPosReceiptOptions tables,
' clsDsPosReceiptOptions datasets or a caller's DataSet. Every query selects the same four columns
' and differs only in its WHERE and ORDER BY clauses. The Get methods run on a connection and
' transaction that the caller owns, so they can read inside work the caller has not yet committed.
' Fill and FillSort open their own connection from modGlobals.Connection.PcsConnectionString. The
' ParamArray overloads turn each SqlParameter's name into a column condition joined with AND, and
' the Like variants compare string values with LIKE. Failures are rethrown as
' ApplicationException, while a thread abort passes through unwrapped.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosReceiptOptions

    ''' <summary>
    ''' Returns the rows matching one ReceiptName and ReceiptOptionName pair as a bare data table
    ''' rather than a dataset, sorted by caller-supplied ORDER BY text, using the caller's
    ''' connection and transaction.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDtPosReceiptOptions
        Try
            ' CheckOrderBy runs before any SQL is built, so any exception it raises stops the call
            ' before a command exists and is wrapped by the general Catch below.
            CheckOrderBy(strOrderBy)
            ' The two key values travel as parameters, but the sort text is concatenated because
            ' SQL parameters can carry only values, never column names or ASC/DESC keywords.
            Dim strSQL As String = "SELECT [ReceiptName], " & _
                                       "[ReceiptOptionName], " & _
                                       "[ReceiptOptionSortOrder], " & _
                                       "[ReceiptOptionValue] " & _
                                   "FROM [PosReceiptOptions] " & _
                                   "WHERE [ReceiptName] = @ReceiptName " & _
                                   "AND [ReceiptOptionName] = @ReceiptOptionName " & _
                                   "ORDER BY " & strOrderBy
            ' The caller's transaction must be attached because ADO.NET rejects a command with
            ' InvalidOperationException when its connection has a pending local transaction the
            ' command does not carry.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds, after which the command is abandoned and the timeout surfaces
                ' through the wrapped exception.
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                scmCommand.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtDataTable As New clsDtPosReceiptOptions
                    ' When nothing matches, the table comes back empty rather than Nothing, so
                    ' callers should test the row count.
                    sdaAdapter.Fill(dtDataTable)
                    ' Returning inside the Using blocks still disposes the adapter and command on
                    ' the way out, and the filled table does not depend on either of them.
                    Return dtDataTable

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is so a thread abort is not disguised as a data error by the
            ' ApplicationException wrapper below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so SQL error numbers remain
            ' reachable through it.
            Throw New System.ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Function 'GetDataTableSort

    ''' <summary>
    ''' Loads every row of the table with no filter or ordering, so row order is whatever the server
    ''' returns.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPosReceiptOptions
        Try
            Dim strSQL As String = "SELECT [ReceiptName], " & _
                                       "[ReceiptOptionName], " & _
                                       "[ReceiptOptionSortOrder], " & _
                                       "[ReceiptOptionValue] " & _
                                   "FROM [PosReceiptOptions]"
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    Dim dsDataSet As New clsDsPosReceiptOptions
                    ' Rows land in the table named PosReceiptOptions. The adapter creates that
                    ' table if the dataset lacks it, so this name must match the table the caller
                    ' reads.
                    sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                    Return dsDataSet

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Function 'GetDataSet

    ''' <summary>
    ''' Same as the unfiltered GetDataSet, but with the rows sorted by caller-supplied ORDER BY
    ''' text.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPosReceiptOptions
        Try
            ' The sort text is validated through CheckOrderBy before it is appended verbatim after
            ' ORDER BY.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [ReceiptName], " & _
                                       "[ReceiptOptionName], " & _
                                       "[ReceiptOptionSortOrder], " & _
                                       "[ReceiptOptionValue] " & _
                                   "FROM [PosReceiptOptions] " & _
                                   "ORDER BY " & strOrderBy
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    Dim dsDataSet As New clsDsPosReceiptOptions
                    sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                    Return dsDataSet

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Function 'GetDataSetSort

    ''' <summary>
    ''' Builds an equality filter from the parameters themselves. Each parameter's name, without its
    ''' @, is taken as the column name, and the conditions are combined with AND.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim slParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], " & _
                         "[ReceiptOptionName], " & _
                         "[ReceiptOptionSortOrder], " & _
                         "[ReceiptOptionValue] " & _
                     "FROM [PosReceiptOptions]"

            For Each spParam In aspParams
                ' This exception is raised inside the Try, so the general Catch wraps it again and
                ' the caller sees it as the InnerException of a GetDataSet error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes @ from both ends of the name, so @ReceiptName yields "[ReceiptName]
                ' = @ReceiptName". A name that is not a real column compiles here but fails when
                ' the server runs the query.
                slParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and the whole table is returned. With
            ' @ReceiptName and @ReceiptOptionName, the text becomes "WHERE [ReceiptName] =
            ' @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName".
            If slParams.Count > 0 Then strSQL &= " WHERE " & Join(slParams.ToArray(), " AND ")

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached, so whatever type, size and
                ' value the caller set on them is what the server receives.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    Dim dsDataSet As New clsDsPosReceiptOptions
                    sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                    Return dsDataSet

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Function 'GetDataSet

    ''' <summary>
    ''' Equality-filtered like the ParamArray GetDataSet, then sorted by caller-supplied ORDER BY
    ''' text.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlConnection, _
                                                    ByVal stTransaction As SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
        Try
            ' The sort text is checked first, so a rejected order stops the call before any
            ' parameter is inspected.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim slParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], " & _
                         "[ReceiptOptionName], " & _
                         "[ReceiptOptionSortOrder], " & _
                         "[ReceiptOptionValue] " & _
                     "FROM [PosReceiptOptions]"

            ' Parameter names are checked in order, and the first one lacking @ aborts the call.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                slParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If slParams.Count > 0 Then strSQL &= " WHERE " & Join(slParams.ToArray(), " AND ")

            ' Appended after the optional WHERE because SQL requires ORDER BY to follow it. With
            ' no parameters, the text goes straight from the FROM clause to ORDER BY.
            strSQL &= " ORDER BY " & strOrderBy

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    Dim dsDataSet As New clsDsPosReceiptOptions
                    sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                    Return dsDataSet

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Function 'GetDataSetSort

    ''' <summary>
    ''' Like the ParamArray GetDataSet, except that string-valued parameters are matched with LIKE,
    ''' so callers can pass SQL wildcards such as % or _ inside the value.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                                    ByVal stTransaction As SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim slParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], " & _
                         "[ReceiptOptionName], " & _
                         "[ReceiptOptionSortOrder], " & _
                         "[ReceiptOptionValue] " & _
                     "FROM [PosReceiptOptions]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The operator is chosen per parameter from the runtime type of its Value. A Value
                ' of "Kit%" on @ReceiptName gives "[ReceiptName] LIKE @ReceiptName". An Integer on
                ' @ReceiptOptionSortOrder, DBNull or Nothing is not a String, so it falls back to
                ' "=".
                If TypeOf spParam.Value Is String Then
                    slParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    slParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Mixed conditions join the same way, for example "WHERE [ReceiptName] LIKE
            ' @ReceiptName AND [ReceiptOptionSortOrder] = @ReceiptOptionSortOrder".
            If slParams.Count > 0 Then strSQL &= " WHERE " & Join(slParams.ToArray(), " AND ")

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    Dim dsDataSet As New clsDsPosReceiptOptions
                    sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                    Return dsDataSet

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Function 'GetDataSetLike

    ''' <summary>
    ''' Combines the LIKE-for-strings filter of GetDataSetLike with a caller-supplied ORDER BY, all
    ''' on the caller's connection and transaction.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                                        ByVal scConnection As SqlConnection, _
                                                        ByVal stTransaction As SqlTransaction, _
                                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
        Try
            CheckOrderBy(strOrderBy)
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim slParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], " & _
                         "[ReceiptOptionName], " & _
                         "[ReceiptOptionSortOrder], " & _
                         "[ReceiptOptionValue] " & _
                     "FROM [PosReceiptOptions]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A string value without wildcards still goes through LIKE, which then matches
                ' much like equality, apart from the usual treatment of trailing spaces and of %
                ' and _ appearing in the data.
                If TypeOf spParam.Value Is String Then
                    slParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    slParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If slParams.Count > 0 Then strSQL &= " WHERE " & Join(slParams.ToArray(), " AND ")

            ' Sort text follows the WHERE clause, or FROM when no parameters were given.
            strSQL &= " ORDER BY " & strOrderBy

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    Dim dsDataSet As New clsDsPosReceiptOptions
                    sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                    Return dsDataSet

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Function 'GetDataSetLikeSort

    ''' <summary>
    ''' Returns the rows matching an exact ReceiptName and ReceiptOptionName pair as a dataset.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDsPosReceiptOptions
        Try
            Dim strSQL As String = "SELECT [ReceiptName], " & _
                                       "[ReceiptOptionName], " & _
                                       "[ReceiptOptionSortOrder], " & _
                                       "[ReceiptOptionValue] " & _
                                   "FROM [PosReceiptOptions] " & _
                                   "WHERE [ReceiptName] = @ReceiptName " & _
                                   "AND [ReceiptOptionName] = @ReceiptOptionName"
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Because the filter uses =, rows holding NULL in either key column never match
                ' under the default ANSI_NULLS setting.
                scmCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                scmCommand.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    Dim dsDataSet As New clsDsPosReceiptOptions
                    sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                    Return dsDataSet

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Function 'GetDataSet

    ''' <summary>
    ''' Runs the same query as the two-key GetDataSet overload. It returns a dataset, not a single
    ''' row, so when nothing matches the caller gets an empty PosReceiptOptions table rather than an
    ''' exception.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDsPosReceiptOptions
        Try
            Dim strSQL As String = "SELECT [ReceiptName], " & _
                                       "[ReceiptOptionName], " & _
                                       "[ReceiptOptionSortOrder], " & _
                                       "[ReceiptOptionValue] " & _
                                   "FROM [PosReceiptOptions] " & _
                                   "WHERE [ReceiptName] = @ReceiptName " & _
                                   "AND [ReceiptOptionName] = @ReceiptOptionName"
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                scmCommand.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    Dim dsDataSet As New clsDsPosReceiptOptions
                    ' Any matching rows are all loaded. Reading the first row is left to the
                    ' caller, who must check that at least one exists.
                    sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                    Return dsDataSet

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.GetRecord: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Function 'GetRecord

    ''' <summary>
    ''' Equality filter built from parameter names, like the ParamArray GetDataSet. Only the error
    ''' text differs, naming GetRecord.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                               ByVal stTransaction As SqlTransaction, _
                                               ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim slParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], " & _
                         "[ReceiptOptionName], " & _
                         "[ReceiptOptionSortOrder], " & _
                         "[ReceiptOptionValue] " & _
                     "FROM [PosReceiptOptions]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter adds one condition, and all must hold, so adding parameters can
                ' only narrow the result.
                slParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If slParams.Count > 0 Then strSQL &= " WHERE " & Join(slParams.ToArray(), " AND ")

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    Dim dsDataSet As New clsDsPosReceiptOptions
                    sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                    Return dsDataSet

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.GetRecord: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Function 'GetRecord

    ''' <summary>
    ''' LIKE-for-strings filter as in GetDataSetLike, with errors reported under GetRecord.
    ''' </summary>
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                                   ByVal stTransaction As SqlTransaction, _
                                                   ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim slParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], " & _
                         "[ReceiptOptionName], " & _
                         "[ReceiptOptionSortOrder], " & _
                         "[ReceiptOptionValue] " & _
                     "FROM [PosReceiptOptions]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The same operator rule as GetDataSetLike: String values use LIKE, and everything
                ' else, including DBNull, uses "=".
                If TypeOf spParam.Value Is String Then
                    slParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    slParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If slParams.Count > 0 Then strSQL &= " WHERE " & Join(slParams.ToArray(), " AND ")

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    Dim dsDataSet As New clsDsPosReceiptOptions
                    sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                    Return dsDataSet

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.GetRecord: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Function 'GetRecordLike

    ''' <summary>
    ''' Loads the whole table into a DataSet the caller supplies instead of creating one. It takes
    ''' no connection or transaction, so it reads only committed data visible outside any
    ''' transaction the caller may hold.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String
            strSQL = "SELECT [ReceiptName], " & _
                         "[ReceiptOptionName], " & _
                         "[ReceiptOptionSortOrder], " & _
                         "[ReceiptOptionValue] " & _
                     "FROM [PosReceiptOptions]"

            ' A fresh connection is opened and disposed here, so the caller needs no open
            ' connection before calling.
            Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)

                        ' Fill adds to the PosReceiptOptions table already in the dataset. Rows
                        ' are appended, or existing ones are refreshed when the table has a
                        ' primary key, so calling twice on a keyless table duplicates the rows.
                        sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")

                    End Using
                End Using
                ' Closing explicitly releases the connection before Dispose runs at End Using,
                ' which would also close it.
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Sub 'Fill

    ''' <summary>
    ''' Whole table loaded into the caller's dataset in caller-supplied order, over a connection of
    ''' its own.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' The sort text is validated before the connection is opened, so a rejected order
            ' costs no round trip.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String
            strSQL = "SELECT [ReceiptName], " & _
                         "[ReceiptOptionName], " & _
                         "[ReceiptOptionSortOrder], " & _
                         "[ReceiptOptionValue] " & _
                     "FROM [PosReceiptOptions] " & _
                     "ORDER BY " & strOrderBy

            Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)

                        sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")

                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Sub 'FillSort


    ''' <summary>
    ''' Equality-filtered load into the caller's dataset over its own connection. The WHERE clause
    ''' is built from parameter names exactly as in the transactional GetDataSet overload.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim slParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], " & _
                         "[ReceiptOptionName], " & _
                         "[ReceiptOptionSortOrder], " & _
                         "[ReceiptOptionValue] " & _
                     "FROM [PosReceiptOptions]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, a parameter named @ReceiptOptionName with value "Header" becomes
                ' "[ReceiptOptionName] = @ReceiptOptionName", and the value is sent separately.
                slParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter list loads every row, just as the parameterless Fill does.
            If slParams.Count > 0 Then strSQL &= " WHERE " & Join(slParams.ToArray(), " AND ")

            Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    ' The caller's parameter objects join this command's collection, so their
                    ' configured types and values are used unchanged.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)

                        sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")

                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Sub 'Fill

    ''' <summary>
    ''' Equality-filtered and sorted load into the caller's dataset, combining the parameter rule of
    ''' Fill with the ORDER BY handling of FillSort.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Checked before the parameters, so an unacceptable sort fails first even when a
            ' parameter name also lacks its @.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim slParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], " & _
                         "[ReceiptOptionName], " & _
                         "[ReceiptOptionSortOrder], " & _
                         "[ReceiptOptionValue] " & _
                     "FROM [PosReceiptOptions]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                slParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If slParams.Count > 0 Then strSQL &= " WHERE " & Join(slParams.ToArray(), " AND ")

            ' Placed after the optional WHERE, as SQL requires. This step is why the sort text
            ' cannot be inserted into the base SELECT as FillSort does.
            strSQL &= " ORDER BY " & strOrderBy

            Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)

                        ' With a sorted query and a table lacking a primary key, appended rows
                        ' follow the server's order after any rows already present in the table.
                        sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")

                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosReceiptOptions.Fill: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try

    End Sub 'FillSort

End Class 'clsDbPosReceiptOptions
