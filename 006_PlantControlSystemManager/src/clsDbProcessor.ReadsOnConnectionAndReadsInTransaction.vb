' Reads rows of the Processor table into the typed dataset, table and row classes nested in
' clsDbProcessor, using a caller-supplied SqlConnection and, in the DataRow and DataTable forms,
' an optional SqlTransaction. Each method builds one SELECT of the same fifteen columns. It then
' adds a WHERE built from an ID, from the names of the SqlParameter objects passed in, or nothing
' at all, and may append a checked ORDER BY. A SqlDataAdapter then fills a new typed container, of
' which the DataRow forms keep only the first row. The methods here keep no state between calls,
' and every failure except a thread abort leaves as an ApplicationException wrapping the original.
Option Strict On

Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsDbProcessor

Partial Friend NotInheritable Class clsDbProcessor

#Region "Select"

#Region "DataSet"

    ''' <summary>
    ''' Gets a <see cref="clsDsProcessor"/> containing records from the table "Processor" which meet the specified criteria.
    ''' </summary>
    ''' <returns>Returns a <see cref="clsDsProcessor"/>.</returns>
    Friend Shared Function GetDataSet( _
                            ByVal scConnection As SqlConnection, _
                            ByVal lngfldProcessorID As Long _
                            ) As clsDsProcessor
        ' Returns the Processor rows whose fldProcessorID equals the given ID in a new typed
        ' dataset. An ID that matches nothing still yields a dataset; its Processor table is
        ' simply empty, so callers should test the row count rather than compare the result with
        ' Nothing.
        Try
            Dim strSQL As String
            ' The same fifteen-column list is repeated in every method of this file. A column
            ' change has to be made in each copy, or different methods will return differently
            ' shaped results for the same table.
            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor] " & _
                        "WHERE [fldProcessorID] = @fldProcessorID"
            ' No transaction is attached in this form, so it cannot run on a connection that has a
            ' pending local transaction; SqlClient refuses such a command. SqlDataAdapter.Fill
            ' opens a closed connection and closes it again afterwards, but leaves an already open
            ' connection open.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds. Thirty is SqlCommand's default, so this line only
                ' makes the value explicit.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, giving a bigint parameter. The
                ' ID travels as a value and is never spliced into the SQL text, so any Long is
                ' accepted, including negative numbers.
                scCommand.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProcessor
                    ' Passing the source name "Processor" makes Fill load the rows into the
                    ' dataset table of that name. The Using blocks dispose only the adapter and
                    ' the command; the dataset itself is handed back to the caller.
                    sdaAdaptor.Fill(dsDataSet, "Processor")
                    GetDataSet = dsDataSet
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' A thread abort passes through as it is, so it is not reported as a data error; only
            ' the other exceptions are wrapped below.
            Throw

        Catch excError As Exception
            ' Any other failure, such as a closed or broken connection, an SQL error or a timeout,
            ' becomes an ApplicationException. Its message puts the method and table before the
            ' original message, and the original is kept as InnerException so that SqlException
            ' details stay reachable.
            Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

    ''' <summary>
    ''' Gets a <see cref="clsDsProcessor"/> containing records from the table "Processor" 
    ''' which meet the specified criteria and with the specified sort order.
    ''' </summary>
    ''' <param name="strOrderBy">String containing the criterion to be used to sort the results.</param>
    ''' <returns>Returns a <see cref="clsDsProcessor"/>.</returns>
    ''' <remarks>
    ''' <para>WARNING: This function is potentially unsafe as it directly includes the parameter 
    ''' directly into the SQL statement. This could leave the application open to a SQL-Injection 
    ''' attack.</para>
    ''' </remarks>
    Friend Shared Function GetDataSetSort( _
                            ByVal strOrderBy As String, _
                            ByVal scConnection As SqlConnection, _
                            ByVal lngfldProcessorID As Long _
                        ) As clsDsProcessor
        ' Runs the GetDataSet query with an ORDER BY appended, whose text is whatever OrderByTerm
        ' returns for the caller's sort string. Column names cannot be sent as SQL parameters,
        ' which is why the sort text goes into the statement and has to be checked first.
        Try
            ' Only column names, each with an optional ASC or DESC, pass, e.g.
            ' "[fldProcessorName] DESC, fldProcessorCode". Text with quotes, semicolons, hyphens
            ' or parentheses raises ArgumentException, which comes back wrapped in
            ' ApplicationException. The check runs before the text is joined into the SQL.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort order.")
            End If
            Dim strSQL As String
            ' ORDER BY is placed after WHERE, as SQL requires. The ID still goes in as the
            ' @fldProcessorID parameter, so the sort text is the only caller input joined into the
            ' statement.
            strSQL = "SELECT " & _
                         "[fldProcessorID], " & _
                         "[fldProcessorCode], " & _
                         "[fldProcessorName], " & _
                         "[fldProcessorAddress], " & _
                         "[fldProcessorCity], " & _
                         "[fldProcessorState], " & _
                         "[fldProcessorPostcode], " & _
                         "[fldProcessorTel], " & _
                         "[fldProcessorFax], " & _
                         "[fldProcessorEmail], " & _
                         "[fldProcessorWeb], " & _
                         "[fldProcessorABN], " & _
                         "[fldProcessorContact1], " & _
                         "[fldProcessorContact2], " & _
                         "[fldProcessorActive] " & _
                         "FROM " & _
                         "[Processor] " & _
                         "WHERE [fldProcessorID] = @fldProcessorID" & _
                         " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' A bigint parameter, as in GetDataSet.
                scCommand.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProcessor
                    ' Sorting changes only the order of the rows in the Processor table of the
                    ' dataset, not which rows are loaded.
                    sdaAdaptor.Fill(dsDataSet, "Processor")
                    GetDataSetSort = dsDataSet
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped.
            Throw

        Catch excError As Exception
            ' The ArgumentException for a rejected sort string also arrives here, so callers see
            ' it as the InnerException of an ApplicationException.
            Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

    ''' <summary>
    ''' Gets a <see cref="clsDsProcessor"/> containing records from the table "Processor" which meet the specified criteria.
    ''' </summary>
    ''' <returns>Returns a <see cref="clsDsProcessor"/>.</returns>
    Friend Shared Function GetRecord( _
                                ByVal scConnection As SqlConnection, _
                                ByVal lngfldProcessorID As Long _
                            ) As clsDsProcessor
        ' Runs the same ID query as GetDataSet and returns the same kind of dataset. An unmatched
        ' ID gives an empty Processor table; only the method name in the error text differs.
        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor] " & _
                        "WHERE [fldProcessorID] = @fldProcessorID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' A bigint parameter, so the ID is never part of the SQL text.
                scCommand.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProcessor
                    sdaAdaptor.Fill(dsDataSet, "Processor")
                    GetRecord = dsDataSet
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped.
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbProcessor.GetRecord: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

    ''' <summary>
    ''' Gets a <see cref="clsDsProcessor"/> containing records from the table "Processor" which meet the specified criteria.
    ''' </summary>
    ''' <returns>Returns a <see cref="clsDsProcessor"/>.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsProcessor
        ' Builds an equality filter from the parameters themselves. Each parameter name without
        ' its '@' is taken as the column to compare, and the conditions are joined with AND. For
        ' example, @fldProcessorCode = "P1" and @fldProcessorActive = True produce WHERE
        ' [fldProcessorCode] = @fldProcessorCode AND [fldProcessorActive] = @fldProcessorActive.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrCriteria As New List(Of String)

            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor]"
            ' With no arguments the ParamArray is an empty array. The loop then adds nothing and
            ' no WHERE is written, so the whole table is returned.
            For Each spParam In aspParams
                ' The '@' is required because each name serves twice: as the SQL placeholder and,
                ' once stripped, as the column name. This ApplicationException is thrown before
                ' any SQL runs and is then wrapped again by the outer Catch, so its text ends up
                ' inside the GetRecord error message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so "@fldProcessorCode" becomes
                ' [fldProcessorCode]. The rest of the name must match a Processor column exactly,
                ' or the server rejects the statement as naming an invalid column.
                lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrCriteria.Count > 0 Then
                ' Because the conditions are joined with " AND ", a row must satisfy every
                ' parameter; this method has no way to express OR.
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects join this command's collection. SqlClient refuses
                ' a SqlParameter that already belongs to another command's collection, so each
                ' call needs freshly created parameter objects rather than ones used in an earlier
                ' call.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProcessor
                    ' Every matching row is loaded; there is no limit on the row count.
                    sdaAdaptor.Fill(dsDataSet, "Processor")
                    GetRecord = dsDataSet
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            ' The '@' check failure and any SQL error both arrive here and are wrapped the same
            ' way.
            Throw New ApplicationException("clsDbProcessor.GetRecord: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

    ''' <summary>
    ''' Gets a <see cref="clsDsProcessor"/> containing records from the table "Processor" 
    ''' which meet the like-matching criteria.
    ''' </summary>
    ''' <returns>Returns a <see cref="clsDsProcessor"/>.</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsProcessor
        ' Works like GetRecord, except that a parameter whose Value is a String is compared with
        ' LIKE, so % and _ in the value act as wildcards. Every other value, including DBNull and
        ' Nothing, is compared with '='. For example, @fldProcessorName = "Ab%" matches names
        ' beginning with Ab, while @fldProcessorID = 5L stays an exact match.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrCriteria As New List(Of String)

            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor]"
            ' Each parameter is checked and turned into a condition in the order given, and the
            ' first bad name stops the method.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test looks at the runtime type of Value, not at the parameter's SqlDbType. A
                ' string with no wildcard still goes through LIKE, where it matches only the whole
                ' value.
                If TypeOf spParam.Value Is String Then
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrCriteria.Count > 0 Then
                ' All conditions are again joined with AND, so LIKE and '=' conditions can be
                ' mixed in one query.
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The same rule holds as in GetRecord: the parameter objects become owned by this
                ' command's collection.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProcessor
                    sdaAdaptor.Fill(dsDataSet, "Processor")
                    GetRecordLike = dsDataSet
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            ' The message names GetRecord as the failing method.
            Throw New ApplicationException("clsDbProcessor.GetRecord: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

#End Region

#Region "DataRow"

    ''' <summary>
    ''' Gets the first record as a <see cref="clsDbProcessor.clsDrProcessor"/>.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object or Nothing.</param>
    ''' <returns><para>Returns a populated row of a <see cref="clsDbProcessor.clsDtProcessor"/> or
    ''' Nothing if no record was found.</para></returns>
    Friend Shared Function GetDataRow( _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction) As clsDrProcessor

        ' Preset to Nothing, so a query that returns no rows hands back Nothing instead of a row.
        GetDataRow = Nothing
        ' Loads the whole Processor table with no WHERE and keeps only the first row. Without
        ' ORDER BY, SQL Server does not promise any row order, so when there are several rows the
        ' one returned is arbitrary.
        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor]"
            ' The transaction may be Nothing. When the connection has a pending local transaction,
            ' that transaction must be passed here, because SqlClient will not run a command on
            ' the connection outside it. A non-Nothing transaction also implies an open
            ' connection, and it must be the connection the transaction belongs to.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    ' The typed table exists only for this call and is disposed when the block
                    ' ends. The returned row keeps its link to it through its Table property, and
                    ' every row after the first is discarded.
                    Using dtDataTable As New clsDtProcessor
                        sdaAdaptor.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            ' The cast relies on clsDtProcessor creating its rows as
                            ' clsDrProcessor. If it ever did not, the InvalidCastException would
                            ' come back wrapped in ApplicationException.
                            GetDataRow = CType(dtDataTable.Rows(0), clsDrProcessor)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped.
            Throw

        Catch excError As Exception
            ' A wrapped failure replaces the Nothing preset, so callers never confuse an error
            ' with the case where no row exists.
            Throw New ApplicationException("clsDbProcessor.GetDataRow: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

    ''' <summary>
    ''' Gets a <see cref="clsDbProcessor.clsDrProcessor"/> containing records from the table "Processor" which meet the specified criteria.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object.</param>
    ''' <returns>Returns a <see cref="clsDbProcessor.clsDrProcessor"/>.</returns>
    ''' <param name="stTransaction">A SqlTransaction object or Nothing.</param>
    Friend Shared Function GetDataRow( _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrProcessor

        ' Preset to Nothing, so when no row matches the method returns Nothing.
        GetDataRow = Nothing
        ' Uses the same equality filter as GetRecord, runs it inside the optional transaction and
        ' keeps the first matching row. With no parameters it behaves like the parameterless
        ' GetDataRow and returns an arbitrary first row of the table.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrCriteria As New List(Of String)

            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown before any SQL runs, then wrapped by the outer Catch.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name comes from the parameter name with its '@' trimmed off.
                lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Fresh parameter objects are needed for each call, because they stay attached to
                ' this command's collection.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsDtProcessor
                        sdaAdaptor.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            ' Further matches are ignored; only the first row is returned.
                            GetDataRow = CType(dtDataTable.Rows(0), clsDrProcessor)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataRow: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

    ''' <summary>
    ''' Gets the first matching row of data as a populated <see cref="clsDrProcessor"/>
    ''' and which meets the <see cref="SqlParameter">parameters</see>
    ''' </summary>
    ''' <param name="scConnection">An open <see cref="SqlConnection"/>.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction"/> object or <b>Nothing</b>.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects.</param>
    ''' <returns>Returns a populated DataRow or <b>Nothing</b> if no records were found.</returns>
    ''' <remarks>
    ''' <para>The comparison between a string value and the field is a 'LIKE'-comparison which 
    ''' allows for wildcards.</para>
    ''' </remarks>
    Friend Shared Function GetDataRowLike( _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal ParamArray aspParams() As SqlParameter) As clsDrProcessor

        ' Preset to Nothing for the case where nothing matches.
        GetDataRowLike = Nothing
        ' Combines the LIKE rule of GetRecordLike with the first-row rule of GetDataRow. A pattern
        ' such as "Sm%" can match many rows, and with no ORDER BY the one returned among them is
        ' not defined.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrCriteria As New List(Of String)

            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value produces a LIKE condition; any other value, including DBNull,
                ' produces '='.
                If TypeOf spParam.Value Is String Then
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Parameters attach to this command, so they must not be reused in a later call.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsDtProcessor
                        sdaAdaptor.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            ' Only the first matching row is kept, and the rest are dropped
                            ' together with the table.
                            GetDataRowLike = CType(dtDataTable.Rows(0), clsDrProcessor)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            ' The message names GetDataRow as the failing method.
            Throw New ApplicationException("clsDbProcessor.GetDataRow: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

#End Region

#Region "DataTable"

    ''' <summary>
    ''' Gets a <see cref="clsDbProcessor.clsDrProcessor"/> containing records from the table "Processor" 
    ''' which meet the specified criteria.
    ''' </summary>
    ''' <returns>Returns a <see cref="clsDbProcessor.clsDrProcessor"/>.</returns>
    Friend Shared Function GetDataRow( _
                            ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal lngfldProcessorID As Long) As clsDrProcessor

        ' Preset to Nothing, so an ID with no row returns Nothing.
        GetDataRow = Nothing
        ' Looks up one ID inside the optional transaction. Reading through that transaction lets a
        ' caller see rows it has inserted or changed in it before the commit.
        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor] " & _
                        "WHERE [fldProcessorID] = @fldProcessorID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' A bigint parameter, as in GetDataSet; the transaction does not affect how the ID
                ' is sent.
                scCommand.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsDtProcessor
                        sdaAdaptor.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            ' If several rows carried the same ID, only the first would be
                            ' returned.
                            GetDataRow = CType(dtDataTable.Rows(0), clsDrProcessor)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped.
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataRow: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

    ''' <summary>
    ''' Gets a <see cref="clsDbProcessor.clsDtProcessor"/> containing records from the table "Processor" which meet the specified criteria.
    ''' </summary>
    ''' <returns>Returns a <see cref="clsDbProcessor.clsDtProcessor"/>.</returns>
    ''' <param name="stTransaction">A SqlTransaction object or Nothing.</param>
    Friend Shared Function GetDataTable( _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction) As clsDtProcessor
        ' Returns every Processor row as a typed table. When Fill succeeds on an empty table, the
        ' result is a clsDtProcessor with no rows, never Nothing.
        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor]"
            ' A pending transaction on the connection must be passed as stTransaction, as in
            ' GetDataRow.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    ' The return variable is created just before Fill. If Fill throws, the partly
                    ' filled table is abandoned and the caller receives only the wrapped
                    ' exception.
                    GetDataTable = New clsDtProcessor
                    sdaAdaptor.Fill(GetDataTable)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped.
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

    ''' <summary>
    ''' Gets a <see cref="clsDbProcessor.clsDtProcessor"/> containing records from the table "Processor" 
    ''' which meet the specified criteria and with the specified sort order.
    ''' </summary>
    ''' <param name="strOrderBy">String containing the criterion to be used to sort the results.</param>
    ''' <returns>Returns a <see cref="clsDbProcessor.clsDtProcessor"/>.</returns>
    ''' <param name="stTransaction">A SqlTransaction object or Nothing.</param>
    ''' <remarks>
    ''' <para>WARNING: This function is potentially unsafe as it directly includes the parameter 
    ''' directly into the SQL statement. This could leave the application open to a SQL-Injection 
    ''' attack.</para>
    ''' </remarks>
    Friend Shared Function GetDataTableSort( _
                            ByVal strOrderBy As String, _
                            ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction) As clsDtProcessor
        ' Returns all rows with no filter, ordered by whatever OrderByTerm returns for strOrderBy.
        ' The check below has to run before the text reaches the SQL string, because the sort text
        ' cannot be sent as a parameter.
        Try
            ' Same sort-text rule as GetDataSetSort: column names, each with an optional ASC or
            ' DESC.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort order.")
            End If
            Dim strSQL As String
            ' With no WHERE clause, ORDER BY follows [Processor] directly.
            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor]" & _
                        " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProcessor
                    ' Rows are added to the typed table in the order the server returns them, so
                    ' the sort is preserved.
                    sdaAdaptor.Fill(GetDataTableSort)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            ' A rejected sort string arrives here as the InnerException of the
            ' ApplicationException.
            Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

    ''' <summary>
    ''' Gets a <see cref="clsDbProcessor.clsDtProcessor"/> containing records from the table "Processor" 
    ''' which meet the specified criteria.
    ''' </summary>
    ''' <returns>Returns a <see cref="clsDbProcessor.clsDtProcessor"/>.</returns>
    ''' <param name="stTransaction">A SqlTransaction object or Nothing.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProcessor
        ' Like the ParamArray form of GetRecord, but it runs inside the optional transaction and
        ' returns a typed table instead of a dataset. With no parameters it returns the whole
        ' table.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrCriteria As New List(Of String)

            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown before any SQL runs, then wrapped by the outer Catch.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@fldProcessorState" becomes "[fldProcessorState] =
                ' @fldProcessorState".
                lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Parameter objects stay attached to this command's collection, so each call needs
                ' new ones.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtProcessor
                    ' The result holds every matching row, or no rows if nothing matched.
                    sdaAdaptor.Fill(GetDataTable)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

    ''' <summary>
    ''' Gets a <see cref="clsDbProcessor.clsDtProcessor"/> containing records from the table "Processor" 
    ''' which meet the specified criteria and with the specified sort order.
    ''' </summary>
    ''' <param name="strOrderBy">String containing the criterion to be used to sort the result.</param>
    ''' <returns>Returns a <see cref="clsDbProcessor.clsDtProcessor"/>.</returns>
    ''' <param name="stTransaction">A SqlTransaction object or Nothing.</param>
    ''' <remarks>
    ''' <para>WARNING: This function is potentially unsafe as it directly includes the parameter 
    ''' directly into the SQL statement. This could leave the application open to a SQL-Injection 
    ''' attack.</para>
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProcessor
        ' Combines the equality filter of GetDataTable with a checked ORDER BY. The parameter loop
        ' runs first, so a bad parameter name is reported before a bad sort string. For example,
        ' @fldProcessorActive = True gives WHERE [fldProcessorActive] = @fldProcessorActive,
        ' followed by ORDER BY and OrderByTerm's result.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrCriteria As New List(Of String)

            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column is again the parameter name with its '@' trimmed off.
                lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If
            ' This is the same column-list pattern as in GetDataSetSort. It is tested only after
            ' the WHERE has been built, but still before any SQL runs.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort order.")
            End If
            ' Appended after the WHERE clause, as SQL requires. With no parameters, ORDER BY
            ' directly follows [Processor].
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects join this command's collection, so they must be
                ' new for each call.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProcessor
                    ' Rows arrive in the sorted order and are kept in it.
                    sdaAdaptor.Fill(GetDataTableSort)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            ' Both parameter-name and sort-text failures come back as the InnerException of this
            ' ApplicationException.
            Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function

    ''' <summary>
    ''' Gets a <see cref="clsDbProcessor.clsDtProcessor"/> containing records from the table "Processor" 
    ''' which meet the like-matching criteria.
    ''' </summary>
    ''' <returns>Returns a <see cref="clsDbProcessor.clsDtProcessor"/>.</returns>
    ''' <param name="stTransaction">A SqlTransaction object or Nothing.</param>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProcessor
        ' Returns every row that matches GetRecordLike's mix of LIKE and equality conditions, as a
        ' typed table read inside the optional transaction. Unlike GetDataRowLike, all matches are
        ' kept.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrCriteria As New List(Of String)

            strSQL = "SELECT " & _
                        "[fldProcessorID], " & _
                        "[fldProcessorCode], " & _
                        "[fldProcessorName], " & _
                        "[fldProcessorAddress], " & _
                        "[fldProcessorCity], " & _
                        "[fldProcessorState], " & _
                        "[fldProcessorPostcode], " & _
                        "[fldProcessorTel], " & _
                        "[fldProcessorFax], " & _
                        "[fldProcessorEmail], " & _
                        "[fldProcessorWeb], " & _
                        "[fldProcessorABN], " & _
                        "[fldProcessorContact1], " & _
                        "[fldProcessorContact2], " & _
                        "[fldProcessorActive] " & _
                        "FROM " & _
                        "[Processor]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value gets LIKE, so a numeric or boolean filter stays an exact
                ' match.
                If TypeOf spParam.Value Is String Then
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrCriteria.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every pattern and value.
                strSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' As elsewhere, each call needs freshly created parameter objects.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtProcessor
                    ' A pattern that matches nothing gives an empty table rather than Nothing.
                    sdaAdaptor.Fill(GetDataTableLike)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            ' The message names GetDataTable as the failing method, with the original error kept
            ' as InnerException.
            Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & excError.Message, excError)

        End Try
    End Function


#End Region

#End Region

End Class
