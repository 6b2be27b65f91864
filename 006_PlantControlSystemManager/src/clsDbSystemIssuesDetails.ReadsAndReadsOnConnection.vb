' Reads rows of the SystemIssuesDetails table, each an issue ID, a detail date and a comment, into
' the typed dataset, data table and data row classes used by this partial class. Every method
' builds the same three-column SELECT and then narrows it in one of two ways: a fixed WHERE on the
' ID and date pair, or a WHERE built from caller-supplied SqlParameters whose names double as
' column names. Sort variants append an ORDER BY only after the text passes ORDER_BY_PATTERN.
' Dataset-returning methods open and close their own connection from
' Connection.PcsConnectionString, while the data row and data table methods run on a connection
' the caller passes in and leave it to the caller. Any failure other than a thread abort comes
' back as an ApplicationException that wraps the original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSystemIssuesDetails

    ''' <summary>
    ''' Accepts only a comma-separated list of column references, with surrounding whitespace. Each
    ''' reference is one or more word-character names, optionally in square brackets and joined by
    ''' dots, and may be followed by ASC or DESC in any case, since callers pass IgnoreCase. For
    ''' example "[fldSystemIssuesDetailsDate] DESC, fldSystemIssuesID" matches. An empty string
    ''' fails because \w+ needs at least one character. Text containing a semicolon, quote,
    ''' parenthesis or hyphen fails because the pattern allows none of those characters. Only text
    ''' that passes is concatenated into the SQL.
    ''' </summary>
    Private Const ORDER_BY_PATTERN As String = "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$"

#Region " Public Methods"

#Region " Dataset Read Methods"

    ''' <summary>
    ''' Returns, in a new typed dataset, every row whose columns equal all the supplied parameter
    ''' values; with no parameters the WHERE is left off and the whole table is read. The name of
    ''' each parameter, minus its '@', must be an exact column name, because it becomes the
    ''' bracketed column in the SQL text while the value travels only as a bound parameter.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesDetails
        Try
            Dim lstWhereClauses As New List(Of String)
            ' Columns are listed by name rather than with *, so the result always has these three
            ' columns in this order.
            Dim strSQL As String = "SELECT" & _
                                     " [fldSystemIssuesID]," & _
                                     " [fldSystemIssuesDetailsDate]," & _
                                     " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]"
            ' Each parameter adds one equality test, so n parameters give n conditions joined by
            ' AND; @fldSystemIssuesID = 5 gives "[fldSystemIssuesID] = @fldSystemIssuesID". A
            ' DBNull value still produces an "=" test, which under default ANSI_NULLS matches no
            ' row, not the rows holding NULL.
            For Each objParam As SqlParameter In aspParams
                ' The name check runs before anything is sent, so one badly named parameter aborts
                ' the whole read without a query; its ApplicationException is then rewrapped by
                ' the general Catch below.
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, so "@fldSystemIssuesID" yields
                    ' the column fldSystemIssuesID, while the untrimmed name stays in the text as
                    ' the placeholder the parameter binds to.
                    lstWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If lstWhereClauses.Count > 0 Then
                ' Join is the Visual Basic string function; because the conditions are joined by
                ' AND, each added parameter can only narrow the result.
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            ' The connection is created, opened and disposed here, so callers need no connection
            ' of their own; the Using blocks dispose the adapter, command and connection even when
            ' Fill throws.
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, scnConnection)
                    ' CommandTimeout is in seconds; a query running longer raises a SqlException
                    ' that reaches the general Catch.
                    cmdSelect.CommandTimeout = 30
                    ' The caller's SqlParameter objects themselves are added, which is what lets
                    ' the placeholder names written into the WHERE find their values. ADO.NET
                    ' rejects a SqlParameter that already belongs to another command's collection,
                    ' so pass new parameter objects on each call.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                        ' The function name serves as its return variable. The typed dataset is
                        ' created just before Fill, and Fill is given the table name
                        ' SystemIssuesDetails so the rows go to the dataset table of that name.
                        GetDataSet = New clsDsSystemIssuesDetails
                        sdaAdapter.Fill(GetDataSet, "SystemIssuesDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            ' Rethrown unchanged. This Catch must stay ahead of the general one, because Visual
            ' Basic uses the first Catch that matches; in the other order the abort would be
            ' wrapped in an ApplicationException.
            Throw
        Catch excError As Exception
            ' Wraps every other failure, including the '@' check thrown inside this Try, and keeps
            ' the original as InnerException with its message appended.
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Same filtering as the ParamArray GetDataSet, plus an ORDER BY taken verbatim from strOrderBy
    ''' once it matches ORDER_BY_PATTERN; strOrderBy comes first because a ParamArray must be the
    ''' last parameter.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesDetails
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strSQL As String = "SELECT" & _
                                     " [fldSystemIssuesID]," & _
                                     " [fldSystemIssuesDetailsDate]," & _
                                     " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]"
            ' Same '@' rule and one-equality-per-parameter construction as the ParamArray
            ' GetDataSet.
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            ' Checked after the WHERE is built but before any connection opens, so a rejected sort
            ' sends nothing to the server. A Nothing strOrderBy makes Regex.IsMatch throw
            ' ArgumentNullException, which the general Catch wraps like any other error.
            If Not Regex.IsMatch(strOrderBy, ORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' Example: with strOrderBy "fldSystemIssuesDetailsDate DESC" and one
            ' @fldSystemIssuesID parameter, the text ends "WHERE [fldSystemIssuesID] =
            ' @fldSystemIssuesID ORDER BY fldSystemIssuesDetailsDate DESC"; this is the only
            ' caller text placed directly into the SQL.
            strSQL &= " ORDER BY " & strOrderBy
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, scnConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                        GetDataSetSort = New clsDsSystemIssuesDetails
                        sdaAdapter.Fill(GetDataSetSort, "SystemIssuesDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataSet, except that string-valued parameters are matched with LIKE, so the caller
    ''' puts any wildcards inside the value; "%valve%" finds comments containing valve, and a string
    ''' with no wildcard acts much like equality. Non-string values such as the Long ID or a Date
    ''' keep the "=" test.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesDetails
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strSQL As String = "SELECT" & _
                                     " [fldSystemIssuesID]," & _
                                     " [fldSystemIssuesDetailsDate]," & _
                                     " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]"
            For Each objParam As SqlParameter In aspParams
                ' The '@' check comes before the type test, so a bad name fails whatever its
                ' value.
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    ' The choice rests on the runtime type of Value, not on the parameter's
                    ' SqlDbType; a Value that is Nothing or DBNull is not a String and gets "=".
                    If TypeOf objParam.Value Is String Then
                        lstWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                    Else
                        lstWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                    End If
                End If
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, scnConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                        GetDataSetLike = New clsDsSystemIssuesDetails
                        sdaAdapter.Fill(GetDataSetLike, "SystemIssuesDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE rule for string values from GetDataSetLike with the validated ORDER BY
    ''' from GetDataSetSort; the WHERE is added first because SQL requires ORDER BY after WHERE.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesDetails
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strSQL As String = "SELECT" & _
                                     " [fldSystemIssuesID]," & _
                                     " [fldSystemIssuesDetailsDate]," & _
                                     " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]"
            ' Each parameter still yields exactly one condition, LIKE or "=", joined by AND as in
            ' the other ParamArray reads.
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    If TypeOf objParam.Value Is String Then
                        lstWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                    Else
                        lstWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                    End If
                End If
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            ' The same pattern check as GetDataSetSort. "fldSystemIssuesDetailsDate DESC,
            ' fldSystemIssuesID ASC" passes. "1" also passes, since \w matches digits, and SQL
            ' Server then reads it as a column position.
            If Not Regex.IsMatch(strOrderBy, ORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' With @fldSystemIssuesDetailsComments = "%trip%" and strOrderBy
            ' "fldSystemIssuesDetailsDate", the text ends "WHERE [fldSystemIssuesDetailsComments]
            ' LIKE @fldSystemIssuesDetailsComments ORDER BY fldSystemIssuesDetailsDate".
            strSQL &= " ORDER BY " & strOrderBy
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, scnConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                        GetDataSetLikeSort = New clsDsSystemIssuesDetails
                        sdaAdapter.Fill(GetDataSetLikeSort, "SystemIssuesDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
    End Function

#End Region

#Region " Single Record Read Methods"

    ''' <summary>
    ''' Overload that selects by the pair of issue ID and detail date. It returns a dataset holding
    ''' the match, or an empty table when none exists, never Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As Date) As clsDsSystemIssuesDetails
        Try
            Dim strSQL As String = "SELECT" & _
                                         " [fldSystemIssuesID]," & _
                                         " [fldSystemIssuesDetailsDate]," & _
                                         " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]" & _
                                    " WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                                    " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, scnConnection)
                    cmdSelect.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the argument, so a Long becomes bigint
                    ' and a Date becomes datetime. The date must equal the stored value down to
                    ' its time part, so a date carrying only the day finds nothing when the stored
                    ' value has a time of day.
                    cmdSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
                    cmdSelect.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)
                    Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                        GetDataSet = New clsDsSystemIssuesDetails
                        sdaAdapter.Fill(GetDataSet, "SystemIssuesDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Key-pair read with a validated ORDER BY. Here the pattern check must run before the SQL text
    ''' is assembled, because strOrderBy is concatenated into the initial string expression.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As Date) As clsDsSystemIssuesDetails
        Try
            If Not Regex.IsMatch(strOrderBy, ORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            Dim strSQL As String = "SELECT" & _
                                         " [fldSystemIssuesID]," & _
                                         " [fldSystemIssuesDetailsDate]," & _
                                         " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]" & _
                                    " WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                                    " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate" & _
                                    " ORDER BY " & strOrderBy
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, scnConnection)
                    cmdSelect.CommandTimeout = 30
                    ' Both parameter names must match the placeholders written into strSQL above;
                    ' renaming one side alone makes SQL Server report an undeclared variable.
                    cmdSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
                    cmdSelect.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)
                    Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                        GetDataSetSort = New clsDsSystemIssuesDetails
                        sdaAdapter.Fill(GetDataSetSort, "SystemIssuesDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Same query, parameters and result as the key-pair GetDataSet. The result is a dataset, so
    ''' callers read the first row of its SystemIssuesDetails table and must check for zero rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As Date) As clsDsSystemIssuesDetails
        Try
            Dim strSQL As String = "SELECT" & _
                                         " [fldSystemIssuesID]," & _
                                         " [fldSystemIssuesDetailsDate]," & _
                                         " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]" & _
                                    " WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                                    " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, scnConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
                    cmdSelect.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)
                    Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                        GetRecord = New clsDsSystemIssuesDetails
                        sdaAdapter.Fill(GetRecord, "SystemIssuesDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetRecord: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Same equality filter as the ParamArray GetDataSet. Nothing limits the result to one row, so
    ''' parameters that do not cover both key columns can return many rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesDetails
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strSQL As String = "SELECT" & _
                                     " [fldSystemIssuesID]," & _
                                     " [fldSystemIssuesDetailsDate]," & _
                                     " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]"
            ' Builds the WHERE exactly as in GetDataSet, one AND-joined equality per parameter.
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, scnConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                        GetRecord = New clsDsSystemIssuesDetails
                        sdaAdapter.Fill(GetRecord, "SystemIssuesDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetRecord: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Dataset form of the LIKE search: string values are matched with LIKE, others with "=", and
    ''' every matching row is returned, not just one.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesDetails
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strSQL As String = "SELECT" & _
                                     " [fldSystemIssuesID]," & _
                                     " [fldSystemIssuesDetailsDate]," & _
                                     " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]"
            ' Same per-parameter choice between LIKE and "=" as GetDataSetLike.
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    If TypeOf objParam.Value Is String Then
                        lstWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                    Else
                        lstWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                    End If
                End If
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, scnConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                        GetRecordLike = New clsDsSystemIssuesDetails
                        sdaAdapter.Fill(GetRecordLike, "SystemIssuesDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetRecord: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
    End Function

#End Region

#Region " Data Row Read Methods"

    ''' <summary>
    ''' Reads the whole table through the caller's connection and returns only its first row, or
    ''' Nothing when the table is empty. With no ORDER BY the server decides row order, so which row
    ''' comes first is not fixed.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails
        Dim csrDataRow As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails = Nothing
        Try
            Dim strSQL As String = "SELECT" & _
                                         " [fldSystemIssuesID]," & _
                                         " [fldSystemIssuesDetailsDate]," & _
                                         " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]"
            ' The caller owns scConnection and it is not disposed here. SqlDataAdapter.Fill opens
            ' a closed connection and closes it again afterwards, and leaves an already open one
            ' open, so either state works.
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtData As New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails
                        sdaAdapter.Fill(dtData)
                        ' With zero rows csrDataRow stays at its initial Nothing, which is then
                        ' returned instead of raising an error.
                        If dtData.Rows.Count > 0 Then
                            csrDataRow = CType(dtData.Rows(0), clsDbSystemIssuesDetails.clsDrSystemIssuesDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataRow: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
        ' Returned after the Try, so an empty read reaches the caller as Nothing and a failure
        ' never gets here.
        Return csrDataRow
    End Function

    ''' <summary>
    ''' Applies the ParamArray equality filter on the caller's connection and returns the first
    ''' matching row or Nothing; with no parameters it behaves like the single-argument overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails
        Dim csrDataRow As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails = Nothing
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strSQL As String = "SELECT" & _
                                     " [fldSystemIssuesID]," & _
                                     " [fldSystemIssuesDetailsDate]," & _
                                     " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]"
            ' One AND-joined equality per parameter, built under the same '@' rule as the dataset
            ' reads.
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The caller's parameter objects are attached here, so each call needs parameter
                ' objects not held by another command.
                cmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtData As New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            csrDataRow = CType(dtData.Rows(0), clsDbSystemIssuesDetails.clsDrSystemIssuesDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataRow: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
        Return csrDataRow
    End Function

    ''' <summary>
    ''' Returns the first row of a LIKE search on the caller's connection: strings use LIKE, other
    ''' values use "=", and a search with no match returns Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails
        Dim csrDataRow As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails = Nothing
        Try
            Dim lstWhereClauses As New List(Of String)
            Dim strSQL As String = "SELECT" & _
                                     " [fldSystemIssuesID]," & _
                                     " [fldSystemIssuesDetailsDate]," & _
                                     " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]"
            ' A string value produces LIKE and any other value "=", as in GetDataSetLike.
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    If TypeOf objParam.Value Is String Then
                        lstWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                    Else
                        lstWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                    End If
                End If
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtData As New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            csrDataRow = CType(dtData.Rows(0), clsDbSystemIssuesDetails.clsDrSystemIssuesDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataRow: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
        Return csrDataRow
    End Function

    ''' <summary>
    ''' Key-pair lookup on the caller's connection. The same exact datetime match applies to the
    ''' date argument, and if several rows shared the pair, only the first the server returns is
    ''' kept.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As Date) As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails
        Dim csrDataRow As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails = Nothing
        Try
            Dim strSQL As String = "SELECT" & _
                                         " [fldSystemIssuesID]," & _
                                         " [fldSystemIssuesDetailsDate]," & _
                                         " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]" & _
                                    " WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                                    " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
                ' AddWithValue maps the Date to datetime here as in the dataset overloads, so the
                ' time part must match too.
                cmdSelect.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtData As New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            csrDataRow = CType(dtData.Rows(0), clsDbSystemIssuesDetails.clsDrSystemIssuesDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataRow: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
        Return csrDataRow
    End Function

#End Region

#Region " Data Table Read Methods"

    ''' <summary>
    ''' Returns every row of the table in a new typed table through the caller's connection; an
    ''' empty table gives an empty typed table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails
        Try
            Dim strSQL As String = "SELECT" & _
                                         " [fldSystemIssuesID]," & _
                                         " [fldSystemIssuesDetailsDate]," & _
                                         " [fldSystemIssuesDetailsComments]" & _
                                    " FROM [SystemIssuesDetails]"
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataTable = New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails
                    ' Fill given a DataTable rather than a DataSet puts the rows straight into
                    ' that table, so no table name is needed.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException 'Occurs when computer goes 'idle', so don't report.
            Throw
        Catch excError As Exception
            ' Wraps failures such as a closed or broken caller connection, keeping the original as
            ' InnerException.
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table ""SystemIssuesDetails"": " & excError.Message, excError)
        End Try
    End Function

#End Region

#End Region

End Class
