' Reads rows of the Agent table through a caller-supplied SqlConnection and returns them as a
' single row, a filled table or a filled dataset of this class's nested agent types. Every query
' selects the same sixteen columns. The variants differ only in two parts: the WHERE clause, built
' either from a fixed fldAgentID parameter or from the names of caller-supplied SqlParameters, and
' an optional ORDER BY that is first passed through GetSafeOrderBy. Each method creates and
' disposes its own command and adapter and lets the adapter open and close the connection as
' needed. Each one rethrows thread aborts untouched and wraps every other failure in an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbAgent

#Region "Order By"

    ''' <summary>
    ''' Checks a caller-supplied ORDER BY list before it is concatenated into SQL, because sort
    ''' columns cannot be sent as parameters. The string is split on commas. Each piece must be one
    ''' identifier (plain word characters or a bracketed name, optionally dotted into parts),
    ''' followed by an optional ASC or DESC in any letter case. For example "fldAgentName DESC,
    ''' [fldAgentCode]" passes, while an empty string fails because its single empty piece holds no
    ''' identifier.
    ''' </summary>
    Private Shared Function GetSafeOrderBy(ByVal strOrderBy As String) As String

        ' A null list is rejected instead of producing a bare ORDER BY. Callers run this inside
        ' their own Try, so the exception reaches them wrapped a second time.
        If strOrderBy Is Nothing Then Throw New ApplicationException("Invalid sort order.")

        Dim strTerm As String
        ' Because the split is on every comma, a bracketed name that itself contains a comma is
        ' cut in two and rejected. A trailing comma leaves an empty piece that also fails.
        For Each strTerm In strOrderBy.Split(","c)
            ' The ^ and $ anchors force the whole piece to match, so anything after the identifier
            ' and direction, such as a second word or parentheses, makes the check fail.
            If Not Regex.IsMatch(strTerm, "^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The input is returned exactly as given, not rebuilt from the matches, so its spacing and
        ' letter case reach the SQL unchanged.
        Return strOrderBy

    End Function

#End Region

#Region "Fetch Single Row"

    ''ver 1.0.8
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDbAgent.clsDrAgent

        ' Builds an equality filter from the parameters and returns the first matching row, or
        ' Nothing when none match; drRow stays Nothing until a row is found. With no parameters
        ' nothing is filtered, so the first row of the whole table comes back. The query has no
        ' ORDER BY, so when several rows match, the server decides which one is first.
        Dim drRow As clsDbAgent.clsDrAgent = Nothing

        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            ' Collects one condition per parameter. They are joined with AND, so a row must
            ' satisfy every parameter to be returned.
            Dim aliParameters As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent]"

            For Each aspParam In aspParams
                ' The column name is derived from the parameter name, so each name must be the
                ' column name with a leading '@', e.g. "@fldAgentCode". A name without it is
                ' refused before any SQL is built. Since this throw sits inside the Try, the
                ' caller sees it wrapped in a second ApplicationException.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Trim strips '@' from both ends, so "@fldAgentCode" becomes the condition
                ' "[fldAgentCode] = @fldAgentCode". The column name is written into the SQL text;
                ' only the value travels as a parameter.
                aliParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If aliParameters.Count > 0 Then
                ' Two parameters @fldAgentCode and @fldAgentActive give " WHERE [fldAgentCode] =
                ' @fldAgentCode AND [fldAgentActive] = @fldAgentActive". With no parameters no
                ' WHERE is added and all rows are read.
                strSQL &= " WHERE " & Join(aliParameters.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Thirty seconds. A query that runs longer fails, and the timeout surfaces through
                ' the wrapping catch below.
                cmdToExecute.CommandTimeout = 30

                ' The caller's own parameter objects are attached here, so their names must be the
                ' same placeholders written into the WHERE clause above.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    Using dtToReturn As clsDtAgent = New clsDtAgent

                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. An already open connection is left open, so the caller keeps
                        ' ownership of it.
                        daToExecute.Fill(dtToReturn)

                        If dtToReturn.Rows.Count > 0 Then
                            ' Only the first row is kept. The rest of the filled table is dropped
                            ' when the Using block disposes the table.
                            drRow = dtToReturn.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged so it is not reported as a data error.
            Throw
        Catch ex As Exception
            ' Every other failure, including the parameter-name check above, is wrapped with the
            ' table name and the original message, and the original is kept as the inner
            ' exception.
            Throw New ApplicationException("clsDbAgent.GetDataRow: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDbAgent.clsDrAgent

        Dim drRow As clsDbAgent.clsDrAgent = Nothing

        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliParameters As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Only values whose runtime type is String get LIKE. Numbers, booleans, dates and
                ' DBNull.Value fall through to equality. A string containing % or _ is treated as
                ' a pattern even if those characters were meant literally.
                If TypeOf aspParam.Value Is String Then
                    aliParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' A DBNull.Value parameter yields "= NULL", which under the default ANSI_NULLS
                    ' setting matches no row, rather than matching rows that hold NULL.
                    aliParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If aliParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(aliParameters.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    Using dtToReturn As clsDtAgent = New clsDtAgent

                        daToExecute.Fill(dtToReturn)

                        If dtToReturn.Rows.Count > 0 Then
                            ' As in GetDataRow, the first row wins, and the order among several
                            ' matches is not fixed because there is no ORDER BY.
                            drRow = dtToReturn.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataRow: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function

    ''ver 1.0.8
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
     ByVal lngfldAgentID As Long) As clsDbAgent.clsDrAgent

        ' Fetches by fldAgentID using a fixed query and returns Nothing if no row has that ID. A
        ' call whose second argument is a Long binds to this overload rather than to the
        ' ParamArray one.
        Dim drRow As clsDbAgent.clsDrAgent = Nothing

        Try

            Dim strSQL As String

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent] " + _
             "WHERE [fldAgentID] = @fldAgentID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long value, so the parameter is sent
                ' as bigint.
                cmdToExecute.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    Using dtToReturn As clsDtAgent = New clsDtAgent

                        daToExecute.Fill(dtToReturn)

                        If dtToReturn.Rows.Count > 0 Then
                            drRow = dtToReturn.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataRow: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function

#End Region

#Region "Fetch Table"

    ''ver 1.0.8
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDbAgent.clsDtAgent

        ' Returns every Agent row, unfiltered and in whatever order the server gives. dtToReturn
        ' is assigned only inside the Try; if anything fails, the catch throws, so the method
        ' never returns it unset.
        Dim dtToReturn As clsDbAgent.clsDtAgent

        Try

            Dim strSQL As String

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent]"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' The table is created inside the adapter's Using but is not itself disposed,
                    ' because it is the result handed to the caller.
                    dtToReturn = New clsDtAgent

                    daToExecute.Fill(dtToReturn)

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dtToReturn

    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataTable but sorted by a caller-given ORDER BY list that must
    ''' pass GetSafeOrderBy, e.g. "fldAgentName" or "fldAgentState, fldAgentCity DESC".
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) As clsDbAgent.clsDtAgent

        Dim dtToReturn As clsDbAgent.clsDtAgent

        Try

            Dim strSQL As String

            ' GetSafeOrderBy runs while the string is built, so an invalid list is rejected before
            ' any command exists. It reaches the caller as an ApplicationException wrapped inside
            ' this method's own.
            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent] ORDER BY " + GetSafeOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dtToReturn = New clsDtAgent

                    daToExecute.Fill(dtToReturn)

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dtToReturn

    End Function

    ''ver 1.0.8
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDbAgent.clsDtAgent

        ' Returns every row that matches all parameters by equality, using the same name-to-column
        ' rule as GetDataRow. A call with only a connection binds to the overload without
        ' parameters, which returns the same rows.
        Dim dtToReturn As clsDbAgent.clsDtAgent

        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliParameters As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent]"

            For Each aspParam In aspParams
                ' Same rule as in GetDataRow: a name without the leading '@' stops the method
                ' before the SQL is assembled.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                aliParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If aliParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(aliParameters.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dtToReturn = New clsDtAgent

                    daToExecute.Fill(dtToReturn)

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dtToReturn

    End Function


    ''' <summary>
    ''' Filtered by equality like the parameter overload of GetDataTable, then sorted by the checked
    ''' ORDER BY list.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDbAgent.clsDtAgent

        Dim dtToReturn As clsDbAgent.clsDtAgent

        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliParameters As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                aliParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If aliParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(aliParameters.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the WHERE clause because SQL requires that order. It is
            ' added whether or not any filter was built.
            strSQL &= " ORDER BY " + GetSafeOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dtToReturn = New clsDtAgent

                    daToExecute.Fill(dtToReturn)

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dtToReturn

    End Function

    'ver 1.0.6
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDbAgent.clsDtAgent

        ' Returns all matching rows, comparing string parameters with LIKE and the others by
        ' equality, as in GetDataRowLike. Example: @fldAgentState set to "N%" and @fldAgentActive
        ' set to True give "[fldAgentState] LIKE @fldAgentState AND [fldAgentActive] =
        ' @fldAgentActive".
        Dim dtToReturn As clsDbAgent.clsDtAgent

        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliParameters As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    aliParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If aliParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(aliParameters.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dtToReturn = New clsDtAgent

                    daToExecute.Fill(dtToReturn)

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dtToReturn

    End Function

    'ver 1.0.6
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDbAgent.clsDtAgent

        ' Applies the pattern filter of GetDataTableLike, then the checked ORDER BY list.
        Dim dtToReturn As clsDbAgent.clsDtAgent

        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliParameters As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    aliParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            If aliParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(aliParameters.ToArray, " AND ")
            End If

            ' The sort text is validated only after the WHERE clause is built, so a parameter-name
            ' error is raised before a bad sort list is reported.
            strSQL &= " ORDER BY " + GetSafeOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dtToReturn = New clsDtAgent

                    daToExecute.Fill(dtToReturn)

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dtToReturn

    End Function

    ''' <summary>
    ''' Returns a table, not a row, holding the rows whose fldAgentID equals the given value. When
    ''' nothing matches the result is an empty table, whereas GetDataRow returns Nothing in that
    ''' case.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
     ByVal lngfldAgentID As Long) As clsDbAgent.clsDtAgent

        Dim dtToReturn As clsDbAgent.clsDtAgent

        Try

            Dim strSQL As String

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent] " + _
             "WHERE [fldAgentID] = @fldAgentID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dtToReturn = New clsDtAgent

                    daToExecute.Fill(dtToReturn)

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dtToReturn

    End Function

    ''' <summary>
    ''' Applies the ID filter, then the checked sort list; the ORDER BY text follows the fixed WHERE
    ''' clause directly.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldAgentID As Long) As clsDbAgent.clsDtAgent

        Dim dtToReturn As clsDbAgent.clsDtAgent

        Try

            Dim strSQL As String

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent] " + _
             "WHERE [fldAgentID] = @fldAgentID ORDER BY " + GetSafeOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                ' Sent as bigint, the same as in the other fldAgentID overloads.
                cmdToExecute.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dtToReturn = New clsDtAgent

                    daToExecute.Fill(dtToReturn)

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dtToReturn

    End Function

#End Region

#Region "Fetch DataSet"

    ''ver 1.0.8
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsAgent

        ' Fills a new dataset with every Agent row under the table name "Agent", in whatever order
        ' the server gives.
        Dim dsToReturn As clsDsAgent

        Try

            Dim strSQL As String

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent]"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dsToReturn = New clsDsAgent

                    ' Fill with a table name puts the rows into the dataset's table of that name,
                    ' and creates that table if the dataset does not already have one.
                    daToExecute.Fill(dsToReturn, "Agent")

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dsToReturn

    End Function

    ''' <summary>
    ''' Fills the dataset's "Agent" table with every row, sorted by the checked ORDER BY list.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) As clsDsAgent

        Dim dsToReturn As clsDsAgent

        Try

            Dim strSQL As String

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent] ORDER BY " + GetSafeOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dsToReturn = New clsDsAgent

                    daToExecute.Fill(dsToReturn, "Agent")

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dsToReturn

    End Function

    ''ver 1.0.8
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsAgent

        ' Builds an equality filter from parameter names as GetDataTable does, but the rows land
        ' in the dataset's "Agent" table. With no parameters, all rows are loaded.
        Dim dsToReturn As clsDsAgent

        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliParameters As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                aliParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If aliParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(aliParameters.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dsToReturn = New clsDsAgent

                    daToExecute.Fill(dsToReturn, "Agent")

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dsToReturn

    End Function

    ''' <summary>
    ''' Filters by equality and then sorts. The WHERE clause is built first, then ORDER BY is
    ''' appended, and only then is the command created.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsAgent

        Dim dsToReturn As clsDsAgent

        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliParameters As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], " + _
             "[fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], " + _
             "[fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], " + _
             "[fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] " + _
             "FROM [Agent]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                aliParameters.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            If aliParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(aliParameters.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " + GetSafeOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                ' The parameters are attached only after the full SQL text, including the sort
                ' clause, has been accepted.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToExecute As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dsToReturn = New clsDsAgent

                    ' As in the other dataset fills, the rows are placed under the name "Agent",
                    ' so the caller reads them from that table of the returned dataset.
                    daToExecute.Fill(dsToReturn, "Agent")

                End Using

            End Using

        Catch te As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dsToReturn

    End Function

#End Region

End Class
