' Reads rows of the TransactionPC table into a DataSet table named "TransactionPC" and deletes
' rows from that table. The overloads differ in where the connection comes from, whether an
' SqlTransaction is attached, how rows are filtered and whether an ORDER BY is appended. Every
' fill variant selects the same four columns and may add a WHERE clause, built either from a
' single key parameter or from the names of caller-supplied SqlParameters, before a SqlDataAdapter
' runs the query. The first FillSort and both Delete overloads open and dispose their own
' connection from Connection.PcsConnectionString, while the others use the connection they are
' given and leave its lifetime to the caller. Sorted variants hand strOrderBy to CheckOrderBy
' before splicing it into the statement, and any failure other than ThreadAbortException reaches
' the caller as an ApplicationException that wraps the original.
Partial Friend NotInheritable Class clsDbTransactionPC

#Region " Methods "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">Column name and direction for sorting the result.</param>
    ''' <param name="strfldTransactionPC">Primary Key.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
        ByVal strfldTransactionPC As String)
        ' CheckOrderBy sits inside the Try, like everything else here, so an exception it raises
        ' also reaches the caller wrapped in the ApplicationException below.
        Try
            ' This runs before the statement text exists, and anything it raises stops the method
            ' before a connection is opened; strOrderBy is then spliced in verbatim after "ORDER
            ' BY", while the key value travels as a parameter.
            CheckOrderBy(strOrderBy)
            ' With strOrderBy "[fldTransactionPCName] DESC" the text ends "WHERE
            ' [fldTransactionPC] = @fldTransactionPC ORDER BY [fldTransactionPCName] DESC", so
            ' strOrderBy must hold only what may follow ORDER BY.
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC] " & _
                "WHERE [fldTransactionPC] = @fldTransactionPC " & _
                "ORDER BY " & strOrderBy

            ' Fill the DataSet.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' This overload owns its connection: it is opened here, and the Using disposes it
                ' even when Fill throws and the Close below is skipped.
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' The limit is in seconds; a query running longer raises a SqlException, which
                    ' the general Catch wraps.
                    cmdCommand.CommandTimeout = 30

                    ' AddWithValue infers NVarChar from the String argument. Passing Nothing
                    ' leaves the parameter without a value, which SqlClient rejects when the
                    ' command runs instead of treating it as NULL.
                    cmdCommand.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)

                    Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        ' Rows land in the DataTable named "TransactionPC", which is created on
                        ' first use. If the DataSet already holds that table, the rows are added
                        ' to it, and an incoming row whose primary key matches an existing row
                        ' refreshes that row instead of duplicating it.
                        daDataAdapter.Fill(dsDataSet, "TransactionPC")
                    End Using
                End Using
                ' On the success path this closes the connection before disposal; on the failure
                ' path, disposal closes it anyway.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The abort is rethrown unchanged so it is not turned into an ApplicationException.
            ' This Catch must stay ahead of the general one, because VB takes the first Catch
            ' whose type matches.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended.
            ' Callers looking for a SqlException must inspect InnerException, since no exception
            ' of that type leaves this method directly.
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' FillSort

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As SqlClient.SqlConnection)
        Try
            ' Without a WHERE clause the whole table is read. A call with only a DataSet and a
            ' connection binds to this overload rather than to the ParamArray one.
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC]"

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' The caller's connection is used as it stands: if it is closed, Fill opens it
                    ' for the read and closes it again; if it is already open, it stays open.
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Nothing in this method closes or disposes scConnection, whether the read succeeds or
            ' fails.
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' Fill

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">Column name and direction for sorting the result.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection)
        Try
            ' Anything CheckOrderBy raises stops the method before the command object is created.
            CheckOrderBy(strOrderBy)
            ' For strOrderBy "[fldTransactionPC]" this reads "SELECT ... FROM [TransactionPC]
            ' ORDER BY [fldTransactionPC]", which sorts the whole table.
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC] " & _
                "ORDER BY " & strOrderBy

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' The sort decides the order in which new rows are appended to the DataTable.
                    ' Rows already in it keep their positions, so the table ends up fully in this
                    ' order only when it starts empty.
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' FillSort

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="aspParams">The parameters to filter the table.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' This list holds one condition per parameter, and the conditions are joined with AND
            ' once the loop ends.
            Dim liParameters As New List(Of String)
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC]"

            ' Each parameter's name doubles as the column it filters, so every parameter must be
            ' named after a column of TransactionPC. Only the name enters the SQL text; the value
            ' is still sent as a parameter.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The names are checked before any command is built. The ApplicationException
                ' raised here is caught by this method's own Catch and wrapped again, so the
                ' caller reads "clsDbTransactionPC.Fill: Error retrieving data from table
                ' "TransactionPC": Parameter name missing leading '@'. Parameter: x".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Trim removes '@' characters from both ends of the name, so
                ' "@fldTransactionPCName" yields "[fldTransactionPCName] = @fldTransactionPCName".
                ' A DBNull value compared with "=" matches no row under the server's default
                ' ANSI_NULLS setting.
                liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next

            ' An empty ParamArray leaves the list empty, so no WHERE is added and the whole table
            ' is read.
            If liParameters.Count > 0 Then
                ' Two parameters, @fldTransactionPCActive and @fldTransactionPCIsRequestPC, give "
                ' WHERE [fldTransactionPCActive] = @fldTransactionPCActive AND
                ' [fldTransactionPCIsRequestPC] = @fldTransactionPCIsRequestPC", so a row must
                ' satisfy every condition to be returned.
                strSql &= " WHERE " & Join(liParameters.ToArray(), " AND ")
            End If

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects themselves are attached. A parameter already
                ' held by another command's collection makes AddRange throw ArgumentException, so
                ' pass parameters that no other command holds.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' Fill opens a closed scConnection for the read and closes it afterwards; an
                    ' open connection is left open.
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' Fill

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">Column name and direction for sorting the result.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="aspParams">The parameters to filter the table.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Whatever CheckOrderBy raises surfaces before any parameter name is checked.
            CheckOrderBy(strOrderBy)
            Dim liParameters As New List(Of String)
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC]"

            ' The same naming rule applies as in the unsorted overload: the text after '@' must be
            ' a column name of TransactionPC.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next

            If liParameters.Count > 0 Then
                strSql &= " WHERE " & Join(liParameters.ToArray(), " AND ")
            End If

            ' ORDER BY is appended after the optional WHERE, the order SQL requires. With
            ' @fldTransactionPCActive and strOrderBy "[fldTransactionPCName]", the text ends "
            ' WHERE [fldTransactionPCActive] = @fldTransactionPCActive ORDER BY
            ' [fldTransactionPCName]"; with no parameters it is just the SELECT plus ORDER BY.
            strSql &= " ORDER BY " & strOrderBy

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30
                ' The parameters are attached only after the text is complete. Their names match
                ' the placeholders written above because both come from ParameterName.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' With no transaction on the command, a pending transaction on scConnection
                    ' makes this call fail in SqlClient.
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' FillSort

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="aspParams">The parameters to filter the table.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Conditions are collected here exactly as in Fill; only the operator chosen per
            ' parameter differs.
            Dim liParameters As New List(Of String)
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Names are validated before the operator is chosen, so a missing '@' fails even
                ' for String values.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                'If we add more types we know we handle correctly then 
                'update this to be an if not stmt excluding those types.
                If TypeOf (spParam.Value) Is String Then
                    ' String values are compared with LIKE, so '%', '_' and '[' in the value have
                    ' wildcard meaning. For example, "PC%" on @fldTransactionPCName matches names
                    ' starting with "PC".
                    liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    ' The test looks at the value's runtime type, not at the parameter's
                    ' SqlDbType, so Booleans, numbers, DBNull and Nothing all take "=". A Boolean
                    ' on @fldTransactionPCActive gives "[fldTransactionPCActive] =
                    ' @fldTransactionPCActive".
                    liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            ' An empty ParamArray again means no WHERE clause, and every row is read.
            If liParameters.Count > 0 Then
                strSql &= " WHERE " & Join(liParameters.ToArray(), " AND ")
            End If

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30
                ' Values are sent as given; any wildcards come from the caller's String value, and
                ' nothing here adds or escapes them.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' The caller's connection state is kept, as in the other overloads that take
                    ' scConnection.
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' FillLike

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">Column name and direction for sorting the result.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="aspParams">The parameters to filter the table.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' The order text is checked before the loop, so its failures come first.
            CheckOrderBy(strOrderBy)
            Dim liParameters As New List(Of String)
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                'If we add more types we know we handle correctly then 
                'update this to be an if not stmt excluding those types.
                If TypeOf (spParam.Value) Is String Then
                    liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    ' Non-String values take "=", so one call can mix LIKE and equality
                    ' conditions.
                    liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            If liParameters.Count > 0 Then
                ' A String "PC%" for @fldTransactionPCName and a Boolean True for
                ' @fldTransactionPCActive give " WHERE [fldTransactionPCName] LIKE
                ' @fldTransactionPCName AND [fldTransactionPCActive] = @fldTransactionPCActive".
                strSql &= " WHERE " & Join(liParameters.ToArray(), " AND ")
            End If

            ' ORDER BY must come last, after the WHERE built above.
            strSql &= " ORDER BY " & strOrderBy

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30
                ' Parameter objects must not already belong to another command's collection.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' FillLikeSort

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="strfldTransactionPC">Primary Key.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal strfldTransactionPC As String)
        Try
            ' This filters on fldTransactionPC alone. A String third argument binds here, because
            ' the ParamArray overload accepts only SqlParameter values.
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC] " & _
                "WHERE [fldTransactionPC] = @fldTransactionPC"

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30

                ' The key goes in as a parameter, and neither the '@' check nor the name-to-column
                ' mapping applies here.
                cmdCommand.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' Rows are added to any existing "TransactionPC" table in dsDataSet, not
                    ' replacing it.
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' Fill

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">Column name and direction for sorting the result.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="strfldTransactionPC">Primary Key.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal strfldTransactionPC As String)
        Try
            ' The order text is checked before the statement exists.
            CheckOrderBy(strOrderBy)
            ' This is the same statement as the first FillSort, but it runs on the caller's
            ' connection instead of one this method opens.
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC] " & _
                "WHERE [fldTransactionPC] = @fldTransactionPC " & _
                "ORDER BY " & strOrderBy

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 30

                ' A Nothing key leaves the parameter without a value, so the command fails when it
                ' runs.
                cmdCommand.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' FillSort

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="stTransaction">An SqlTransaction.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            ' This reads the whole table inside the caller's transaction.
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC]"

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The command was created with stTransaction, so the read takes part in that
                ' transaction and sees its uncommitted changes. stTransaction must belong to
                ' scConnection, or SqlClient throws when Fill runs.
                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' The transaction is neither committed nor rolled back here; that stays with
                    ' its owner, even when this method throws.
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' Fill

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">Column name and direction for sorting the result.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="stTransaction">An SqlTransaction.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            ' The order text is checked before the transactional command is created.
            CheckOrderBy(strOrderBy)
            ' Only the ORDER BY differs from the unsorted transactional Fill; no filter is
            ' applied.
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC] " & _
                "ORDER BY " & strOrderBy

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' Rows arrive in the requested order and are appended after any rows already
                    ' in the DataTable.
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' FillSort

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="stTransaction">An SqlTransaction.</param>
    ''' <param name="aspParams">The parameters to filter the table.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Conditions are built from parameter names exactly as in the non-transactional
            ' overload.
            Dim liParameters As New List(Of String)
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' "@fldTransactionPCIsRequestPC" becomes "[fldTransactionPCIsRequestPC] =
                ' @fldTransactionPCIsRequestPC".
                liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next

            ' With no parameters the statement reads every row, still inside stTransaction.
            If liParameters.Count > 0 Then
                strSql &= " WHERE " & Join(liParameters.ToArray(), " AND ")
            End If

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                ' The parameters join the collection of a command tied to stTransaction, and one
                ' held by another command makes AddRange throw ArgumentException.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' Rows changed but not yet committed in stTransaction are visible to this
                    ' read.
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' Fill

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">Column name and direction for sorting the result.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="stTransaction">An SqlTransaction.</param>
    ''' <param name="aspParams">The parameters to filter the table.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' CheckOrderBy runs before the parameter loop, as in the other sorted variants.
            CheckOrderBy(strOrderBy)
            Dim liParameters As New List(Of String)
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC]"

            ' Each name must start with '@' and, once stripped, name a column of TransactionPC.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next

            If liParameters.Count > 0 Then
                strSql &= " WHERE " & Join(liParameters.ToArray(), " AND ")
            End If

            ' ORDER BY follows the WHERE clause, or follows FROM directly when no parameters were
            ' passed.
            strSql &= " ORDER BY " & strOrderBy

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                ' The statement text and the parameter collection agree by construction, since
                ' both derive from ParameterName.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' FillSort

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="stTransaction">An SqlTransaction.</param>
    ''' <param name="aspParams">The parameters to filter the table.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim liParameters As New List(Of String)
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC]"

            ' The operator choice below is the same as in the non-transactional FillLike.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                'If we add more types we know we handle correctly then 
                'update this to be an if not stmt excluding those types.
                If TypeOf (spParam.Value) Is String Then
                    ' A String value gives a LIKE condition, so a pattern such as "%01" matches
                    ' names ending in "01".
                    liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    ' Other value types, including DBNull, fall back to "=".
                    liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            If liParameters.Count > 0 Then
                strSql &= " WHERE " & Join(liParameters.ToArray(), " AND ")
            End If

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                ' The parameters are sent inside stTransaction, unchanged.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' FillLike

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="strOrderBy">Column name and direction for sorting the result.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="stTransaction">An SqlTransaction.</param>
    ''' <param name="aspParams">The parameters to filter the table.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' The order text is checked before the parameter names.
            CheckOrderBy(strOrderBy)
            Dim liParameters As New List(Of String)
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                'If we add more types we know we handle correctly then 
                'update this to be an if not stmt excluding those types.
                If TypeOf (spParam.Value) Is String Then
                    ' The String test is repeated per parameter, so the operator is chosen
                    ' separately for each one.
                    liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next

            If liParameters.Count > 0 Then
                ' Conditions are joined with AND, so every LIKE and "=" condition must hold.
                strSql &= " WHERE " & Join(liParameters.ToArray(), " AND ")
            End If

            ' The sort is applied last, after the filtering clause.
            strSql &= " ORDER BY " & strOrderBy

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' FillLikeSort

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to be filled.</param>
    ''' <param name="scConnection">An SqlConnection to the database.</param>
    ''' <param name="stTransaction">An SqlTransaction.</param>
    ''' <param name="strfldTransactionPC">Primary Key.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal strfldTransactionPC As String)
        Try
            ' The key filter runs inside the caller's transaction.
            Dim strSql As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] " & _
                "FROM [TransactionPC] " & _
                "WHERE [fldTransactionPC] = @fldTransactionPC"

            ' Fill the DataSet.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                ' The key is parameterized, so its value never enters the statement text.
                cmdCommand.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' Rows are added to "TransactionPC" in dsDataSet, and rows with a matching
                    ' primary key are refreshed.
                    daDataAdapter.Fill(dsDataSet, "TransactionPC")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Fill: Error retrieving data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' Fill


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes a row from the DataSource.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal strfldTransactionPC As String)
        Try
            ' Parameterized on the key; a key with no matching row deletes nothing and raises no
            ' error.
            Dim strSql As String = "DELETE FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC"

            ' Delete and commit.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' This opens a separate connection, so the delete runs outside any caller
                ' transaction and takes effect when the statement finishes.
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 30

                    ' A Nothing key leaves the parameter without a value, which SqlClient rejects
                    ' when the command runs.
                    cmdCommand.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)

                    ' The affected-row count returned by ExecuteNonQuery is discarded, so callers
                    ' cannot tell whether a row was removed.
                    cmdCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Server errors, such as constraint violations, arrive as InnerException beneath the
            ' "clsDbTransactionPC.Delete" message.
            Throw New System.ApplicationException("clsDbTransactionPC.Delete: Error deleting data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' Delete( strfldTransactionPC)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes row(s) from the DataSource.
    ''' </summary>
    ''' <param name="aspParams">The parameters to filter the table.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim liParameters As New List(Of String)
            ' The statement starts unfiltered, and conditions are added only when parameters are
            ' supplied.
            Dim strSql As String = "DELETE FROM [TransactionPC]"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked, so a badly
                ' named parameter still opens a connection, which the Using releases.
                scConnection.Open()

                ' The same name rule applies as in the fill methods: each name supplies both the
                ' column and the placeholder.
                For Each spParam As SqlClient.SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                    End If

                    liParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                Next

                ' With no parameters the list stays empty and the statement stays "DELETE FROM
                ' [TransactionPC]", with no WHERE, which removes every row of the table.
                If liParameters.Count > 0 Then
                    ' With @fldTransactionPCActive set to False, the statement becomes "DELETE
                    ' FROM [TransactionPC] WHERE [fldTransactionPCActive] =
                    ' @fldTransactionPCActive". String values are matched with "=", never LIKE.
                    strSql &= " WHERE " & Join(liParameters.ToArray(), " AND ")
                End If

                ' Delete and commit.
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 30
                    ' A parameter already held by another command's collection makes AddRange
                    ' throw ArgumentException, which is then wrapped below.
                    cmdCommand.Parameters.AddRange(aspParams)

                    ' The delete runs in autocommit mode on this method's own connection, and the
                    ' count of deleted rows is discarded.
                    cmdCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbTransactionPC.Delete: Error deleting data from table ""TransactionPC"": " & ex.Message, ex)
        End Try
    End Sub  ' Delete( aspParams)


#End Region

End Class
