' Loads rows of the Specie table's five columns into a DataSet through SqlDataAdapter, with many
' overloads that differ only in where the connection comes from, how rows are filtered and whether
' they are sorted. Overloads without a connection argument open and dispose their own connection
' from Connection.PcsConnectionString. Overloads taking scConnection run on the caller's
' connection and leave its lifetime to the caller, and GetRecordLike also enlists the caller's
' transaction. Filters come either from a single Short key or from SqlParameter objects whose
' names double as column names, joined with AND; sorting appends the result of OrderByTerm after
' any WHERE clause. Each method rethrows ThreadAbortException untouched and wraps every other
' failure in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSpecie

#Region "Fill methods"

    'If your select statement contains any LIKE clauses and you want
    'to enable the user to specify wildcards in the parameters, then
    'you should convert all parameters from '[fldField] = @fldParam' 
    'to '[fldField] LIKE @fldParam' instead, and use a method with 
    'the abovementioned keyword "Like" always. Otherwise, use a 
    'method without that keyword.
    '''<summary>Retrieves data from table into a new DataSet</summary>
    '''<param name="scConnection">Connection to associate with SqlCommand</param>
    '''<param name="stTransaction">Transaction to associate with SqlCommand</param>
    '''<param name="aspParams">SqlParameters that will filter which records to retrieve</param>
    Friend Shared Function GetRecordLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsSpecie
        ' Assigned only inside the Try, and every failure leaves the method through a throw, so
        ' the Return at the end runs only after a successful Fill.
        Dim dsDataSet As clsDsSpecie
        Try
            Dim strSql As String
            Dim pspParam As SqlParameter
            ' Collects one condition per parameter. They are joined with AND later, so every extra
            ' parameter narrows the result further.
            Dim aslstWhereClause As New List(Of String)()

            ' The column list is fixed, so the filled Specie table gets these five columns
            ' whatever filter is applied.
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"

            ' Each parameter's name doubles as the column name: "@fldSpecieDescription" filters
            ' column [fldSpecieDescription]. Names must therefore match real columns of Specie, or
            ' the server rejects the statement and the error arrives wrapped by the Catch below.
            For Each pspParam In aspParams
                ' This check throws inside the Try, so the caller receives it wrapped by the
                ' general Catch, with the clsDbSpecie prefix added to the message.
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                End If
                ' String values get LIKE so callers can pass % and _ wildcards, and a string
                ' without wildcards matches much as equality would. Nothing, DBNull and every
                ' non-string value take the equality branch; a comparison with NULL matches no
                ' rows under the default ANSI_NULLS setting.
                If TypeOf pspParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name to give the bare column inside
                    ' brackets, while the untrimmed name stays as the placeholder bound to the
                    ' value.
                    aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] LIKE " & pspParam.ParameterName)
                Else
                    aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] = " & pspParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE and every row is returned. Example:
            ' "@fldSpecieDescription" = "A%" and "@fldSpecieActive" = True give WHERE
            ' [fldSpecieDescription] LIKE @fldSpecieDescription AND [fldSpecieActive] =
            ' @fldSpecieActive.
            If aslstWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aslstWhereClause.ToArray(), " AND ")
            End If

            ' The command is bound to the caller's connection and transaction, so it can run while
            ' that transaction is pending and sees the transaction's own uncommitted changes. The
            ' caller keeps ownership of both, and nothing here commits, rolls back or disposes
            ' them.
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Query timeout in seconds, the same value used by every method here.
                cmd.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached, so each value and type is
                ' sent as the caller set it, and the placeholders built above resolve to them by
                ' name.
                cmd.Parameters.AddRange(aspParams)
                Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                    ' A new clsDsSpecie is created on every call, and Fill below adds this query's
                    ' rows to its Specie table.
                    dsDataSet = New clsDsSpecie
                    ' If the connection is closed, Fill opens it for the call and closes it again.
                    ' An open connection is left open.
                    adp.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort is not turned into the ApplicationException used
            ' for data errors.
            Throw
        Catch ex As Exception
            ' Every other failure, including the '@' check, invalid column names, SQL errors and
            ' timeouts, becomes an ApplicationException whose message names the table and whose
            ' InnerException keeps the original.
            Throw New ApplicationException("clsDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
        Return dsDataSet
    End Function

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with records</param>
    Friend Shared Sub Fill(dsDataSet As DataSet)
        ' Loads the whole Specie table with no filter and no ORDER BY, so row order is whatever
        ' the server returns.
        Dim strSql As String = ""
        Try
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"
            ' This overload owns its connection: it opens one from Connection.PcsConnectionString,
            ' and the Using block disposes it even when Fill throws.
            Using scConn As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, scConn)
                    cmd.CommandTimeout = 30
                    Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                        ' Rows go into the caller's DataSet under the table name Specie, which is
                        ' created if missing. Rows already in it are kept; new rows are appended,
                        ' or merged into matching rows where the table has a primary key.
                        adp.Fill(dsDataSet, "Specie")
                    End Using
                End Using
                ' The explicit Close runs only on success. On failure the Using disposal closes
                ' the connection instead.
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with records</param>
    '''<param name="strOrderBy">A string expression to sort by</param>
    Friend Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String)
        Dim strSql As String = ""
        Try
            ' The text returned by OrderByTerm for strOrderBy is concatenated into the SQL after
            ' ORDER BY. With no WHERE, it follows FROM [Specie] directly, which is why FROM ends
            ' with a space here.
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)
            Using scConn As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Opened before the command runs, so Fill uses this open connection and leaves
                ' closing it to the Close and Using below.
                scConn.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, scConn)
                    cmd.CommandTimeout = 30
                    Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                        adp.Fill(dsDataSet, "Specie")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with records</param>
    '''<param name="aspParams">SqlParameters that will filter which records to retrieve</param>
    Friend Shared Sub Fill(dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        Dim strSql As String = ""
        Dim aslstWhereClause As New List(Of String)()

        Dim pspParam As SqlParameter
        Try
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"

            ' Unlike the Like overloads, every parameter becomes an equality test whatever its
            ' value type, so % and _ in a string value are matched literally.
            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                End If
                ' Example: "@fldSpecieCode" holding 7 adds "[fldSpecieCode] = @fldSpecieCode", so
                ' only rows with code 7 are loaded.
                aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] = " & pspParam.ParameterName)
            Next

            ' With no parameters this overload returns the whole table, the same as
            ' Fill(dsDataSet).
            If aslstWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aslstWhereClause.ToArray, " AND ")
            End If

            Using scConn As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, scConn)
                    cmd.CommandTimeout = 30
                    ' Attached after the SQL text is complete. The names match the placeholders
                    ' because both come from the same ParameterName.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                        adp.Fill(dsDataSet, "Specie")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with records</param>
    '''<param name="strOrderBy">A string expression to sort by</param>
    '''<param name="aspParams">SqlParameters that will filter which records to retrieve</param>
    Friend Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        Dim strSql As String = ""
        Dim aslstWhereClause As New List(Of String)()

        Dim pspParam As SqlParameter
        Try
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                End If
                ' Same equality-only rule as Fill with parameters; only the sort step below
                ' differs.
                aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] = " & pspParam.ParameterName)
            Next

            If aslstWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aslstWhereClause.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the optional WHERE, as SQL requires. Appending it before
            ' the filter loop would produce an invalid statement whenever parameters are passed.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConn As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, scConn)
                    cmd.CommandTimeout = 30
                    ' The parameters bind to the WHERE placeholders only. The ORDER BY text
                    ' contains no placeholders of its own.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                        adp.Fill(dsDataSet, "Specie")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with records</param>
    '''<param name="aspParams">SqlParameters that will filter which records to retrieve</param>
    Friend Shared Sub FillLike(dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        Dim strSql As String = ""
        Dim aslstWhereClause As New List(Of String)()

        Dim pspParam As SqlParameter
        Try
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"

            ' The rules match GetRecordLike, but this overload opens its own connection and takes
            ' no transaction.
            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                End If
                ' Strings become LIKE tests and all other values equality tests. Example:
                ' "@fldSpecieCode" = 3 and "@fldSpecieDescription" = "%pine" keep rows with code 3
                ' whose description ends in "pine".
                If TypeOf pspParam.Value Is String Then
                    aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] LIKE " & pspParam.ParameterName)
                Else
                    aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] = " & pspParam.ParameterName)
                End If
            Next

            If aslstWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aslstWhereClause.ToArray, " AND ")
            End If

            ' A fresh connection is opened for this call, so the read does not take part in any
            ' transaction the caller may hold on another connection.
            Using scConn As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, scConn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                        adp.Fill(dsDataSet, "Specie")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with records</param>
    '''<param name="strOrderBy">A string expression to sort by</param>
    '''<param name="aspParams">SqlParameters that will filter which records to retrieve</param>
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        Dim strSql As String = ""
        Dim aslstWhereClause As New List(Of String)()

        Dim pspParam As SqlParameter
        Try
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                End If
                ' LIKE for strings and equality for everything else, exactly as in FillLike.
                If TypeOf pspParam.Value Is String Then
                    aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] LIKE " & pspParam.ParameterName)
                Else
                    aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] = " & pspParam.ParameterName)
                End If
            Next

            If aslstWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aslstWhereClause.ToArray, " AND ")
            End If

            ' The sort goes last, after any WHERE built from the LIKE and equality conditions.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConn As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, scConn)
                    cmd.CommandTimeout = 30
                    ' Binding happens after both WHERE and ORDER BY are in place. The parameters
                    ' still match only the WHERE placeholders.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                        adp.Fill(dsDataSet, "Specie")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with record</param>
    '''<param name="shtfldSpecieCode">WHERE clause value for field fldSpecieCode</param>
    Friend Shared Sub Fill(dsDataSet As DataSet, ByVal shtfldSpecieCode As Short)
        Dim strSql As String = ""
        Try
            ' The key filter is fixed in the text, so only rows whose fldSpecieCode equals the
            ' argument are loaded.
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]" & _
                " WHERE [fldSpecieCode] = @fldSpecieCode"
            Using scConn As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, scConn)
                    cmd.CommandTimeout = 30
                    ' AddWithValue infers SqlDbType.SmallInt from the Short argument, so the key
                    ' is compared as a number rather than as text.
                    cmd.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                        adp.Fill(dsDataSet, "Specie")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with record</param>
    '''<param name="strOrderBy">A string expression to sort by</param>
    '''<param name="shtfldSpecieCode">WHERE clause value for field fldSpecieCode</param>
    Friend Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, ByVal shtfldSpecieCode As Short)
        Dim strSql As String = ""
        Try
            ' The sort still applies when the WHERE matches several rows. With one matching row or
            ' none, it has no visible effect.
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]" & _
                " WHERE [fldSpecieCode] = @fldSpecieCode" & _
                " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConn As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConn.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, scConn)
                    cmd.CommandTimeout = 30
                    ' The placeholder name here must stay identical to @fldSpecieCode in the SQL
                    ' text above, or execution fails with an undeclared-variable error.
                    cmd.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                        adp.Fill(dsDataSet, "Specie")
                    End Using
                End Using
                scConn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with records</param>
    '''<param name="scConnection">Connection to associate with SqlCommand</param>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection)
        Dim strSql As String = ""
        Try
            ' The same unfiltered read as Fill(dsDataSet), but on the caller's connection.
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"
            ' No transaction is assigned. If the caller's connection has a pending local
            ' transaction, SqlCommand refuses to execute; GetRecordLike is the method that accepts
            ' a transaction.
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                    ' The caller's connection may be open or closed. Fill opens a closed one for
                    ' the call and closes it again, and an open one stays open.
                    adp.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with records</param>
    '''<param name="strOrderBy">A string expression to sort by</param>
    '''<param name="scConnection">Connection to associate with SqlCommand</param>
    Friend Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String _
        , scConnection As SqlConnection)
        Dim strSql As String = ""
        Try
            ' The sort text from OrderByTerm follows FROM [Specie] directly, as in the
            ' self-connecting FillSort.
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)
            ' Runs on the caller's connection. Its state before the call is also its state
            ' afterward, as Fill restores a connection it had to open.
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                    adp.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with records</param>
    '''<param name="scConnection">Connection to associate with SqlCommand</param>
    '''<param name="aspParams">SqlParameters that will filter which records to retrieve</param>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Dim strSql As String = ""
        Dim aslstWhereClause As New List(Of String)()

        Dim pspParam As SqlParameter
        Try
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"

            ' Equality-only filtering, as in Fill(dsDataSet, aspParams), but executed on the
            ' caller's connection.
            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                End If
                ' A name such as "@fldAdditionCode" produces "[fldAdditionCode] =
                ' @fldAdditionCode", and further names are joined with AND below.
                aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] = " & pspParam.ParameterName)
            Next

            If aslstWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aslstWhereClause.ToArray, " AND ")
            End If

            ' No transaction is set, so this overload cannot run on a connection with a pending
            ' local transaction.
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)
                Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                    adp.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with records</param>
    '''<param name="strOrderBy">A string expression to sort by</param>
    '''<param name="scConnection">Connection to associate with SqlCommand</param>
    '''<param name="aspParams">SqlParameters that will filter which records to retrieve</param>
    Friend Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String _
        , scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Dim strSql As String = ""
        Dim aslstWhereClause As New List(Of String)()

        Dim pspParam As SqlParameter
        Try
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                End If
                ' Equality for every value, so a string such as "A%" must match the stored text
                ' exactly, percent sign included.
                aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] = " & pspParam.ParameterName)
            Next

            If aslstWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aslstWhereClause.ToArray, " AND ")
            End If

            ' The ORDER BY goes after the WHERE for the same reason as in the self-connecting
            ' FillSort.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                ' The caller's parameters bind only to the WHERE placeholders built from their own
                ' names.
                cmd.Parameters.AddRange(aspParams)
                Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                    adp.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with records</param>
    '''<param name="scConnection">Connection to associate with SqlCommand</param>
    '''<param name="aspParams">SqlParameters that will filter which records to retrieve</param>
    Friend Shared Sub FillLike(dsDataSet As DataSet, scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Dim strSql As String = ""
        Dim aslstWhereClause As New List(Of String)()

        Dim pspParam As SqlParameter
        Try
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                End If
                ' Strings get LIKE and other values equality. Unlike GetRecordLike, the command
                ' here carries no transaction.
                If TypeOf pspParam.Value Is String Then
                    aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] LIKE " & pspParam.ParameterName)
                Else
                    aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] = " & pspParam.ParameterName)
                End If
            Next

            If aslstWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aslstWhereClause.ToArray, " AND ")
            End If

            ' Uses the caller's connection without a transaction, so it suits reads outside any
            ' pending local transaction on that connection.
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)
                Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                    adp.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with records</param>
    '''<param name="strOrderBy">A string expression to sort by</param>
    '''<param name="scConnection">Connection to associate with SqlCommand</param>
    '''<param name="aspParams">SqlParameters that will filter which records to retrieve</param>
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, ByVal strOrderBy As String _
        , scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Dim strSql As String = ""
        Dim aslstWhereClause As New List(Of String)()

        Dim pspParam As SqlParameter
        Try
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pspParam.ParameterName)
                End If
                ' Strings get LIKE and other values equality, as in every Like method here.
                If TypeOf pspParam.Value Is String Then
                    aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] LIKE " & pspParam.ParameterName)
                Else
                    aslstWhereClause.Add("[" & pspParam.ParameterName.Trim("@"c) & "] = " & pspParam.ParameterName)
                End If
            Next

            If aslstWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aslstWhereClause.ToArray, " AND ")
            End If

            ' The sort clause is appended last, after the LIKE and equality conditions.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                ' Parameters are bound after the full text is built and match only the WHERE
                ' placeholders.
                cmd.Parameters.AddRange(aspParams)
                Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                    adp.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with record</param>
    '''<param name="scConnection">Connection to associate with SqlCommand</param>
    '''<param name="shtfldSpecieCode">WHERE clause value for field fldSpecieCode</param>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, ByVal shtfldSpecieCode As Short)
        Dim strSql As String = ""
        Try
            ' Only rows with the given key are read, using the caller's connection instead of
            ' opening one.
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]" & _
                " WHERE [fldSpecieCode] = @fldSpecieCode"
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                ' AddWithValue infers SmallInt from the Short argument, the same typing as the
                ' self-connecting key overload.
                cmd.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                    adp.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

    '''<summary>Retrieves data from table into a DataSet</summary>
    '''<param name="dsDataSet">DataSet to stuff with record</param>
    '''<param name="strOrderBy">A string expression to sort by</param>
    '''<param name="scConnection">Connection to associate with SqlCommand</param>
    '''<param name="shtfldSpecieCode">WHERE clause value for field fldSpecieCode</param>
    Friend Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, scConnection As SqlConnection, ByVal shtfldSpecieCode As Short)
        Dim strSql As String = ""
        Try
            ' Key filter first, then the ORDER BY from OrderByTerm, in the order SQL requires.
            strSql = "SELECT [fldSpecieCode], [fldSpecieDescription], [fldSpeciesButtonsSet], [fldSpecieActive], [fldAdditionCode] " & _
                "FROM [Specie]" & _
                " WHERE [fldSpecieCode] = @fldSpecieCode" & _
                " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection)
                cmd.CommandTimeout = 30
                ' The name must match the @fldSpecieCode placeholder in the text above. As in the
                ' other scConnection overloads, no transaction is assigned.
                cmd.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                Using adp As SqlDataAdapter = New SqlDataAdapter(cmd)
                    adp.Fill(dsDataSet, "Specie")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecie.Fill: Error retrieving data from table ""Specie"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
