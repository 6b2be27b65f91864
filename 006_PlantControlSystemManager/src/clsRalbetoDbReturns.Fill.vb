' Reads rows of the Returns table into the "Returns" DataTable of a caller's DataSet. The
' overloads differ in where the connection comes from: a new connection built from
' Connection.RalbetoConnectionString, a connection the caller supplies, or a caller's connection
' plus a transaction. They also differ in how rows are picked: the whole table, a single ReturnID,
' equality on each SqlParameter, or LIKE for string-valued parameters. Sorted variants append the
' result of OrderByTerm as the ORDER BY clause. Every overload selects the same eleven columns and
' rethrows ThreadAbortException unchanged. Any other failure is wrapped in an ApplicationException
' whose message always begins "clsRalbetoDbReturns.Fill", whichever overload ran.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbReturns

#Region "Fill"


    ''' <summary>
    ''' Loads Returns rows that exactly match every given parameter, sorted by strOrderBy, on a
    ''' new connection from Connection.RalbetoConnectionString.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            ' Holds one SQL predicate per parameter, in the order the caller passed them. The
            ' predicates are joined with AND, so every condition must hold for a row to be
            ' returned.
            Dim astrParamStrings As New List(Of String)

            ' The same eleven columns are selected in every overload. When Fill creates the
            ' "Returns" table, these become its columns in this order, so changing the list
            ' changes the table shape for every caller.
            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"


            For Each spParam In aspParams
                ' Names are checked before any connection is opened, so a bad name costs no
                ' database round trip. This ApplicationException is caught by the general
                ' handler below and wrapped again. The caller sees it as the InnerException of
                ' the "clsRalbetoDbReturns.Fill" error.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name comes from the parameter name with the '@' stripped, and the
                ' parameter itself is referenced by its full name. For example, "@VehicleID"
                ' becomes "[VehicleID] = @VehicleID". A parameter name that is not a Returns
                ' column therefore fails on the server, not here. Trim also removes any trailing
                ' '@' characters.
                astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters, no WHERE clause is added and every row is returned. With
            ' "@VehicleID" and "@EmployeeID", the clause reads "WHERE [VehicleID] = @VehicleID AND
            ' [EmployeeID] = @EmployeeID".
            If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

            ' strOrderBy becomes the ORDER BY clause as-is and must be a valid column list
            ' such as "[TimeStamp] DESC".
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Each call opens and disposes its own connection, so nothing is shared between calls.
            ' Even when Fill throws, the Using block still disposes the connection before the
            ' wrapping catch runs.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Fifteen seconds, shorter than the SqlCommand default of thirty. A query that
                    ' runs longer raises a SqlException, which the general handler wraps.
                    scCommand.CommandTimeout = 15
                    ' AddRange attaches the caller's SqlParameter objects to this command's
                    ' collection. A SqlParameter can belong to only one collection, so the same
                    ' instances cannot be added to another command while they remain attached
                    ' here.
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapater As New SqlDataAdapter(scCommand)
                        ' Rows are added to the DataSet table named "Returns", and Fill creates
                        ' that table if it is missing. If the table already holds rows and has no
                        ' primary key, a second call adds duplicates instead of replacing them.
                        daAdapater.Fill(dsDataSet, "Returns")
                    End Using
                End Using
                ' On the success path the connection is closed here. If an exception skips this
                ' line, End Using still closes and disposes the connection.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is caught before the general handler so that it reaches the
            ' caller with its own type and is not wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is copied into the
            ' new one. All overloads, including FillSort and FillLike, use the same "Fill" prefix.
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Filters Returns on a new connection. String-valued parameters are matched with LIKE and all
    ''' others with equality. No ORDER BY is added, so the row order is whatever the server returns.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrParamStrings As New List(Of String)

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"


            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only a value whose runtime type is String selects LIKE, so the caller's value
                ' carries any wildcards. For example, "@Notes" with value "%late%" becomes
                ' "[Notes] LIKE @Notes". A string with no wildcards behaves much like equality.
                If TypeOf spParam.Value Is String Then
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, dates and booleans take the equality branch. A Value of Nothing or
                    ' DBNull.Value is not a String, so it also lands here and produces "= @Name".
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' The predicates are joined exactly as in FillSort. An empty parameter list again
            ' returns the whole table.
            If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")


            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapater As New SqlDataAdapter(scCommand)
                        daAdapater.Fill(dsDataSet, "Returns")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Combines the LIKE/equality filtering of FillLike with an ORDER BY, on a new connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrParamStrings As New List(Of String)

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"


            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice between LIKE and equality is made per parameter, so one call can mix
                ' both. For example, "@CompanyName" = "A%" with "@Emailed" = True gives
                ' "[CompanyName] LIKE @CompanyName AND [Emailed] = @Emailed".
                If TypeOf spParam.Value Is String Then
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

            ' ORDER BY must follow any WHERE clause in SQL, which is why it is appended only after
            ' the filter is complete.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapater As New SqlDataAdapter(scCommand)
                        daAdapater.Fill(dsDataSet, "Returns")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows whose ReturnID equals intReturnID, using a new connection. If no row matches,
    ''' the DataSet's "Returns" table gets no new rows, and no error is raised.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intReturnID As Integer)

        Try

            Dim strSQL As String

            ' The filter is fixed in the SQL text, so this overload needs no parameter-name
            ' checks.
            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] WHERE [ReturnID] = @ReturnID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, so @ReturnID is
                    ' sent as int.
                    scCommand.Parameters.AddWithValue("@ReturnID", intReturnID)
                    Using daAdapater As New SqlDataAdapter(scCommand)
                        daAdapater.Fill(dsDataSet, "Returns")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup as Fill by ReturnID, but the ORDER BY from OrderByTerm follows the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intReturnID As Integer)

        Try

            Dim strSQL As String

            ' The sort term is concatenated into the SQL text, not passed as a parameter, so it
            ' must form valid ORDER BY syntax on its own.
            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] WHERE [ReturnID] = @ReturnID ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@ReturnID", intReturnID)
                    Using daAdapater As New SqlDataAdapter(scCommand)
                        daAdapater.Fill(dsDataSet, "Returns")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the whole Returns table through a connection the caller owns. There is no filter and
    ''' no sort.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try

            Dim strSQL As String

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

            ' The connection is not wrapped in Using, so it stays with the caller.
            ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, but
            ' leaves an already open one open.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using daAdapater As New SqlDataAdapter(scCommand)
                    ' Because there is no WHERE clause, every row of Returns is read into memory
                    ' in one call.
                    daAdapater.Fill(dsDataSet, "Returns")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Whole-table load on the caller's connection, sorted by the OrderByTerm result.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try

            Dim strSQL As String

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using daAdapater As New SqlDataAdapter(scCommand)
                    daAdapater.Fill(dsDataSet, "Returns")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality filter built from the parameters, run on the caller's connection. The connection
    ''' may be open or closed, since Fill restores whatever state it started in.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrParamStrings As New List(Of String)

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

            ' Parameter names are validated before the command is created. A bad name therefore
            ' never touches the caller's connection.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' These parameters become attached to this command's collection, the same
                ' ownership rule as in the new-connection overloads.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapater As New SqlDataAdapter(scCommand)
                    daAdapater.Fill(dsDataSet, "Returns")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality filter plus ORDER BY on the caller's connection. The query text is built as in
    ''' FillSort, and only the connection handling differs.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrParamStrings As New List(Of String)

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"


            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' The WHERE clause comes first and the sort is appended after it, so the final text
            ' reads "SELECT ... FROM [Returns] WHERE ... ORDER BY ...".
            If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapater As New SqlDataAdapter(scCommand)
                    daAdapater.Fill(dsDataSet, "Returns")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' LIKE/equality filter on the caller's connection, with no sort.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrParamStrings As New List(Of String)

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"


            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' As in FillLike, each parameter's runtime value type decides the operator.
                ' Changing a parameter's Value from a string to a number switches its predicate
                ' from LIKE to "=".
                If TypeOf spParam.Value Is String Then
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapater As New SqlDataAdapter(scCommand)
                    daAdapater.Fill(dsDataSet, "Returns")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' LIKE/equality filter and ORDER BY on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrParamStrings As New List(Of String)

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"


            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' An empty parameter list leaves only the ORDER BY, giving a sorted read of the whole
            ' table.
            If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapater As New SqlDataAdapter(scCommand)
                    daAdapater.Fill(dsDataSet, "Returns")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Single-ReturnID lookup on the caller's connection. The caller keeps ownership of the
    ''' connection, and its open or closed state is preserved.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intReturnID As Integer)

        Try

            Dim strSQL As String

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] WHERE [ReturnID] = @ReturnID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' @ReturnID is created inside this method, so the ParamArray ownership concern
                ' does not apply here.
                scCommand.Parameters.AddWithValue("@ReturnID", intReturnID)
                Using daAdapater As New SqlDataAdapter(scCommand)
                    daAdapater.Fill(dsDataSet, "Returns")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Single-ReturnID lookup with a sort, on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intReturnID As Integer)

        Try

            Dim strSQL As String

            ' The ID predicate and ORDER BY are both fixed into one SQL string. Only the sort term
            ' varies from call to call.
            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] WHERE [ReturnID] = @ReturnID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@ReturnID", intReturnID)
                Using daAdapater As New SqlDataAdapter(scCommand)
                    daAdapater.Fill(dsDataSet, "Returns")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Whole-table load inside the caller's transaction. The connection must already be open,
    ''' because the transaction belongs to an open connection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            Dim strSQL As String

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

            ' The command is enlisted in stTransaction. SqlCommand refuses to execute on a
            ' connection with a pending local transaction unless its Transaction property is set,
            ' so the plain connection overloads cannot be used while a transaction is open.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using daAdapater As New SqlDataAdapter(scCommand)
                    daAdapater.Fill(dsDataSet, "Returns")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sorted whole-table load within the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            Dim strSQL As String

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] ORDER BY " & OrderByTerm(strOrderBy)

            ' The transaction is passed to the constructor, so the read can see rows the same
            ' transaction has changed but not yet committed.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using daAdapater As New SqlDataAdapter(scCommand)
                    daAdapater.Fill(dsDataSet, "Returns")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality-filtered load within the caller's transaction. A server error here surfaces as the
    ''' wrapped ApplicationException, and deciding whether to roll back is left to the caller.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrParamStrings As New List(Of String)

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

            ' Connection, transaction and parameters all come from the caller. This method owns
            ' only the command and the adapter, and disposes both.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapater As New SqlDataAdapter(scCommand)
                    daAdapater.Fill(dsDataSet, "Returns")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality filter, ORDER BY and caller's transaction combined. This is the most general
    ''' equality overload.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrParamStrings As New List(Of String)

            strSQL = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"


            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' The same AND-joined equality predicates as the other equality overloads. No
            ' parameters means no WHERE clause.
            If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            ' The command runs inside stTransaction on scConnection. The caller must commit or
            ' roll back after this returns, whatever the outcome.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapater As New SqlDataAdapter(scCommand)
                    daAdapater.Fill(dsDataSet, "Returns")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Same wrapping as every other overload. Callers distinguish the failure only by
            ' InnerException, not by the message prefix.
            Throw New ApplicationException("clsRalbetoDbReturns.Fill: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
