' Reads rows of the Vouchers table into the typed clsDtVouchers table or clsDsVouchers data set,
' always selecting the same sixteen columns. Every method builds a SELECT string, may add a WHERE
' clause and an ORDER BY term from OrderByTerm, and runs it through a SqlCommand and a
' SqlDataAdapter that fill a table named "Vouchers". The Get methods return a new object and run
' on the caller's connection and transaction, so they see changes that transaction has made but
' not yet committed. The Fill and FillSort subs load into a DataSet the caller supplies, over a
' connection they open and close themselves from modGlobals.Connection.PcsConnectionString.
' Parameter-array overloads turn each SqlParameter name into a column test, and every method wraps
' failures other than a thread abort in ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbVouchers

    ''' <summary>
    ''' Return a strongly typed DataTable.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intID As Integer) As clsDtVouchers
        ' Loads the row or rows with the given ID.
        Try
            ' The sort text is not sent as a parameter. strOrderBy goes through OrderByTerm, and
            ' the result is joined into the SQL after the WHERE clause. Whatever OrderByTerm
            ' returns must therefore be an ordering the server accepts for this SELECT, or the
            ' statement fails and the catch below wraps the SqlException. Only rows sharing one ID
            ' come back, so the sort matters only when several rows have that ID.
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers] " & _
                "WHERE [ID] = @ID" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' The command runs on the caller's connection inside stTransaction. SqlClient refuses
            ' a command on a connection with an open local transaction unless the command's
            ' Transaction is set, and that transaction must belong to scConnection. Nothing is
            ' accepted when no transaction is open.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                '30 seconds command timeout
                cmdCommand.CommandTimeout = 30

                ' AddWithValue infers SqlDbType.Int from the Integer argument, so @ID is sent as
                ' an int. An ID with no row is not an error: the method returns an empty table.
                cmdCommand.Parameters.AddWithValue("@ID", intID)

                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    ' Create and Fill the DataTable 
                    Dim dtTable As New clsDtVouchers
                    ' If scConnection is closed, Fill opens it for the query and closes it again
                    ' afterwards. Result columns are matched to the typed table's columns by name,
                    ' so a column renamed in the SELECT would be added as an extra column rather
                    ' than filling the typed one.
                    sdaAdapter.Fill(dtTable)
                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command first. The table stays usable afterwards because the adapter has
                    ' already copied the rows into it.
                    Return dtTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as is, not wrapped, so code watching for
            ' ThreadAbortException still sees that type. Every other failure falls through to the
            ' next catch.
            Throw
        Catch ex As Exception
            ' Other failures, such as a mismatched transaction, a timeout or a rejected sort term,
            ' become an ApplicationException. Its message repeats the original text and its
            ' InnerException keeps the original, so callers must look at InnerException to find a
            ' SqlException.
            Throw New System.ApplicationException("clsDbVouchers.GetDataTable: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsVouchers.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsVouchers
        ' With no WHERE and no ORDER BY, this reads every row of Vouchers, in whatever order the
        ' server returns, into a new clsDsVouchers through the caller's connection and
        ' transaction.
        Try
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers]"

            ' The same transaction rule applies as in the ID lookup: when scConnection has an open
            ' transaction, stTransaction must be that transaction.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                '30 seconds command timeout
                cmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    ' Create and Fill the DataSet 
                    Dim dsTable As New clsDsVouchers()
                    ' The name "Vouchers" picks the table inside the data set that receives the
                    ' rows. If the data set had no table of that name, the adapter would create
                    ' one from the result's schema rather than fail.
                    sdaAdapter.Fill(dsTable, "Vouchers")
                    ' An empty Vouchers table still yields a data set object, holding no Vouchers
                    ' rows; the result is never Nothing.
                    Return dsTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped the same way as in the other readers, keeping the original exception as
            ' InnerException.
            Throw New System.ApplicationException("clsDbVouchers.GetDataSet: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsVouchers.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsVouchers
        ' Same as the unfiltered load, but strOrderBy is appended exactly as passed.
        Try
            ' This is the full table with a sort. The only difference from the unfiltered
            ' GetDataSet is the ORDER BY after FROM, built by OrderByTerm from strOrderBy.
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' Runs on the caller's connection and transaction, like the unsorted version. A sort
            ' term the server cannot resolve fails when the command executes, not while the string
            ' is built.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                '30 seconds command timeout
                cmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    ' Create and Fill the DataSet 
                    Dim dsTable As New clsDsVouchers()
                    ' Rows arrive in ORDER BY order and are added to the table in that sequence.
                    ' Walking the Rows collection therefore follows the sort, as long as nothing
                    ' re-sorts the table.
                    sdaAdapter.Fill(dsTable, "Vouchers")
                    Return dsTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbVouchers.GetDataSet: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsVouchers.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsVouchers
        ' Each SqlParameter in aspParams becomes an equality test on the column named after it,
        ' and the tests are joined with AND, so a row must match every value given. With no
        ' parameters nothing is added and the whole table comes back. Passing Nothing for the
        ' array makes the loop throw a NullReferenceException, which the catch wraps.
        Try
            ' Create the SQL statement and initial WHERE clause
            Dim asWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers]"

            ' Populate the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' The parameter name serves both as the column name and as the SQL placeholder, so
                ' it must begin with '@'. A name without it stops the method before any query
                ' runs. Because this throw sits inside the Try, the outer catch wraps it in a
                ' second ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips every '@' from both ends of the name and brackets what is left
                    ' as the column. Example: '@SaleID' gives '[SaleID] = @SaleID'. Under the
                    ' usual ANSI_NULLS setting, a parameter whose Value is DBNull matches no row,
                    ' because '= NULL' is never true.
                    asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next
            ' Example: parameters '@Used' and '@Inactive' give ' WHERE [Used] = @Used AND
            ' [Inactive] = @Inactive'. An empty list leaves the statement with no WHERE clause.
            If asWhereClause.Count > 0 _
                Then strSQL &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")

            ' Define a new SqlCommand, assign parameters
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Uses the same 30-second limit as the other readers. A query running longer
                ' raises a SqlException that reaches the caller wrapped in ApplicationException.
                cmdCommand.CommandTimeout = 30
                ' The same objects that named the columns now supply the values, so each
                ' placeholder in the WHERE clause has a matching parameter. A SqlParameter still
                ' held by another command's collection makes AddRange throw.
                cmdCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    ' Create and Fill the DataSet 
                    Dim dsDataSet As New clsDsVouchers
                    ' Rows matching every test go into the data set's "Vouchers" table. No match
                    ' gives a data set with no rows in that table, not an error.
                    sdaAdapter.Fill(dsDataSet, "Vouchers")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbVouchers.GetDataSet: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsVouchers.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsVouchers
        ' Combines the equality filter of the parameter overload of GetDataSet with the
        ' OrderByTerm sort used by GetDataSetSort, on the caller's connection and transaction.
        Try
            ' Create the SQL statement and initial WHERE clause
            Dim asWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers]"

            ' Populate the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' Checked before anything is appended, so one bad name among several parameters
                ' aborts the whole call and no query reaches the server.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                Else
                    ' Example: '@IssuedBy' yields '[IssuedBy] = @IssuedBy'. The column comes only
                    ' from the parameter name, so a name that is not a Vouchers column is caught
                    ' only by the server when the query runs.
                    asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next
            ' Example: parameter '@Exported' gives ' WHERE [Exported] = @Exported', and the ORDER
            ' BY term is added after it. With no parameters, the ORDER BY follows FROM directly.
            If asWhereClause.Count > 0 _
                Then strSQL &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")
            ' ORDER BY has to follow WHERE in the statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Define a new SqlCommand, assign parameters
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                ' Parameters are attached after the SQL text is final. Their values are sent
                ' separately and never become part of the statement text.
                cmdCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    ' Create and Fill the DataSet 
                    Dim dsDataSet As New clsDsVouchers
                    sdaAdapter.Fill(dsDataSet, "Vouchers")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbVouchers.GetDataSet: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsVouchers using a LIKE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsVouchers
        ' Works like the parameter overload of GetDataSet, except that a parameter holding a
        ' String is compared with LIKE instead of '='. Wildcards such as '%' are not added here,
        ' so the caller puts them in the value. A string without wildcards matches much as
        ' equality would.
        Try
            ' Create the SQL statement and initial WHERE clause
            Dim asWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers]"

            ' Populate the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                Else
                    ' The choice rests on the runtime type of Value, not on the parameter's
                    ' SqlDbType. Any String, even an empty one, gives LIKE; a number, a date, a
                    ' Boolean, DBNull or Nothing gives '='. Example: '@Number' holding 'V1%' and
                    ' '@Inactive' holding False give '[Number] LIKE @Number AND [Inactive] =
                    ' @Inactive'.
                    If TypeOf spParam.Value Is String Then
                        asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                            spParam.ParameterName)
                    Else
                        asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                            spParam.ParameterName)
                    End If
                End If
            Next
            ' As in the other filters, the tests are joined with AND, so a row must pass every
            ' LIKE and every equality test. No parameters means the whole table.
            If asWhereClause.Count > 0 _
                Then strSQL &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")

            ' Define a new SqlCommand, assign parameters
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    ' Create and Fill the DataSet 
                    Dim dsDataSet As New clsDsVouchers
                    sdaAdapter.Fill(dsDataSet, "Vouchers")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbVouchers.GetDataSet: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsVouchers using a LIKE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsVouchers
        ' Applies the LIKE and '=' filter of GetDataSetLike, followed by the OrderByTerm sort, on
        ' the caller's connection and transaction.
        Try
            ' Create the SQL statement and initial WHERE clause
            Dim asWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers]"

            ' Populate the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                Else
                    ' Only the value's type is checked, so a parameter set up with a string
                    ' SqlDbType but no value assigned still gets '=' here.
                    If TypeOf spParam.Value Is String Then
                        asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                            spParam.ParameterName)
                    Else
                        asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                            spParam.ParameterName)
                    End If
                End If
            Next
            ' Example: '@Notes' holding '%repair%' yields '... WHERE [Notes] LIKE @Notes ORDER BY
            ' ' followed by OrderByTerm's result for strOrderBy.
            If asWhereClause.Count > 0 _
                Then strSQL &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")
            ' Appended after WHERE.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Define a new SqlCommand, assign parameters
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    ' Create and Fill the DataSet 
                    Dim dsDataSet As New clsDsVouchers
                    sdaAdapter.Fill(dsDataSet, "Vouchers")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbVouchers.GetDataSet: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsVouchers for a single record.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intID As Integer) As clsDsVouchers
        ' Loads the rows whose ID equals intID into a new data set, unsorted. The statement is the
        ' one GetDataTableSort uses minus the ORDER BY, but the result here is a data set rather
        ' than a bare table.
        Try
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers] " & _
                "WHERE [ID] = @ID"

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                '30 seconds command timeout
                cmdCommand.CommandTimeout = 30

                cmdCommand.Parameters.AddWithValue("@ID", intID)

                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    ' Create and Fill the DataSet 
                    Dim dsDataSet As New clsDsVouchers
                    ' If no row has that ID, the returned data set has an empty Vouchers table, so
                    ' callers test the row count rather than checking for Nothing.
                    sdaAdapter.Fill(dsDataSet, "Vouchers")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbVouchers.GetDataSet: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsVouchers for a single record.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intID As Integer) As clsDsVouchers
        ' Runs the same ID query as the ID overload of GetDataSet; only the prefix of the wrapped
        ' error message differs. The statement has no TOP clause, so every row with that ID is
        ' returned, and no match gives an empty table.
        Try
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers] " & _
                "WHERE [ID] = @ID"

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                '30 seconds command timeout
                cmdCommand.CommandTimeout = 30

                cmdCommand.Parameters.AddWithValue("@ID", intID)

                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    ' Create and Fill the DataSet 
                    Dim dsDataSet As New clsDsVouchers
                    sdaAdapter.Fill(dsDataSet, "Vouchers")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbVouchers.GetRecord: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsVouchers for a single record.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsVouchers
        ' Builds the filter the same way as the parameter overload of GetDataSet, with tests
        ' joined by AND. Nothing limits the result to one row, so all rows passing every test come
        ' back.
        Try
            ' Create the SQL statement and initial WHERE clause
            Dim asWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers]"

            ' Populate the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                Else
                    asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next
            If asWhereClause.Count > 0 _
                Then strSQL &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")

            ' Define a new SqlCommand, assign parameters
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    ' Create and Fill the DataSet 
                    Dim dsDataSet As New clsDsVouchers
                    sdaAdapter.Fill(dsDataSet, "Vouchers")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbVouchers.GetRecord: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return a clsDsVouchers for a single record.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsVouchers
        ' Builds the statement the same way as GetDataSetLike, testing String values with LIKE and
        ' others with '='. As with GetRecord, any number of matching rows can be returned, and a
        ' failure is reported with the GetRecord prefix.
        Try
            ' Create the SQL statement and initial WHERE clause
            Dim asWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers]"

            ' Populate the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                Else
                    ' Example: a single '@IssuedTo' parameter holding 'A%' gives ' WHERE
                    ' [IssuedTo] LIKE @IssuedTo', which can match many rows.
                    If TypeOf spParam.Value Is String Then
                        asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                            spParam.ParameterName)
                    Else
                        asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                            spParam.ParameterName)
                    End If
                End If
            Next
            If asWhereClause.Count > 0 _
                Then strSQL &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")

            ' Define a new SqlCommand, assign parameters
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)

                ' Define the SqlDataAdapter
                Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                    ' Create and Fill the DataSet 
                    Dim dsDataSet As New clsDsVouchers
                    sdaAdapter.Fill(dsDataSet, "Vouchers")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbVouchers.GetRecord: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fill a clsDsVouchers.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Loads into a DataSet the caller already owns instead of returning a new one. It runs on
        ' a connection it opens itself with no transaction, so it cannot take part in a
        ' transaction the caller has open. Rows go into the set's "Vouchers" table, and rows
        ' already there stay. If that table has a primary key, an incoming row whose key matches
        ' an existing row refreshes it instead of adding a duplicate.
        Try
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers]"

            ' Create a new connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened explicitly before the command runs; if Open fails, the SqlException is
                ' wrapped like any query error. A Nothing dsDataSet makes the adapter's Fill
                ' throw, and that error also arrives wrapped.
                scConnection.Open()

                ' Define a new SqlCommand
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    '30 seconds command timeout
                    cmdCommand.CommandTimeout = 30

                    ' Define the SqlDataAdapter
                    Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                        ' Fill the DataSet 
                        sdaAdapter.Fill(dsDataSet, "Vouchers")
                    End Using
                End Using

                ' Closes the connection on the normal path. When Fill throws, disposal at End
                ' Using closes it instead, so the connection is not left open.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A failure can leave dsDataSet holding whatever rows the adapter loaded before the
            ' error, since nothing here removes them.
            Throw New System.ApplicationException("clsDbVouchers.Fill: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a clsDsVouchers.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' Own connection, no caller transaction, and strOrderBy appended exactly as passed.
        Try
            ' Same as Fill plus the OrderByTerm sort. The order only shapes the sequence in which
            ' new rows are appended to the caller's table; rows already there keep their
            ' positions.
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a new connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Like Fill, the query runs on a fresh connection from
                ' modGlobals.Connection.PcsConnectionString, outside any caller transaction.
                scConnection.Open()

                ' Define a new SqlCommand
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    '30 seconds command timeout
                    cmdCommand.CommandTimeout = 30

                    ' Define the SqlDataAdapter
                    Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                        ' Fill the DataSet 
                        sdaAdapter.Fill(dsDataSet, "Vouchers")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbVouchers.Fill: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a clsDsVouchers.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Loads rows filtered by the parameters into the caller's DataSet over its own connection.
        ' Names become equality tests joined by AND, and with no parameters the whole table is
        ' loaded.
        Try
            ' Create the SQL statement and initial WHERE clause
            Dim asWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers]"

            ' Populate the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' Validated before the connection is opened, so a missing '@' fails without any
                ' round trip to the server.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                Else
                    ' Example: '@Issued' gives '[Issued] = @Issued'. The test is always '=', even
                    ' for a String value, unlike in the Like variants.
                    asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next
            ' With an empty list the statement stays unfiltered, and the call loads every Vouchers
            ' row into dsDataSet.
            If asWhereClause.Count > 0 _
                Then strSQL &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")

            ' Create a new connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The statement is finished before the connection opens, so the connection is held
                ' open only for the query itself.
                scConnection.Open()

                ' Define a new SqlCommand, assign parameters
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    '30 seconds command timeout
                    cmdCommand.CommandTimeout = 30
                    ' Values travel as parameters bound to the placeholders built above, never as
                    ' text inside the statement.
                    cmdCommand.Parameters.AddRange(aspParams)

                    ' Define the SqlDataAdapter
                    Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                        ' Fill the DataSet 
                        sdaAdapter.Fill(dsDataSet, "Vouchers")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbVouchers.Fill: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a clsDsVouchers.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Works as the filtered Fill with an ORDER BY: equality tests from the parameters, then
        ' the OrderByTerm sort, run on its own connection into the caller's DataSet.
        Try
            ' Create the SQL statement and initial WHERE clause
            Dim asWhereClause As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[ID], " & _
                "[Number], " & _
                "[DateCreated], " & _
                "[DateIssued], " & _
                "[DateExpires], " & _
                "[CreatedBy], " & _
                "[IssuedBy], " & _
                "[IssuedTo], " & _
                "[Exported], " & _
                "[Issued], " & _
                "[Used], " & _
                "[DateUsed], " & _
                "[SaleID], " & _
                "[Inactive], " & _
                "[Value], " & _
                "[Notes] " & _
                "FROM [Vouchers]"

            ' Populate the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                Else
                    ' Example: '@DateUsed' becomes '[DateUsed] = @DateUsed', the same equality
                    ' form as in the unsorted Fill.
                    asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next
            ' Example: '@SaleID' with a sort gives ' WHERE [SaleID] = @SaleID ORDER BY ' plus
            ' OrderByTerm's result. With no parameters, the ORDER BY follows FROM directly.
            If asWhereClause.Count > 0 _
                Then strSQL &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")
            ' Must come after the WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a new connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                ' Define a new SqlCommand, assign parameters
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    '30 seconds command timeout
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    ' Define the SqlDataAdapter
                    Using sdaAdapter As New SqlDataAdapter(cmdCommand)
                        ' Fill the DataSet 
                        sdaAdapter.Fill(dsDataSet, "Vouchers")
                    End Using
                End Using

                ' Uses the same close-then-dispose pattern as Fill. By this point the sorted rows
                ' are already in dsDataSet.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbVouchers.Fill: " & _
                "Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try
    End Sub

End Class 'clsDbVouchers
