' Reads rows of the PosSafeDrop table into the typed classes clsDtPosSafeDrop, clsDsPosSafeDrop
' and clsDrPosSafeDrop, always selecting the same six columns. Filters come in three forms: a
' fixed SafeDropGuid key, a ParamArray of SqlParameter objects whose names, without the '@',
' become the compared columns joined by AND, and "Like" variants that compare string values with
' LIKE instead of =. Sort variants pass the caller's expression through ValidatePosSafeDropOrderBy
' before pasting it after ORDER BY. The table and data-set methods open and dispose their own
' connection from Connection.PcsConnectionString, while the GetDataRow methods run on a connection
' the caller supplies and return only the first row read. Every failure other than a thread abort
' reaches the caller as an ApplicationException wrapping the original exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosSafeDrop

#Region "Methods"

#Region "Get Data"

    ''' <summary>
    ''' Checks a caller-supplied sort expression before it is appended after " ORDER BY ". It
    ''' returns the input unchanged when it passes the pattern, and a term that leaves the rows
    ''' unsorted for Nothing or an empty expression.
    ''' </summary>
    Private Shared Function ValidatePosSafeDropOrderBy(ByVal strOrderBy As String) As String
        ' Allows only a comma-separated list of column names, each optionally followed by ASC or
        ' DESC. "[SafeDropDate] DESC, [SafeDropAmount]" passes, while anything with quotes,
        ' semicolons, parentheses, dashes or further words throws. The value is then pasted into
        ' the SQL text, because ORDER BY cannot take a parameter.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The message echoes the rejected text. Every caller runs this check inside its own
            ' Try, so this exception arrives at the caller as the inner exception of that caller's
            ' "Error retrieving data" ApplicationException.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        ' Nothing skips the pattern test above and goes straight to OrderByTerm, so OrderByTerm
        ' alone decides what a missing sort expression turns into.
        ValidatePosSafeDropOrderBy = OrderByTerm(strOrderBy)
    End Function

    ''' <summary>
    ''' Returns the rows whose SafeDropGuid equals the key, sorted by the caller's expression, as a
    ''' bare typed table rather than wrapped in a data set.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidSafeDropGuid As System.Guid) As clsDtPosSafeDrop
        Try
            ' The sort expression is validated while this string is built, inside the Try and
            ' before any connection is opened, so a rejected sort costs no round trip and is
            ' wrapped by the catch below.
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]" & _
                " WHERE [SafeDropGuid] = @SafeDropGuid" & _
                " ORDER BY " & ValidatePosSafeDropOrderBy(strOrderBy)
            ' Each call gets its own connection. Using disposes it, and so closes it, even when
            ' Fill throws; the explicit Close further down runs only on the success path.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(sqlSelectString, sqlConnection)
                    ' Thirty seconds, after which the command fails and the failure is wrapped by
                    ' the catch below.
                    sqlCommand.CommandTimeout = 30
                    ' The key goes in as a parameter whose SQL type is inferred from the Guid, so
                    ' it is never spliced into the command text.
                    sqlCommand.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim dtPosSafeDrop As New clsDtPosSafeDrop()
                        ' Fill(DataTable) loads straight into the typed table; a Guid that matches
                        ' nothing leaves it empty rather than raising an error.
                        sqlDataAdapter.Fill(dtPosSafeDrop)
                        ' The table is the only object created here that is not disposed, so it
                        ' stays usable after the Using blocks close around it.
                        GetDataTableSort = dtPosSafeDrop
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is repeated in the
            ' text so logs that print only Message still show the cause.
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of PosSafeDrop, unfiltered and in whatever order the server produces,
    ''' inside a typed data set.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsPosSafeDrop
        Try
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"
            ' Same connection pattern as every data-set method here: opened per call and disposed
            ' by Using on both success and failure.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(sqlSelectString, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim dsPosSafeDrop As New clsDsPosSafeDrop()
                        ' Naming the source table makes Fill load into the data set's table called
                        ' PosSafeDrop instead of a default-named one, which is the table that
                        ' callers of the typed data set read.
                        sqlDataAdapter.Fill(dsPosSafeDrop, "PosSafeDrop")
                        GetDataSet = dsPosSafeDrop
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged for the same reason as in the other methods, so only ordinary
            ' errors are wrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row, ordered by the validated expression; there is no WHERE, so ORDER BY
    ''' follows FROM directly.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPosSafeDrop
        Try
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]" & _
                " ORDER BY " & ValidatePosSafeDropOrderBy(strOrderBy)
            ' The command text is complete, including the ORDER BY, before the connection opens,
            ' so a bad sort never opens a connection.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(sqlSelectString, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim dsPosSafeDrop As New clsDsPosSafeDrop()
                        ' The loaded rows keep the order that the SQL ORDER BY gave them.
                        sqlDataAdapter.Fill(dsPosSafeDrop, "PosSafeDrop")
                        GetDataSetSort = dsPosSafeDrop
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSafeDrop
        Try
            Dim aList As New List(Of String)
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"
            ' Each parameter name does double duty, as the placeholder and, once stripped of '@',
            ' as the bracketed column name.
            For Each sqlParameter As SqlParameter In aspParams
                ' Without the leading '@' the name could not serve as a placeholder. The throw
                ' happens inside the Try, so the caller sees it wrapped by the catch below.
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." & _
                        " Parameter: " & sqlParameter.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so what remains must be exactly a
                ' PosSafeDrop column name; any other name makes the server reject the whole query.
                aList.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & _
                    sqlParameter.ParameterName)
            Next sqlParameter
            ' With no parameters the WHERE is left out, and the call returns all rows, just like
            ' GetDataSet().
            If aList.Count > 0 Then
                sqlSelectString = sqlSelectString & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(sqlSelectString, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' AddRange attaches the caller's own SqlParameter objects. A SqlParameter can
                    ' belong to only one parameter collection, so these same instances cannot then
                    ' be added to another command.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim dsPosSafeDrop As New clsDsPosSafeDrop()
                        sqlDataAdapter.Fill(dsPosSafeDrop, "PosSafeDrop")
                        GetDataSet = dsPosSafeDrop
                    End Using
                End Using
                ' Reached only when Fill succeeded; on an exception the Using still closes the
                ' connection.
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray overload with a validated sort.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String,
            ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSafeDrop
        Try
            Dim aList As New List(Of String)
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"
            ' Builds the same AND-joined equality list as GetDataSet(ParamArray). The column names
            ' come from the parameter names, not from a fixed list.
            For Each sqlParameter As SqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." & _
                        " Parameter: " & sqlParameter.ParameterName)
                End If
                aList.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & _
                    sqlParameter.ParameterName)
            Next sqlParameter
            ' Zero parameters drop the WHERE, so the result is every row in the requested order.
            If aList.Count > 0 Then
                sqlSelectString = sqlSelectString & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' ORDER BY must come after WHERE in a SELECT, so it is appended last. The sort is
            ' validated only after the parameter loop, so a name missing its '@' is reported
            ' before a bad sort expression.
            sqlSelectString = sqlSelectString & " ORDER BY " & ValidatePosSafeDropOrderBy(strOrderBy)
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(sqlSelectString, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The placeholders in the text and the parameters added here come from the
                    ' same array, so each placeholder has exactly one matching parameter.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim dsPosSafeDrop As New clsDsPosSafeDrop()
                        sqlDataAdapter.Fill(dsPosSafeDrop, "PosSafeDrop")
                        GetDataSetSort = dsPosSafeDrop
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataSet(ParamArray), but string values are matched as LIKE patterns, so callers can
    ''' search by prefix or fragment.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSafeDrop
        Try
            Dim aList As New List(Of String)
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"
            ' The loop mixes condition types freely. For example, a string @SafeDropUser and a
            ' Guid @SafeDropGuid give [SafeDropUser] LIKE @SafeDropUser AND [SafeDropGuid] =
            ' @SafeDropGuid.
            For Each sqlParameter As SqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." & _
                        " Parameter: " & sqlParameter.ParameterName)
                End If
                ' The test looks at the runtime type of Value. For strings the caller supplies the
                ' wildcards, as in "ab%" matching "abc"; without them only equal text matches, and
                ' any '_' or '[' in the value still acts as a wildcard.
                If TypeOf sqlParameter.Value Is String Then
                    aList.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & _
                        sqlParameter.ParameterName)
                Else
                    ' Guid, date, number and DBNull values use =. Under default ANSI_NULLS, a
                    ' DBNull value here matches no rows at all.
                    aList.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & _
                        sqlParameter.ParameterName)
                End If
            Next sqlParameter
            If aList.Count > 0 Then
                sqlSelectString = sqlSelectString & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(sqlSelectString, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The pattern text travels as a parameter value, so its wildcards are
                    ' interpreted by LIKE and never become part of the SQL syntax.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim dsPosSafeDrop As New clsDsPosSafeDrop()
                        sqlDataAdapter.Fill(dsPosSafeDrop, "PosSafeDrop")
                        GetDataSetLike = dsPosSafeDrop
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The LIKE-or-equality filter of GetDataSetLike, followed by a validated sort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String,
            ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSafeDrop
        Try
            Dim aList As New List(Of String)
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"
            For Each sqlParameter As SqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." & _
                        " Parameter: " & sqlParameter.ParameterName)
                End If
                ' The choice between LIKE and = is made separately for each parameter, so one call
                ' can combine pattern and exact matches.
                If TypeOf sqlParameter.Value Is String Then
                    aList.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & _
                        sqlParameter.ParameterName)
                Else
                    aList.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & _
                        sqlParameter.ParameterName)
                End If
            Next sqlParameter
            ' With no parameters this lists every row in the requested sort order.
            If aList.Count > 0 Then
                sqlSelectString = sqlSelectString & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' Appended after the WHERE, which SQL requires; a rejected expression throws inside
            ' the Try before the connection below opens.
            sqlSelectString = sqlSelectString & " ORDER BY " & ValidatePosSafeDropOrderBy(strOrderBy)
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(sqlSelectString, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim dsPosSafeDrop As New clsDsPosSafeDrop()
                        sqlDataAdapter.Fill(dsPosSafeDrop, "PosSafeDrop")
                        GetDataSetLikeSort = dsPosSafeDrop
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetches the rows matching one key into a typed data set. It sends the same query as
    ''' GetRecord(Guid) and returns the same result.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal guidSafeDropGuid As System.Guid) As clsDsPosSafeDrop
        Try
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]" & _
                " WHERE [SafeDropGuid] = @SafeDropGuid"
            ' This connection serves only this one query and is released when the Using ends.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(sqlSelectString, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The Guid is bound as a parameter, never formatted into the text.
                    sqlCommand.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim dsPosSafeDrop As New clsDsPosSafeDrop()
                        ' An unknown key leaves the PosSafeDrop table empty rather than returning
                        ' Nothing.
                        sqlDataAdapter.Fill(dsPosSafeDrop, "PosSafeDrop")
                        GetDataSet = dsPosSafeDrop
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The key lookup of GetDataSet(Guid) plus a validated sort. The sort only matters if more than
    ''' one row can share the key.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidSafeDropGuid As System.Guid) As clsDsPosSafeDrop
        Try
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]" & _
                " WHERE [SafeDropGuid] = @SafeDropGuid" & _
                " ORDER BY " & ValidatePosSafeDropOrderBy(strOrderBy)
            ' Everything up to the ORDER BY is fixed text, so only the validated sort expression
            ' varies between calls.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(sqlSelectString, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' Same binding as the other key overloads: the placeholder name here must
                    ' match the one in the WHERE text above.
                    sqlCommand.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim dsPosSafeDrop As New clsDsPosSafeDrop()
                        sqlDataAdapter.Fill(dsPosSafeDrop, "PosSafeDrop")
                        GetDataSetSort = dsPosSafeDrop
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

#Region "Single Record"

    ''' <summary>
    ''' Despite the name, this returns a data set rather than a single row object. Callers read its
    ''' PosSafeDrop table, which is empty when no row has the key.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal guidSafeDropGuid As System.Guid) As clsDsPosSafeDrop
        Try
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]" & _
                " WHERE [SafeDropGuid] = @SafeDropGuid"
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(sqlSelectString, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    sqlCommand.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim dsPosSafeDrop As New clsDsPosSafeDrop()
                        ' Every matching row is loaded; nothing here limits the result to one.
                        sqlDataAdapter.Fill(dsPosSafeDrop, "PosSafeDrop")
                        GetRecord = dsPosSafeDrop
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetRecord:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same equality filter as GetDataSet(ParamArray). With no parameters it returns every row even
    ''' though it is named for a single record.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSafeDrop
        Try
            Dim aList As New List(Of String)
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"
            For Each sqlParameter As SqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." & _
                        " Parameter: " & sqlParameter.ParameterName)
                End If
                ' The same name rules apply: the text after '@' is used as the column, and a name
                ' that is not a column makes the server reject the query.
                aList.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & _
                    sqlParameter.ParameterName)
            Next sqlParameter
            If aList.Count > 0 Then
                sqlSelectString = sqlSelectString & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(sqlSelectString, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' Placeholders added to the text and parameters attached here come from one
                    ' array, so they cannot get out of step.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim dsPosSafeDrop As New clsDsPosSafeDrop()
                        sqlDataAdapter.Fill(dsPosSafeDrop, "PosSafeDrop")
                        GetRecord = dsPosSafeDrop
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetRecord:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equality counterpart of GetRecord(ParamArray). It still returns a data set holding
    ''' every row that matches.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSafeDrop
        Try
            Dim aList As New List(Of String)
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"
            For Each sqlParameter As SqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." & _
                        " Parameter: " & sqlParameter.ParameterName)
                End If
                ' String values become patterns and all other values use exact comparison, as in
                ' GetDataSetLike.
                If TypeOf sqlParameter.Value Is String Then
                    aList.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & _
                        sqlParameter.ParameterName)
                Else
                    aList.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & _
                        sqlParameter.ParameterName)
                End If
            Next sqlParameter
            If aList.Count > 0 Then
                sqlSelectString = sqlSelectString & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(sqlSelectString, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The caller's parameter objects become owned by this command's collection
                    ' from this point on.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim dsPosSafeDrop As New clsDsPosSafeDrop()
                        sqlDataAdapter.Fill(dsPosSafeDrop, "PosSafeDrop")
                        GetRecordLike = dsPosSafeDrop
                    End Using
                End Using
                sqlConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetRecord:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs on a connection the caller owns and returns the first row read, or Nothing. There is no
    ''' filter and no ORDER BY, so which row comes first is up to the server.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPosSafeDrop
        ' Presetting Nothing makes an empty result come back as Nothing without a separate branch.
        GetDataRow = Nothing
        Try
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"
            ' The connection is neither opened nor closed here. Fill opens a closed connection and
            ' closes it again afterward, and leaves an already open one open, so either state
            ' works.
            Using sqlCommand As New SqlCommand(sqlSelectString, scConnection)
                sqlCommand.CommandTimeout = 30
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' Disposing a DataTable does not remove its rows, so the row handed back keeps
                    ' its values and its Table reference after this block ends.
                    Using dtPosSafeDrop As New clsDtPosSafeDrop()
                        sqlDataAdapter.Fill(dtPosSafeDrop)
                        ' Zero rows leaves the preset Nothing in place; otherwise only the first
                        ' of all the rows read is returned.
                        If (dtPosSafeDrop.Rows.Count) > 0 Then
                            ' The cast relies on the typed table creating clsDrPosSafeDrop rows.
                            ' If it did not, InvalidCastException would be raised and wrapped by
                            ' the catch below.
                            GetDataRow = DirectCast(dtPosSafeDrop.Rows(0), clsDrPosSafeDrop)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataRow:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The equality filter of GetDataSet(ParamArray) applied on the caller's connection, returning
    ''' the first matching row or Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection,
            ByVal ParamArray aspParams() As SqlParameter) As clsDrPosSafeDrop
        ' Stays Nothing when no row matches or when the filter leaves nothing to read.
        GetDataRow = Nothing
        Try
            Dim aList As New List(Of String)
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"
            ' Same name rules as the other ParamArray methods: a leading '@' is required, and the
            ' rest must be a column name.
            For Each sqlParameter As SqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." & _
                        " Parameter: " & sqlParameter.ParameterName)
                End If
                aList.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & _
                    sqlParameter.ParameterName)
            Next sqlParameter
            If aList.Count > 0 Then
                sqlSelectString = sqlSelectString & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The caller's connection is used as found, so the query runs inside whatever state
            ' the caller has set up on it.
            Using sqlCommand As New SqlCommand(sqlSelectString, scConnection)
                sqlCommand.CommandTimeout = 30
                ' These parameters stay attached to this command's collection after it is
                ' disposed, so the caller cannot reuse the same objects on another command.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Using dtPosSafeDrop As New clsDtPosSafeDrop()
                        sqlDataAdapter.Fill(dtPosSafeDrop)
                        ' Several matches still yield a single row; without ORDER BY, which one is
                        ' not fixed.
                        If (dtPosSafeDrop.Rows.Count) > 0 Then
                            GetDataRow = DirectCast(dtPosSafeDrop.Rows(0), clsDrPosSafeDrop)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataRow:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE-or-equality filter on the caller's connection, returning the first matching row or
    ''' Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlConnection,
            ByVal ParamArray aspParams() As SqlParameter) As clsDrPosSafeDrop
        GetDataRowLike = Nothing
        Try
            Dim aList As New List(Of String)
            Dim sqlSelectString As String = _
                "SELECT" & _
                    " [SafeDropGuid]" & _
                    ", [SafeDropDate]" & _
                    ", [SafeDropShiftID]" & _
                    ", [SafeDropUser]" & _
                    ", [SafeDropTerminal]" & _
                    ", [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"
            ' String values become LIKE conditions and every other value an equality, exactly as
            ' in GetDataSetLike.
            For Each sqlParameter As SqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'." & _
                        " Parameter: " & sqlParameter.ParameterName)
                End If
                ' A broad pattern such as "%" matches every non-null value in that column, yet
                ' only one row is still returned.
                If TypeOf sqlParameter.Value Is String Then
                    aList.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] LIKE " & _
                        sqlParameter.ParameterName)
                Else
                    aList.Add("[" & sqlParameter.ParameterName.Trim("@"c) & "] = " & _
                        sqlParameter.ParameterName)
                End If
            Next sqlParameter
            ' Without parameters this falls back to the unfiltered first-row read of
            ' GetDataRow(SqlConnection).
            If aList.Count > 0 Then
                sqlSelectString = sqlSelectString & " WHERE " &
                    Join(aList.ToArray, " AND ")
            End If
            Using sqlCommand As New SqlCommand(sqlSelectString, scConnection)
                sqlCommand.CommandTimeout = 30
                ' The string patterns travel as parameter values, so their wildcards are read by
                ' LIKE rather than parsed as SQL.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Using dtPosSafeDrop As New clsDtPosSafeDrop()
                        sqlDataAdapter.Fill(dtPosSafeDrop)
                        If (dtPosSafeDrop.Rows.Count) > 0 Then
                            ' The first row loaded is returned; any other matching rows stay in
                            ' the table and are not returned.
                            GetDataRowLike = DirectCast(dtPosSafeDrop.Rows(0), clsDrPosSafeDrop)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps every error except a thread abort, including a missing '@' and server-side
            ' rejections, with the original exception kept as InnerException.
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataRow:" & _
                " Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

#End Region

End Class
