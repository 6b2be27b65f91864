' Runs read-only SELECT queries against the OperatorAccess table on a connection the caller
' supplies. Results come back as a typed table, a typed dataset or a single typed row. Filters
' come either from a fixed operator-code and access-ID pair or from a list of SqlParameters whose
' names become column conditions, using equality or, in the Like variants, LIKE for string values.
' Every Sort variant sends its ORDER BY text through ValidatedOrderBy before building the query.
' Each method creates and disposes its own command and adapter and wraps failures in an
' ApplicationException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOperatorAccess

    ''' <summary>
    ''' The only column names ValidatedOrderBy accepts, compared without regard to case after any
    ''' square brackets are stripped. A column that should be sortable must be added here, or every
    ''' Sort method will reject it.
    ''' </summary>
    Private Shared ReadOnly aSortColumns() As String = {"fldOperatorCode", "fldAccessID", "fldOperatorAccessGranted"}

    'Only lets known columns with an optional ASC/DESC through into the ORDER BY clause
    Private Shared Function ValidatedOrderBy(ByVal strOrderBy As String) As String
        ' Each comma-separated part is checked on its own, and the original string is returned
        ' unchanged, so the caller's spacing and brackets reach the SQL. For example, "fldAccessID
        ' DESC, [fldOperatorCode]" splits into "fldAccessID DESC" and " [fldOperatorCode]", and
        ' both parts pass.
        For Each strPart As String In Split(strOrderBy, ",")
            Dim aWords() As String = strPart.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A part with no words, such as empty input or the empty part after a trailing comma,
            ' is rejected. A part with three or more words, such as "fldAccessID DESC NULLS", is
            ' rejected too.
            If aWords.Length < 1 OrElse aWords.Length > 2 Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' The brackets are trimmed only for the lookup, so "[fldAccessID]" matches the list
            ' while the brackets stay in the returned text.
            If Not aSortColumns.Contains(aWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) Then
                Throw New ArgumentException("Invalid sort column: " & aWords(0))
            End If
            ' The second word must be ASC or DESC in any letter case. A bare column name leaves
            ' the direction to SQL Server's default, which is ascending.
            If aWords.Length = 2 AndAlso Not String.Equals(aWords(1), "ASC", StringComparison.OrdinalIgnoreCase) AndAlso Not String.Equals(aWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                Throw New ArgumentException("Invalid sort direction: " & aWords(1))
            End If
        Next
        Return strOrderBy
    End Function


    ''' <summary>
    ''' Builds a WHERE clause from the parameters, using LIKE for string values, appends a validated
    ''' ORDER BY and fills a standalone typed table. It differs from GetDataSetLikeSort only in
    ''' returning a table rather than a dataset.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtOperatorAccess
        Try
            'Build the Sql Command
            Dim strSelect As String
            Dim aWhere As New List(Of String)
            strSelect = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"
            For Each param As SqlParameter In aspParams
                ' Each parameter name doubles as the column name, so "@fldAccessID" becomes
                ' "[fldAccessID] = @fldAccessID". The name must start with @ and otherwise match a
                ' column exactly, or the server rejects the query.
                If param.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' A string value is compared with LIKE, so the caller puts the wildcards in the
                ' value; for example, "A%" matches any text beginning with A. Values of any other
                ' type, numbers included, fall through to equality.
                If TypeOf param.Value Is String Then
                    aWhere.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    aWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If

            Next

            ' With no parameters the WHERE clause is left out and every row is returned. The
            ' conditions are joined with AND, so each extra parameter narrows the result.
            If aWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            ' ValidatedOrderBy runs inside the Try, so a rejected sort string reaches the caller
            ' as an ApplicationException with the ArgumentException as its inner exception.
            strSelect = strSelect & " ORDER BY " & ValidatedOrderBy(strOrderBy)
            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command directly. A
                ' SqlParameterCollection refuses a parameter that already belongs to another
                ' command, so callers need fresh parameter objects for each call.
                cmdGet.Parameters.AddRange(aspParams)
                Using daGet = New SqlDataAdapter(cmdGet)
                    Dim dtOperatorAccess As New clsDtOperatorAccess
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' and it leaves an already open connection open. The connection therefore
                    ' stays in whatever state the caller left it.
                    daGet.Fill(dtOperatorAccess)
                    GetDataTableLikeSort = dtOperatorAccess
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged rather than being wrapped like every other
            ' error below.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped with a method prefix in the message, and the original
            ' exception is kept as InnerException for diagnosis.
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Filters on both columns at once with typed values. AddWithValue infers smallint for the
    ''' Short argument and bigint for the Long one. When no row matches, an empty table is returned
    ''' rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long) As clsDtOperatorAccess
        Try

            Const strSelect As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                cmdGet.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                cmdGet.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                Using daGet = New SqlDataAdapter(cmdGet)
                    Dim dtOperatorAccess As New clsDtOperatorAccess
                    daGet.Fill(dtOperatorAccess)
                    GetDataTable = dtOperatorAccess
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same fixed two-column filter with a validated ORDER BY appended. Because both
    ''' filter columns are pinned, the ordering only changes anything when several rows share the
    ''' pair.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long) As clsDtOperatorAccess
        Try

            Dim strSelect As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID" & " ORDER BY " & ValidatedOrderBy(strOrderBy)

            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                cmdGet.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                cmdGet.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                Using daGet = New SqlDataAdapter(cmdGet)
                    Dim dtOperatorAccess As New clsDtOperatorAccess
                    daGet.Fill(dtOperatorAccess)
                    GetDataTableSort = dtOperatorAccess
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads the whole table with no filter or ordering, so rows arrive in whatever order the
    ''' server returns them.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsOperatorAccess
        Try

            Const strSelect As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                Using daGet = New SqlDataAdapter(cmdGet)
                    GetDataSet = New clsDsOperatorAccess
                    ' Passing the name "OperatorAccess" makes Fill put the rows into the table of
                    ' that name inside the returned set.
                    daGet.Fill(GetDataSet, "OperatorAccess")
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads the whole table into a dataset, sorted by the validated ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsOperatorAccess
        Try

            Const strSelect As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Execute the Sql Statement
            Dim Sql As String = strSelect & " ORDER BY " & ValidatedOrderBy(strOrderBy)
            Using cmdGet = New SqlCommand(Sql, scConnection)
                cmdGet.CommandTimeout = 30
                Using daGet = New SqlDataAdapter(cmdGet)
                    GetDataSetSort = New clsDsOperatorAccess
                    daGet.Fill(GetDataSetSort, "OperatorAccess")
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds an exact-match filter from the parameters: even string values use "=" here, unlike
    ''' the Like variants, so wildcard characters are compared literally.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsOperatorAccess
        Try

            'Build the Sql Command
            Dim strSelect As String
            Dim aWhere As New List(Of String)
            strSelect = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"
            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                aWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            If aWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                cmdGet.Parameters.AddRange(aspParams)
                Using daGet = New SqlDataAdapter(cmdGet)
                    GetDataSet = New clsDsOperatorAccess
                    daGet.Fill(GetDataSet, "OperatorAccess")
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same exact-match filter as the parameter overload of GetDataSet, with the validated
    ''' ORDER BY appended after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsOperatorAccess
        Try

            'Build the Sql Command
            Dim strSelect As String
            Dim aWhere As New List(Of String)
            strSelect = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"
            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                aWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            If aWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aWhere.ToArray, " AND ")
            End If
            ' Any WHERE clause has to be complete before this line, because ORDER BY must follow
            ' it in the statement.
            strSelect = strSelect & " ORDER BY " & ValidatedOrderBy(strOrderBy)
            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                cmdGet.Parameters.AddRange(aspParams)
                Using daGet = New SqlDataAdapter(cmdGet)
                    GetDataSetSort = New clsDsOperatorAccess
                    daGet.Fill(GetDataSetSort, "OperatorAccess")
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Uses LIKE for string-valued parameters and equality for all other values, and returns the
    ''' rows in a dataset without any ordering.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsOperatorAccess
        Try

            'Build the Sql Command
            Dim strSelect As String
            Dim aWhere As New List(Of String)
            strSelect = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"
            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                If TypeOf param.Value Is String Then
                    aWhere.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    aWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If

            Next

            If aWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                cmdGet.Parameters.AddRange(aspParams)
                Using daGet = New SqlDataAdapter(cmdGet)
                    GetDataSetLike = New clsDsOperatorAccess
                    daGet.Fill(GetDataSetLike, "OperatorAccess")
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equality filter with a validated ORDER BY, and is the dataset
    ''' counterpart of GetDataTableLikeSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsOperatorAccess
        Try

            'Build the Sql Command
            Dim strSelect As String
            Dim aWhere As New List(Of String)
            strSelect = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"
            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                If TypeOf param.Value Is String Then
                    aWhere.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    aWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If

            Next

            If aWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aWhere.ToArray, " AND ")
            End If
            strSelect = strSelect & " ORDER BY " & ValidatedOrderBy(strOrderBy)
            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                cmdGet.Parameters.AddRange(aspParams)
                Using daGet = New SqlDataAdapter(cmdGet)
                    GetDataSetLikeSort = New clsDsOperatorAccess
                    daGet.Fill(GetDataSetLikeSort, "OperatorAccess")
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the fixed operator-code and access-ID filter, filling a dataset instead of a standalone
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long) As clsDsOperatorAccess
        Try

            Const strSelect As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                cmdGet.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                cmdGet.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                Using daGet = New SqlDataAdapter(cmdGet)
                    GetDataSet = New clsDsOperatorAccess
                    daGet.Fill(GetDataSet, "OperatorAccess")
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the fixed two-column filter plus a validated ORDER BY, returning a dataset.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long) As clsDsOperatorAccess
        Try

            Dim strSelect As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID" & " ORDER BY " & ValidatedOrderBy(strOrderBy)

            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                cmdGet.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                cmdGet.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                Using daGet = New SqlDataAdapter(cmdGet)
                    GetDataSetSort = New clsDsOperatorAccess
                    daGet.Fill(GetDataSetSort, "OperatorAccess")
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Sends the same query as the key-pair overload of GetDataSet. The result is a dataset whose
    ''' OperatorAccess table holds zero or more rows, so callers check the row count before reading.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long) As clsDsOperatorAccess
        Try

            Const strSelect As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                cmdGet.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                cmdGet.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                Using daGet = New SqlDataAdapter(cmdGet)
                    GetRecord = New clsDsOperatorAccess
                    daGet.Fill(GetRecord, "OperatorAccess")
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetRecord: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the parameter-driven, exact-match filter and returns a dataset. An empty parameter list
    ''' returns every row, not just a single record.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsOperatorAccess
        Try

            'Build the Sql Command
            Dim strSelect As String
            Dim aWhere As New List(Of String)
            strSelect = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"
            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                aWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            If aWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                cmdGet.Parameters.AddRange(aspParams)
                Using daGet = New SqlDataAdapter(cmdGet)
                    GetRecord = New clsDsOperatorAccess
                    daGet.Fill(GetRecord, "OperatorAccess")
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetRecord: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the LIKE-for-strings filter and returns a dataset, so a wildcard value can match many
    ''' rows.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsOperatorAccess
        Try

            'Build the Sql Command
            Dim strSelect As String
            Dim aWhere As New List(Of String)
            strSelect = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"
            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                If TypeOf param.Value Is String Then
                    aWhere.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    aWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If

            Next

            If aWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(aWhere.ToArray, " AND ")
            End If

            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelect, scConnection)
                cmdGet.CommandTimeout = 30
                cmdGet.Parameters.AddRange(aspParams)
                Using daGet = New SqlDataAdapter(cmdGet)
                    GetRecordLike = New clsDsOperatorAccess
                    daGet.Fill(GetRecordLike, "OperatorAccess")
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetRecord: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns the first row of an unfiltered read of the table, or Nothing when the table is
    ''' empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbOperatorAccess.clsDrOperatorAccess
        'Local variables
        Dim drData As clsDbOperatorAccess.clsDrOperatorAccess = Nothing
        ' The command is created with the caller's transaction, which SqlCommand requires when the
        ' connection already has a local transaction pending. The read then runs inside that
        ' transaction.
        Try
            'Build the Sql Command
            Const strSelectTemplate As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Execute the Sql Statement
            Using cmdGet = New SqlCommand(strSelectTemplate, scConnection, stTransaction)
                cmdGet.CommandTimeout = 30
                Using daGet = New SqlDataAdapter(cmdGet)
                    Using dtData = New clsDbOperatorAccess.clsDtOperatorAccess
                        daGet.Fill(dtData)
                        ' There is no WHERE or ORDER BY, so which row comes first depends on the
                        ' server. The cast relies on the typed table creating rows of its typed
                        ' row class.
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDbOperatorAccess.clsDrOperatorAccess)
                    End Using
                End Using
            End Using
        Catch TAE As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataRow: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try
        ' Nothing is returned only for an empty table. Every failure leaves through the Catch
        ' blocks instead, so a caller can treat Nothing as "no rows".
        Return drData
    End Function
End Class
