' Reads rows of the GoodsDespatched table, always selecting the same seven columns, and returns
' them as a filled clsDsGoodsDespatched dataset, a clsDtGoodsDespatched table or a single
' clsDrGoodsDespatched row. The dataset-returning functions run on a bare connection, while the
' table and row functions also take a SqlTransaction so their reads join work already in progress
' on that connection. Filters come either from a single Int64 matched against fldGoodsDespatchedID
' or from a ParamArray of SqlParameters, where each parameter name minus its '@' becomes a column
' name and the conditions are joined with AND. The Like variants compare String values with LIKE
' instead of '=', and the Sort variants append ORDER BY with whatever OrderByTerm returns for
' strOrderBy. No state is shared between calls: each one builds its own command and adapter, and
' every failure other than ThreadAbortException comes back wrapped in an ApplicationException.
Partial Friend NotInheritable Class clsDbGoodsDespatched

    ''' <summary>
    ''' Builds a filtered SELECT from aspParams and fills a new typed dataset on scConnection alone,
    ''' with no transaction. A parameter whose Value is a String is matched with LIKE, so its
    ''' wildcards ('%', '_') take effect. Any other value, including Nothing or DBNull, is matched
    ''' with '='. Passing no parameters returns every row of the table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsDespatched

        Try

            Dim strSQL As String
            Dim sparam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            ' The Fill calls below match result columns to the typed table's columns by name, so
            ' these seven names must stay in step with the typed dataset's GoodsDespatched table.
            strSQL = "SELECT " _
            & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
             & " FROM [GoodsDespatched]"

            ' Create WHERE clause and append to strSQL

            For Each sparam In aspParams
                ' This check runs inside the Try, so a bad name does not reach the caller
                ' directly: the ApplicationException is caught by the general handler and comes
                ' back wrapped in a second ApplicationException, with the table prefix added to
                ' its message.
                If Not sparam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                End If
                ' The choice of operator depends only on the runtime type of Value. For example, a
                ' Value of "ABC%" gives a LIKE test that matches any value starting with ABC,
                ' while an Int64 5 gives an exact '=' test.
                If TypeOf sparam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@fldOperatorCode" yields
                    ' "[fldOperatorCode] LIKE @fldOperatorCode". The column name therefore has to
                    ' equal the parameter name without its '@'.
                    strWhere.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sparam.ParameterName)
                Else
                    strWhere.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sparam.ParameterName)
                End If
            Next
            ' With two parameters, @fldOperatorCode and @fldGoodsDespatchedProcessed, the text
            ' becomes "... WHERE [fldOperatorCode] LIKE @fldOperatorCode AND
            ' [fldGoodsDespatchedProcessed] = @fldGoodsDespatchedProcessed". With none, no WHERE
            ' is added.
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Creat command with CommandText=strSQL and connection=scConnection

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                ' The timeout is in seconds. A query still running after 30 seconds raises a
                ' SqlException, which reaches the caller wrapped by the general handler.
                scmdToExecute.CommandTimeout = 30

                ' Copy parameters from aspParams
                scmdToExecute.Parameters.AddRange(aspParams)

                ' Creat adapter and fill dataset

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    ' The function name serves as the return variable. If Fill throws, control
                    ' goes to the Catch blocks, so a partly filled dataset is never returned.
                    GetDataSetLike = New clsDsGoodsDespatched
                    ' Naming the source table "GoodsDespatched" directs the rows into the typed
                    ' dataset's table of that name. Fill opens scConnection itself if it is closed
                    ' and closes it again afterwards, but leaves an already open connection open.
                    sdaAdapter.Fill(GetDataSetLike, "GoodsDespatched")

                End Using

            End Using


        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            ' ThreadAbortException is caught by the earlier handler and rethrown unchanged.
            ' Because VB takes the first matching Catch, that handler must stay above this one, or
            ' the abort would be wrapped here. Every other error keeps the original exception as
            ' InnerException.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Works like GetDataSetLike, but the rows come back ordered by the text that OrderByTerm makes
    ''' from strOrderBy. That text goes into the SQL itself rather than into a parameter, and an
    ''' empty aspParams still returns the whole table, sorted.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsDespatched

        Try

            Dim strSQL As String
            Dim sparam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            strSQL = "SELECT " _
             & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
                 & " FROM [GoodsDespatched]"

            ' Create WHERE clause and append to strSQL

            For Each sparam In aspParams
                If Not sparam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                End If
                ' Same per-parameter rule as GetDataSetLike: String values use LIKE, and every
                ' other value uses '='.
                If TypeOf sparam.Value Is String Then
                    strWhere.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sparam.ParameterName)
                Else
                    strWhere.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sparam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                ' The WHERE clause has to be appended before ORDER BY, because SQL requires that
                ' order of clauses; the sort term is added only once the loop has finished.
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' strOrderBy is appended exactly as given and must be a valid ORDER BY list, for
            ' example "[fldGoodsDespatchedDate] DESC, [fldGoodsDespatchedOrderNo]".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Creat command with CommandText=strSQL and connection=scConnection

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                ' The 30-second limit covers the whole query, sorting included, so a large
                ' unfiltered sorted read can hit it before a filtered one does.
                scmdToExecute.CommandTimeout = 30

                ' Copy parameters from aspParams
                scmdToExecute.Parameters.AddRange(aspParams)

                ' Creat adapter and fill dataset

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    GetDataSetLikeSort = New clsDsGoodsDespatched
                    sdaAdapter.Fill(GetDataSetLikeSort, "GoodsDespatched")

                End Using

            End Using


        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Fills a new typed dataset with the rows whose fldGoodsDespatchedID equals the given value.
    ''' If no row matches, the GoodsDespatched table in the dataset is simply empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldGoodsDespatchedID As Int64) As clsDsGoodsDespatched

        Try

            Dim strSQL As String

            strSQL = "SELECT " _
             & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
             & " FROM [GoodsDespatched]" _
             & " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"


            ' Creat command with CommandText=strSQL and connection=scConnection

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdToExecute.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 argument, giving a bigint
                ' parameter. Its name must equal the @fldGoodsDespatchedID placeholder in strSQL.
                scmdToExecute.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

                ' Creat adapter and fill dataset

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    GetDataSet = New clsDsGoodsDespatched
                    sdaAdapter.Fill(GetDataSet, "GoodsDespatched")

                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Same ID lookup as GetDataSet, with an ORDER BY taken from OrderByTerm(strOrderBy). Because
    ''' the filter is on a single ID value, the sort only affects order when several rows share that
    ''' ID.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldGoodsDespatchedID As Int64) As clsDsGoodsDespatched

        Try

            Dim strSQL As String

            ' OrderByTerm is evaluated while the string is being built, before the Try reaches any
            ' database call, so anything it throws is wrapped by the general handler like a query
            ' error.
            strSQL = "SELECT " _
             & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
             & " FROM [GoodsDespatched]" _
             & " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID" _
             & " ORDER BY " & OrderByTerm(strOrderBy)


            ' Creat command with CommandText=strSQL and connection=scConnection

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdToExecute.CommandTimeout = 30
                scmdToExecute.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

                ' Creat adapter and fill dataset

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    GetDataSetSort = New clsDsGoodsDespatched
                    sdaAdapter.Fill(GetDataSetSort, "GoodsDespatched")

                End Using

            End Using

        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbGoodsDespatched.GetDataSet: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(scConnection, lngfldGoodsDespatchedID) and returns the
    ''' same kind of dataset; only the method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldGoodsDespatchedID As Int64) As clsDsGoodsDespatched

        Try

            Dim strSQL As String

            strSQL = "SELECT " _
             & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
             & " FROM [GoodsDespatched]" _
             & " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"


            ' Creat command with CommandText=strSQL and connection=scConnection

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdToExecute.CommandTimeout = 30
                ' The Int64 value is bound as a parameter, so it never becomes part of the SQL
                ' text.
                scmdToExecute.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

                ' Creat adapter and fill dataset

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    GetRecord = New clsDsGoodsDespatched
                    sdaAdapter.Fill(GetRecord, "GoodsDespatched")

                End Using

            End Using


        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbGoodsDespatched.GetRecord: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Unlike GetRecordLike, every parameter here is compared with '=', including String values.
    ''' For example, "ABC%" matches only the literal text ABC%, not values that start with ABC.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsDespatched

        Try

            Dim strSQL As String
            Dim sparam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            strSQL = "SELECT " _
             & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
                 & " FROM [GoodsDespatched]"

            ' Create WHERE clause and append to strSQL

            For Each sparam In aspParams
                If Not sparam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                End If
                ' "@fldGoodsDespatchedOrderNo" becomes "[fldGoodsDespatchedOrderNo] =
                ' @fldGoodsDespatchedOrderNo". A Nothing or DBNull Value produces "= NULL", which
                ' does not match rows holding NULL.
                strWhere.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sparam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Creat command with CommandText=strSQL and connection=scConnection

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdToExecute.CommandTimeout = 30

                ' Copy parameters from aspParams
                scmdToExecute.Parameters.AddRange(aspParams)

                ' Creat adapter and fill dataset

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    GetRecord = New clsDsGoodsDespatched
                    ' As in the other dataset functions, the rows land in the dataset's
                    ' GoodsDespatched table, and the connection is opened and closed by Fill if it
                    ' was closed on entry.
                    sdaAdapter.Fill(GetRecord, "GoodsDespatched")

                End Using

            End Using


        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbGoodsDespatched.GetRecord: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Builds the same LIKE-or-'=' filter as GetDataSetLike and fills the same typed dataset; only
    ''' the method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsDespatched

        Try

            Dim strSQL As String
            Dim sparam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            strSQL = "SELECT " _
             & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
                 & " FROM [GoodsDespatched]"

            ' Create WHERE clause and append to strSQL

            For Each sparam In aspParams
                If Not sparam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                End If
                ' String values get LIKE, so callers must escape literal '%', '_' or '[' in the
                ' value if they want an exact match.
                If TypeOf sparam.Value Is String Then
                    strWhere.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sparam.ParameterName)
                Else
                    strWhere.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sparam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Creat command with CommandText=strSQL and connection=scConnection

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdToExecute.CommandTimeout = 30

                ' Copy parameters from aspParams
                scmdToExecute.Parameters.AddRange(aspParams)

                ' Creat adapter and fill dataset

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    GetRecordLike = New clsDsGoodsDespatched
                    sdaAdapter.Fill(GetRecordLike, "GoodsDespatched")

                End Using

            End Using


        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbGoodsDespatched.GetRecord: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Reads the whole table inside stTransaction and returns only its first row, or Nothing when
    ''' the table is empty. No ORDER BY is sent, so which row comes first depends on the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbGoodsDespatched.clsDrGoodsDespatched

        ' This default is what callers receive when the query returns no rows, since the
        ' assignment further down runs only when Rows.Count > 0.
        GetDataRow = Nothing

        Try

            Dim strSQL As String

            strSQL = "SELECT " _
             & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
             & " FROM [GoodsDespatched]"


            ' Creat command with CommandText=strSQL and transaction = stTransaction

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Passing stTransaction to the command lets the read run on a connection that has
                ' an open local transaction, which SqlClient requires for commands on such a
                ' connection.
                scmdToExecute.CommandTimeout = 30

                ' Creat adapter

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    ' Fill datatable

                    Using dtResults As New clsDbGoodsDespatched.clsDtGoodsDespatched

                        ' With no table name given, Fill loads straight into the typed table. The
                        ' connection must already be open, because it carries stTransaction.
                        sdaAdapter.Fill(dtResults)

                        ' Extra matching rows are read but ignored; only Rows(0) is handed back.
                        If dtResults.Rows.Count > 0 Then
                            ' DirectCast works because the typed table creates
                            ' clsDrGoodsDespatched rows, so no conversion is done.
                            GetDataRow = DirectCast(dtResults.Rows(0), clsDbGoodsDespatched.clsDrGoodsDespatched)
                        End If

                    End Using
                End Using

            End Using


        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbGoodsDespatched.GetDataRow: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Transactional single-row lookup with an exact '=' for every parameter, String values
    ''' included. With no parameters it behaves like the two-argument GetDataRow and returns the
    ''' table's first row.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGoodsDespatched.clsDrGoodsDespatched

        GetDataRow = Nothing

        Try

            Dim strSQL As String
            Dim sparam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)


            strSQL = "SELECT " _
             & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
                 & " FROM [GoodsDespatched]"

            ' Create WHERE clause and append to strSQL

            For Each sparam In aspParams
                If Not sparam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                End If
                ' Each name such as "@fldGoodsDespatchedID" maps to "[fldGoodsDespatchedID] =
                ' @fldGoodsDespatchedID", and all the conditions are joined with AND below.
                strWhere.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sparam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Creat command with CommandText=strSQL and transaction = stTransaction

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdToExecute.CommandTimeout = 30
                ' The parameter objects themselves are added to this command, and their names have
                ' to match the placeholders the loop wrote into strSQL.
                scmdToExecute.Parameters.AddRange(aspParams)

                ' Creat adapter

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    ' Fill datatable

                    Using dtResults As New clsDbGoodsDespatched.clsDtGoodsDespatched

                        sdaAdapter.Fill(dtResults)

                        If dtResults.Rows.Count > 0 Then
                            ' If several rows match, only the first one returned by the server is
                            ' used.
                            GetDataRow = DirectCast(dtResults.Rows(0), clsDbGoodsDespatched.clsDrGoodsDespatched)
                        End If

                    End Using
                End Using

            End Using


        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbGoodsDespatched.GetDataRow: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Transactional single-row lookup that uses LIKE for String values and '=' for everything
    ''' else. It returns Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGoodsDespatched.clsDrGoodsDespatched

        GetDataRowLike = Nothing

        Try

            Dim strSQL As String
            Dim sparam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            strSQL = "SELECT " _
             & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
                 & " FROM [GoodsDespatched]"

            ' Create WHERE clause and append to strSQL

            For Each sparam In aspParams
                If Not sparam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                End If
                ' For example, passing @fldGoodsDespatchedCustomerName with "%Steel%" returns the
                ' first row whose name contains Steel anywhere, while an Int64
                ' @fldGoodsDespatchedID still matches exactly.
                If TypeOf sparam.Value Is String Then
                    strWhere.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sparam.ParameterName)
                Else
                    strWhere.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sparam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Creat command with CommandText=strSQL and transaction = stTransaction

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdToExecute.CommandTimeout = 30
                ' The Value of each parameter is sent as is; the LIKE pattern is not altered or
                ' escaped here.
                scmdToExecute.Parameters.AddRange(aspParams)

                ' Creat adapter

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    ' Fill datatable

                    Using dtResults As New clsDbGoodsDespatched.clsDtGoodsDespatched

                        sdaAdapter.Fill(dtResults)

                        If dtResults.Rows.Count > 0 Then
                            ' Rows beyond the first are ignored, so a broad pattern can silently
                            ' return any one of many matching rows.
                            GetDataRowLike = DirectCast(dtResults.Rows(0), clsDbGoodsDespatched.clsDrGoodsDespatched)
                        End If

                    End Using
                End Using

            End Using


        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbGoodsDespatched.GetDataRow: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Looks up one row by fldGoodsDespatchedID inside stTransaction, so the read sees changes that
    ''' transaction has already made on the same connection.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldGoodsDespatchedID As Int64) As clsDbGoodsDespatched.clsDrGoodsDespatched

        GetDataRow = Nothing

        Try

            Dim strSQL As String

            strSQL = "SELECT " _
              & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
                & " FROM [GoodsDespatched]" _
                & " WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"


            ' Creat command with CommandText=strSQL and transaction = stTransaction

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdToExecute.CommandTimeout = 30
                ' The bigint parameter inferred from the Int64 argument fills the single
                ' @fldGoodsDespatchedID placeholder in the WHERE clause.
                scmdToExecute.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

                ' Creat adapter

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    ' Fill datatable

                    Using dtResults As New clsDbGoodsDespatched.clsDtGoodsDespatched

                        sdaAdapter.Fill(dtResults)

                        If dtResults.Rows.Count > 0 Then
                            ' This is reached only when at least one row came back. Otherwise the
                            ' Nothing set at the top of the function is returned.
                            GetDataRow = DirectCast(dtResults.Rows(0), clsDbGoodsDespatched.clsDrGoodsDespatched)
                        End If

                    End Using
                End Using

            End Using


        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbGoodsDespatched.GetDataRow: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Returns every row of the table as a new typed table, read inside stTransaction and in no
    ''' particular order. An empty table means no rows were found, not an error.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbGoodsDespatched.clsDtGoodsDespatched

        Try

            Dim strSQL As String

            strSQL = "SELECT " _
              & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
                & " FROM [GoodsDespatched]"

            ' Creat command with CommandText=strSQL and transaction = stTransaction

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdToExecute.CommandTimeout = 30

                ' Creat adapter

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    ' Fill datatable

                    GetDataTable = New clsDbGoodsDespatched.clsDtGoodsDespatched

                    ' The returned table is created before Fill runs. If Fill throws, the handlers
                    ' rethrow, so the caller never receives a half-filled table.
                    sdaAdapter.Fill(GetDataTable)

                End Using
            End Using


        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Like the two-argument GetDataTable but ordered by the OrderByTerm text; strOrderBy comes
    ''' first in the argument list, matching the other Sort functions.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbGoodsDespatched.clsDtGoodsDespatched

        Try

            Dim strSQL As String

            ' There is no WHERE here, so ORDER BY follows FROM directly.
            strSQL = "SELECT " _
               & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
                 & " FROM [GoodsDespatched]" _
                 & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Creat command with CommandText=strSQL and transaction = stTransaction

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' The timeout applies to the whole sorted read of the table.
                scmdToExecute.CommandTimeout = 30

                ' Creat adapter

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    ' Fill datatable

                    GetDataTableSort = New clsDbGoodsDespatched.clsDtGoodsDespatched

                    sdaAdapter.Fill(GetDataTableSort)

                End Using
            End Using


        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter by '=' inside stTransaction; with no parameters,
    ''' the result is the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGoodsDespatched.clsDtGoodsDespatched

        Try

            Dim strSQL As String
            Dim sparam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)


            strSQL = "SELECT " _
             & " [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed]" _
                 & " FROM [GoodsDespatched]"

            ' Create WHERE clause and append to strSQL

            For Each sparam In aspParams
                ' A name without a leading '@' aborts the call before any SQL runs, and the
                ' resulting ApplicationException is wrapped again by the general handler.
                If Not sparam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparam.ParameterName)
                End If
                ' String values get '=' here as well, so wildcard characters in a value are
                ' compared literally.
                strWhere.Add("[" & sparam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sparam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Creat command with CommandText=strSQL and transaction = stTransaction

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdToExecute.CommandTimeout = 30
                scmdToExecute.Parameters.AddRange(aspParams)

                ' Creat adapter

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdToExecute)

                    ' Fill datatable

                    GetDataTable = New clsDbGoodsDespatched.clsDtGoodsDespatched

                    ' Fill adds the matching rows to the new typed table; zero matches leaves it
                    ' empty rather than returning Nothing.
                    sdaAdapter.Fill(GetDataTable)

                End Using
            End Using


        Catch excError As System.Threading.ThreadAbortException

            'Do Nothing - Probably the report being aborted.

            Throw

        Catch excError As Exception

            ' As everywhere in this class, the wrapped exception keeps the original as
            ' InnerException, with the table name in the outer message.
            Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & excError.Message, excError)

        End Try

    End Function

End Class
