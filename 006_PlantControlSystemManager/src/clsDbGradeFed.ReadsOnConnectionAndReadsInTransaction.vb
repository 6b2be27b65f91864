' Reads rows from the GradeFed table over a SqlConnection supplied by the caller and returns them
' as a typed table, a typed dataset or a single typed row. Every method selects the same three
' columns. Methods that take SqlParameter arrays build their WHERE clause from the parameter
' names, and the Like variants use LIKE for string values. Sorted variants pass the caller's sort
' text through GetOrderByClause, which accepts only known columns and ASC/DESC before anything is
' appended to the SQL. Each query runs with a 30-second timeout and disposes its command and
' adapter. Thread aborts are rethrown as they are, and any other failure is wrapped in an
' ApplicationException that keeps the original as its inner exception.
#Region "Imports"

Imports System
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

#End Region

Partial Friend NotInheritable Class clsDbGradeFed

    ''' <summary>
    ''' Retrieves data rows
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtGradeFed
        ' Left unassigned if the Try fails, but every catch rethrows, so the Return below only
        ' runs after Fill has completed.
        Dim dtReturn As clsDtGradeFed

        Try
            ' Collects one condition per parameter; these are joined with AND once the loop
            ' finishes.
            Dim lstrWhereParam As New List(Of String)
            Dim lstrSQL As String
            Dim spParam As SqlParameter

            ' The column list is identical across the class, so the filled table has the same
            ' shape whichever method produced it.
            lstrSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            ' Each parameter name also serves as the column name, so a parameter must be named "@"
            ' plus an exact GradeFed column for the query to compile.
            For Each spParam In aspParams
                ' The leading '@' is required because the name is used twice below: stripped of
                ' '@' as the bracketed column, and kept intact as the placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' String values are matched with LIKE, so any wildcards come from the caller's
                ' value. For example, a value of "A%" for @fldGradeFedCode matches codes starting
                ' with A. Non-string values, and a Nothing value, fall through to equality.
                If TypeOf (spParam.Value) Is String Then
                    ' Trim removes '@' from both ends, so "@fldGradeFedDescription" produces
                    ' "[fldGradeFedDescription] LIKE @fldGradeFedDescription".
                    lstrWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' With an empty parameter array no WHERE is added and every row in the table is
            ' returned.
            If lstrWhereParam.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhereParam.ToArray, " AND ")
            ' An empty or unrecognised sort expression makes GetOrderByClause throw an
            ' ArgumentException; because this call is inside the Try, the caller receives it
            ' wrapped in an ApplicationException.
            lstrSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' The caller's own parameter objects are attached, so their names line up exactly
                ' with the placeholders written into the WHERE text above.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dtReturn = New clsDtGradeFed()
                    ' Fill opens the connection itself if it is closed and closes it again
                    ' afterwards; a connection that is already open stays open.
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, so the abort is not disguised as a data error.
            Throw
        Catch ex As Exception
            ' Every other failure, including a missing '@' or a bad sort expression, is reported
            ' with the original exception kept as InnerException.
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns every row whose code equals the given value; the WHERE text is fixed here rather
    ''' than built from caller parameters.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection,
                                        ByVal strfldGradeFedCode As String) As clsDtGradeFed
        Dim dtReturn As clsDtGradeFed

        Try
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' AddWithValue takes the parameter's type from the .NET value, so a String code is
                ' sent as nvarchar.
                scmCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dtReturn = New clsDtGradeFed()
                    ' No match produces an empty table, not Nothing.
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function
    ''' <summary>
    ''' Same single-code lookup as the overload above with an ORDER BY appended; the sort text is
    ''' validated while the SQL string is being built, before any command exists.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldGradeFedCode As String) As clsDtGradeFed
        Dim dtReturn As clsDtGradeFed
        Try
            ' Because the code filter is an equality test, the sort only orders rows that share
            ' one code.
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dtReturn = New clsDtGradeFed()
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try
        Return dtReturn

    End Function

    ''' <summary>
    ''' Loads the whole table, unfiltered and in no defined order, into the typed dataset.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsGradeFed
        Dim dsReturn As clsDsGradeFed
        Try
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dsReturn = New clsDsGradeFed()
                    ' Rows go into the dataset table named "GradeFed"; Fill creates a table of
                    ' that name if the dataset has none.
                    sdaAdapter.Fill(dsReturn, "GradeFed")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Whole-table load like GetDataSet, ordered by the validated sort expression.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsGradeFed
        Dim dsReturn As clsDsGradeFed

        Try
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dsReturn = New clsDsGradeFed()
                    sdaAdapter.Fill(dsReturn, "GradeFed")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection,
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsGradeFed
        Dim dsReturn As clsDsGradeFed

        Try
            Dim lstrWhereParam As New List(Of String)
            Dim lstrSQL As String
            Dim spParam As SqlParameter

            lstrSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                lstrWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' No parameters means no WHERE, and the whole table is loaded.
            If lstrWhereParam.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhereParam.ToArray, " AND ")

            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dsReturn = New clsDsGradeFed()
                    sdaAdapter.Fill(dsReturn, "GradeFed")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Combines the equality filter of the GetDataSet overload above with a validated ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsGradeFed
        Dim dsReturn As clsDsGradeFed

        Try
            Dim lstrWhereParam As New List(Of String)
            Dim lstrSQL As String
            Dim spParam As SqlParameter

            lstrSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                lstrWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            If lstrWhereParam.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhereParam.ToArray, " AND ")
            ' The ORDER BY is appended after the WHERE so that the clauses come in valid SQL
            ' order.
            lstrSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dsReturn = New clsDsGradeFed()
                    sdaAdapter.Fill(dsReturn, "GradeFed")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableLikeSort without sorting: string-valued parameters become
    ''' LIKE conditions and the rest become equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection,
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsGradeFed
        Dim dsReturn As clsDsGradeFed

        Try
            Dim lstrWhereParam As New List(Of String)
            Dim lstrSQL As String
            Dim spParam As SqlParameter

            lstrSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf (spParam.Value) Is String Then
                    lstrWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstrWhereParam.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhereParam.ToArray, " AND ")

            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dsReturn = New clsDsGradeFed()
                    sdaAdapter.Fill(dsReturn, "GradeFed")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Pattern filter plus validated sort, returned as a dataset; the conditions are built exactly
    ''' as in GetDataSetLike.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection,
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDsGradeFed
        Dim dsReturn As clsDsGradeFed

        Try
            Dim lstrWhereParam As New List(Of String)
            Dim lstrSQL As String
            Dim spParam As SqlParameter

            lstrSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf (spParam.Value) Is String Then
                    lstrWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstrWhereParam.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhereParam.ToArray, " AND ")
            ' Sort validation happens after the WHERE is built, so a bad parameter name is
            ' reported before a bad sort expression.
            lstrSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dsReturn = New clsDsGradeFed()
                    sdaAdapter.Fill(dsReturn, "GradeFed")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Dataset form of the single-code lookup; an unknown code gives a dataset whose GradeFed table
    ''' has no rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection,
                                      ByVal strfldGradeFedCode As String) As clsDsGradeFed
        Dim dsReturn As clsDsGradeFed

        Try
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dsReturn = New clsDsGradeFed()
                    sdaAdapter.Fill(dsReturn, "GradeFed")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function
    ''' <summary>
    ''' Single-code lookup into a dataset, ordered by the validated sort expression.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldGradeFedCode As String) As clsDsGradeFed
        Dim dsReturn As clsDsGradeFed
        Try
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode ORDER BY " & GetOrderByClause(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dsReturn = New clsDsGradeFed()
                    sdaAdapter.Fill(dsReturn, "GradeFed")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Despite the name, nothing limits the result to one row: every row carrying the given code is
    ''' loaded.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection,
                                    ByVal strfldGradeFedCode As String) As clsDsGradeFed
        Dim dsReturn As clsDsGradeFed

        Try
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dsReturn = New clsDsGradeFed()
                    sdaAdapter.Fill(dsReturn, "GradeFed")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetRecord: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Record lookup by arbitrary equality conditions; an empty parameter array returns all rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection,
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsGradeFed
        Dim dsReturn As clsDsGradeFed

        Try
            Dim lstrWhereParam As New List(Of String)
            Dim lstrSQL As String
            Dim spParam As SqlParameter

            lstrSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                lstrWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            If lstrWhereParam.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhereParam.ToArray, " AND ")

            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dsReturn = New clsDsGradeFed()
                    sdaAdapter.Fill(dsReturn, "GradeFed")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetRecord: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Record lookup where string values are matched with LIKE, so a pattern such as "%" can return
    ''' many rows.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection,
                                    ByVal ParamArray aspParams() As SqlParameter) As clsDsGradeFed
        Dim dsReturn As clsDsGradeFed

        Try
            Dim lstrWhereParam As New List(Of String)
            Dim lstrSQL As String
            Dim spParam As SqlParameter

            lstrSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf (spParam.Value) Is String Then
                    lstrWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstrWhereParam.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhereParam.ToArray, " AND ")

            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    dsReturn = New clsDsGradeFed()
                    sdaAdapter.Fill(dsReturn, "GradeFed")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetRecord: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Reads inside the caller's transaction and keeps only the first row of the unfiltered,
    ''' unordered result; the transaction must belong to scConnection.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction) As clsDrGradeFed
        ' Stays Nothing when the table is empty, and that is what the caller receives.
        Dim drReturn As clsDrGradeFed = Nothing

        Try
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            ' SQL Server requires a command to carry the pending transaction when its connection
            ' has one open; passing it also lets the read see changes made earlier in that
            ' transaction.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtReturn As New clsDtGradeFed()
                        sdaAdapter.Fill(dtReturn)

                        ' Without ORDER BY, which row comes first is up to the server, so repeated
                        ' calls may return different rows.
                        If dtReturn.Rows.Count > 0 Then drReturn = dtReturn.Rows(0)
                    End Using
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataRow: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' First-row read inside the caller's transaction, filtered by equality on each parameter; with
    ''' several matches, the one returned is not defined.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction,
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDrGradeFed
        Dim drReturn As clsDrGradeFed = Nothing

        Try
            Dim lstrWhereParam As New List(Of String)
            Dim lstrSQL As String
            Dim spParam As SqlParameter

            lstrSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"

            For Each spParam In aspParams
                ' The '@' check runs before any SQL is sent, so a bad name fails without touching
                ' the transaction's data.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                lstrWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            If lstrWhereParam.Count > 0 Then lstrSQL &= " WHERE " & Join(lstrWhereParam.ToArray, " AND ")

            Using scmCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtReturn As New clsDtGradeFed()
                        sdaAdapter.Fill(dtReturn)

                        ' Only the first matching row is kept; any further matches are discarded.
                        If dtReturn.Rows.Count > 0 Then drReturn = dtReturn.Rows(0)
                    End Using
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataRow: Error retrieving data from table ""GradeFed"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Allowed sort columns. The spellings here are what appear in the generated ORDER BY, whatever
    ''' case the caller used.
    ''' </summary>
    Private Shared ReadOnly astrSortColumns() As String = {"fldGradeFedCode", "fldGradeFedDescription", "fldGradeFedActive"}

    ''' <summary>
    ''' Turns caller sort text into a checked ORDER BY list. For example, "fldgradefeddescription
    ''' desc, [FLDGRADEFEDCODE]" becomes "[fldGradeFedDescription] DESC, [fldGradeFedCode]". Any
    ''' piece that is not a known column with an optional ASC or DESC throws an ArgumentException.
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        ' Nothing, empty and whitespace-only input are all rejected, because callers always append
        ' the result directly after " ORDER BY ".
        If strOrderBy Is Nothing OrElse strOrderBy.Trim().Length = 0 Then Throw New ArgumentException("Sort expression is empty.")

        Dim lstrItems As New List(Of String)

        ' Splitting on commas means an empty item, as in "a,,b" or a trailing comma, yields zero
        ' parts and is rejected below.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on runs of spaces or tabs lets "fldGradeFedCode    DESC" yield exactly two
            ' parts.
            Dim astrParts() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' More than two parts, such as "fldGradeFedCode DESC NULLS", is rejected rather than
            ' partly used.
            If astrParts.Length = 0 OrElse astrParts.Length > 2 Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

            Dim strColumn As String = astrParts(0)
            ' One pair of surrounding brackets is removed, so "[fldGradeFedCode]" matches; "[]" is
            ' left as it is and fails the column check.
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then strColumn = strColumn.Substring(1, strColumn.Length - 2)

            Dim strMatched As String = Nothing
            For Each strKnown As String In astrSortColumns
                ' Matching ignores case, and the loop keeps scanning, but since the known names
                ' are distinct at most one can match.
                If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatched = strKnown
            Next strKnown
            ' The error reports the column after brackets have been stripped.
            If strMatched Is Nothing Then Throw New ArgumentException("Invalid sort column: " & strColumn)

            Dim strDirection As String = ""
            ' With no direction word, strDirection stays empty and the server's default ascending
            ' order applies.
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ArgumentException("Invalid sort direction: " & astrParts(1))
                End If
            End If

            ' The canonical name is bracketed here, so nothing from the caller's text reaches the
            ' SQL except the chosen column and direction.
            lstrItems.Add("[" & strMatched & "]" & strDirection)
        Next strItem

        ' Items keep the caller's order, so the first item is the primary sort key.
        Return String.Join(", ", lstrItems.ToArray())
    End Function


End Class
