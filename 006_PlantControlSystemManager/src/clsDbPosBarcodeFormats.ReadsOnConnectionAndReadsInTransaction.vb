' Reads rows of the PosBarcodeFormats table (ID, PrefixMatch, DataFormat) into a typed dataset, a
' typed table or a single typed row. Each method builds a SELECT string. Some add a WHERE clause
' whose column names come from the caller's SqlParameter names, and some add an ORDER BY after
' checking the sort text against SortListOrBlankPattern. The query then runs through a
' SqlDataAdapter with a 30-second timeout. The GetRecord methods use the bare connection, while
' the others attach the caller's transaction to the command. The methods share no state and can be
' called in any order, and any failure except ThreadAbortException reaches the caller as an
' ApplicationException naming the method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosBarcodeFormats

#Region "Data Access Methods"
    ''' <summary>
    ''' Fills a new dataset with the rows where every given parameter's column equals its value,
    ''' joined with AND; with no parameters it returns every row. The command carries no
    ''' transaction, so SqlClient refuses to run it on a connection that has a pending local
    ''' SqlTransaction; use the overloads that take the transaction in that case.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsPosBarcodeFormats

        Try


            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aryParams As New List(Of String)
            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"
            ' Each parameter name serves as both the column and the placeholder. "@PrefixMatch"
            ' adds "[PrefixMatch] = @PrefixMatch", and adding "@ID" as well gives "WHERE
            ' [PrefixMatch] = @PrefixMatch AND [ID] = @ID". Passing Nothing instead of an array
            ' fails here with a NullReferenceException, which the Catch below wraps.
            For Each aspParam In aspParams
                ' The name is placed verbatim into the SQL as the placeholder, so it must carry
                ' the '@'. This exception is raised inside the Try, so the caller receives it as
                ' the InnerException of the outer "Error retrieving data" exception.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' Trim("@"c) strips '@' from both ends of the name, so "@ID" yields the column
                ' [ID].
                aryParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters the WHERE keyword is left out entirely rather than followed by an
            ' empty condition.
            If aryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")
            End If


            ' AddRange makes the parameters members of this command's collection. A SqlParameter
            ' can belong to only one collection at a time, so give each call its own parameter
            ' objects rather than reusing them.
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' A query still running after 30 seconds is cancelled, and the resulting
                ' SqlException is wrapped by the Catch below.
                scCommand.CommandTimeout = 30

                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Fill opens a closed connection and closes it again afterwards, and it leaves an
                ' already-open connection open.
                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim clsDs As New clsDsPosBarcodeFormats
                    ' The source-table name makes the adapter load rows into the dataset table
                    ' called PosBarcodeFormats rather than a default "Table".
                    sdAdapter.Fill(clsDs, "PosBarcodeFormats")
                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command. The dataset is not disposed and passes to the caller.
                    Return clsDs
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is never hidden inside an
            ' ApplicationException like the other errors.
            Throw
        Catch exc As Exception
            ' Every other failure, including the '@' check above, becomes one ApplicationException
            ' that keeps the original exception as InnerException.
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetRecord: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

    End Function
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsPosBarcodeFormats

        Try


            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aryParams As New List(Of String)
            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A parameter
                ' declared as text but holding DBNull.Value or Nothing therefore takes the "="
                ' branch.
                If TypeOf aspParam.Value Is String Then
                    aryParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aryParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")
            End If


            ' As in GetRecord, no transaction is attached to this command.
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim clsDs As New clsDsPosBarcodeFormats
                    ' An empty result still returns a dataset, with an empty PosBarcodeFormats
                    ' table.
                    sdAdapter.Fill(clsDs, "PosBarcodeFormats")
                    Return clsDs
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetRecord: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Returns the first row of an unfiltered, unordered SELECT, or Nothing when the table is
    ''' empty. With no ORDER BY, the server decides which row comes first. stTransaction must belong
    ''' to scConnection; Nothing works only when the connection has no pending transaction.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDrPosBarcodeFormats

        ' This stays Nothing unless a row is read, and Nothing is the "not found" result for the
        ' caller.
        Dim clsDr As clsDrPosBarcodeFormats = Nothing

        Try

            Dim strSQL As String

            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"


            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' The whole result is loaded even though only one row is kept, so every row is
                    ' transferred from the server.
                    Using clsDt As New clsDtPosBarcodeFormats
                        sdAdapter.Fill(clsDt)
                        ' Rows after the first are discarded without any error.
                        If clsDt.Rows.Count > 0 Then
                            clsDr = CType(clsDt.Rows(0), clsDrPosBarcodeFormats)
                        End If
                    End Using
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataRow: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

        ' Both outcomes, a row or Nothing, leave the method through this single Return after the
        ' Try.
        Return clsDr

    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal all the given parameter values, or Nothing when
    ''' none match. If several rows match, the unordered result decides which one is returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDrPosBarcodeFormats

        Dim clsDr As clsDrPosBarcodeFormats = Nothing

        Try

            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aryParams As New List(Of String)

            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"
            ' Parameter names map to columns in the same way as in GetRecord, including the '@'
            ' requirement.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                aryParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")
            End If


            ' Because the caller's transaction is attached, the query runs inside it and can see
            ' changes that transaction has made but not yet committed.
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Using clsDt As New clsDtPosBarcodeFormats
                        sdAdapter.Fill(clsDt)
                        ' A filter that matches nothing leaves clsDr as Nothing instead of raising
                        ' an error.
                        If clsDt.Rows.Count > 0 Then
                            clsDr = CType(clsDt.Rows(0), clsDrPosBarcodeFormats)
                        End If
                    End Using
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataRow: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

        Return clsDr

    End Function
    ''' <summary>
    ''' This is the single-row form of the LIKE search: String values use LIKE, other values use
    ''' "=", and only the first matching row is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDrPosBarcodeFormats

        Dim clsDr As clsDrPosBarcodeFormats = Nothing

        Try

            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aryParams As New List(Of String)

            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' For example, @DataFormat = "%X%" becomes "[DataFormat] LIKE @DataFormat", while
                ' an Integer @ID becomes "[ID] = @ID".
                If TypeOf aspParam.Value Is String Then
                    aryParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aryParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If

            Next
            If aryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")
            End If


            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Using clsDt As New clsDtPosBarcodeFormats
                        sdAdapter.Fill(clsDt)
                        ' If several rows satisfy the pattern, only the first one returned by the
                        ' server is kept.
                        If clsDt.Rows.Count > 0 Then
                            clsDr = CType(clsDt.Rows(0), clsDrPosBarcodeFormats)
                        End If
                    End Using
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataRow: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

        Return clsDr

    End Function
    ''' <summary>
    ''' Looks a row up by a fixed ID comparison. No caller parameters are involved, so there is no
    ''' '@' check or name-to-column mapping. Returns Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intID As Integer) As clsDrPosBarcodeFormats
        Dim clsDr As clsDrPosBarcodeFormats = Nothing

        Try

            Dim strSQL As String

            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats] WHERE [ID] = @ID"

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                scCommand.Parameters.AddWithValue("@ID", intID)

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Using clsDt As New clsDtPosBarcodeFormats
                        sdAdapter.Fill(clsDt)
                        If clsDt.Rows.Count > 0 Then
                            clsDr = CType(clsDt.Rows(0), clsDrPosBarcodeFormats)
                        End If
                    End Using
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataRow: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

        Return clsDr

    End Function

    ''' <summary>
    ''' Returns every row, unordered, in a new typed table. When the table is empty the result is an
    ''' empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDtPosBarcodeFormats

        Try
            Dim strSQL As String

            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"


            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' The table is returned undisposed, and the caller owns it.
                    Dim clsDt As New clsDtPosBarcodeFormats
                    sdAdapter.Fill(clsDt)
                    Return clsDt
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

    End Function
    ''' <summary>
    ''' Returns every row, ordered by the caller's sort text. The sort text cannot be sent as a
    ''' parameter, so it is joined into the SQL string directly. That is why it is checked first.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDtPosBarcodeFormats

        Try
            Dim strSQL As String

            ' Only column names, each with an optional ASC or DESC, are allowed. For example
            ' "[PrefixMatch] DESC, ID" passes, while anything containing ';', quotes or '-' is
            ' rejected before any SQL is sent.
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The throw sits inside the Try, so the caller sees it wrapped again as the
                ' InnerException of the general retrieval error.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' Nothing skips the check above, and an empty string passes it.
            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats] ORDER BY " & OrderByTerm(strOrderBy)


            ' The command is built only after the check, so rejected sort text never reaches the
            ' server.
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim clsDt As New clsDtPosBarcodeFormats
                    sdAdapter.Fill(clsDt)
                    Return clsDt
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

    End Function
    ''' <summary>
    ''' Returns all rows whose columns equal the given values, joined with AND, in a new table. With
    ''' no parameters it returns every row. The result is never Nothing, only possibly empty.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDtPosBarcodeFormats

        Try

            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aryParams As New List(Of String)

            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' For example, "@ID" with value 7 adds "[ID] = @ID", and the value itself is sent
                ' separately as a parameter.
                aryParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")
            End If


            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim clsDt As New clsDtPosBarcodeFormats
                    sdAdapter.Fill(clsDt)
                    Return clsDt
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

    End Function
    ''' <summary>
    ''' Combines the equality filter with a caller sort. The WHERE clause is built first and the
    ''' ORDER BY appended after it, because SQL requires WHERE to come before ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDtPosBarcodeFormats

        Try

            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aryParams As New List(Of String)

            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                aryParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")
            End If
            ' The check runs after the WHERE loop, so a parameter name without '@' is reported
            ' before any bad sort text.
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' For @ID and valid sort text, the statement reads "... WHERE [ID] = @ID ORDER BY "
            ' followed by whatever OrderByTerm returns for that text.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)


            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim clsDt As New clsDtPosBarcodeFormats
                    sdAdapter.Fill(clsDt)
                    Return clsDt
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

    End Function
    ''' <summary>
    ''' Returns every matching row rather than just the first, using LIKE for String values and "="
    ''' for all other values.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDtPosBarcodeFormats

        Try

            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aryParams As New List(Of String)

            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' String values still need their own '%' or '_' wildcards. Without them, LIKE
                ' compares against the whole value.
                If TypeOf aspParam.Value Is String Then
                    aryParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aryParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If

            Next
            If aryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")
            End If


            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim clsDt As New clsDtPosBarcodeFormats
                    sdAdapter.Fill(clsDt)
                    Return clsDt
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

    End Function
    ''' <summary>
    ''' Combines the LIKE filter with a caller sort. The WHERE clause is built from the parameters
    ''' first, then the sort text is checked, and then ORDER BY is appended.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDtPosBarcodeFormats

        Try

            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aryParams As New List(Of String)

            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' For example, @PrefixMatch = "9%" with sort text "ID DESC" builds "... WHERE
                ' [PrefixMatch] LIKE @PrefixMatch ORDER BY " followed by OrderByTerm's result.
                If TypeOf aspParam.Value Is String Then
                    aryParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aryParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aryParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")
            End If
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)


            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add the parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim clsDt As New clsDtPosBarcodeFormats
                    sdAdapter.Fill(clsDt)
                    Return clsDt
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

    End Function
    ''' <summary>
    ''' Returns a table holding the rows whose ID equals intID. The table is empty rather than
    ''' Nothing when there are none.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intID As Integer) As clsDtPosBarcodeFormats

        Try

            Dim strSQL As String

            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats] WHERE [ID] = @ID"

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' The ID is always sent as a parameter and never joined into the SQL text.
                scCommand.Parameters.AddWithValue("@ID", intID)

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim clsDt As New clsDtPosBarcodeFormats
                    sdAdapter.Fill(clsDt)
                    Return clsDt
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

    End Function
    ''' <summary>
    ''' Sorts the rows for a single ID. The same strOrderBy rules apply, and an empty sort leaves
    ''' the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intID As Integer) As clsDtPosBarcodeFormats

        Try

            Dim strSQL As String

            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' Only the sort text is joined into the string; the ID is bound below as @ID.
            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats] WHERE [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@ID", intID)

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim clsDt As New clsDtPosBarcodeFormats
                    sdAdapter.Fill(clsDt)
                    Return clsDt
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Returns every row in a new typed dataset. It fills the same named table as GetRecord does
    ''' with no parameters, but runs inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDsPosBarcodeFormats

        Try

            Dim strSQL As String

            strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"


            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim clsDs As New clsDsPosBarcodeFormats
                    ' Fill puts the rows into the dataset table named PosBarcodeFormats, and the
                    ' caller owns the returned dataset.
                    sdAdapter.Fill(clsDs, "PosBarcodeFormats")
                    Return clsDs
                End Using
            End Using

        Catch tax As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPosBarcodeFormats.GetDataSet: Error retrieving data from table ""PosBarcodeFormats"": " & _
                exc.Message, exc)
        End Try

    End Function

#End Region

End Class
