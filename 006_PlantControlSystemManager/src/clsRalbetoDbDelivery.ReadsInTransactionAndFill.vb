' Reads rows of the Delivery table, always the same five columns, into a typed DataTable or a
' typed DataSet. Most functions run on a connection and transaction supplied by the caller, and
' build a WHERE clause from SqlParameter objects whose names, with the '@' removed, are taken as
' column names. When a sort is requested, they append an ORDER BY that CheckDeliveryOrderBy has
' checked first. Fill and FillSort instead open their own connection from the global connection
' string and load into a DataSet the caller supplies. Every query method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that keeps
' the original as InnerException.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDelivery

#Region "Gets Data Table From Table Delivery Like The Parameters Values "

    ''' <summary>
    ''' Filters on any number of columns, one parameter per column, with all conditions combined by
    ''' AND. String values are compared with LIKE, so any wildcards must already be in the value;
    ''' all other values are compared with =. An empty parameter list adds no WHERE clause and
    ''' returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtDelivery
        Try
            Dim strQuery As String
            Dim aslstWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"

            ' A name without a leading '@' is rejected before any SQL runs. That exception is
            ' thrown inside the Try, so the Catch below wraps it again and callers find it as the
            ' InnerException.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A DBNull value is not a String, so it takes the = branch. Under SQL Server's
                ' default ANSI_NULLS setting, [col] = NULL matches no row.
                If TypeOf spParam.Value Is String Then
                    ' For example, a parameter named "@EmployeeID" with the String value "12%"
                    ' yields "[EmployeeID] LIKE @EmployeeID". Trim removes '@' from both ends of
                    ' the name, and the parameter name itself stays as the placeholder.
                    aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aslstWhere.Count > 0 Then
                ' Two parameters, @VehicleID = 3 and @EmployeeID = "12%", give " WHERE [VehicleID]
                ' = @VehicleID AND [EmployeeID] LIKE @EmployeeID".
                strQuery &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
            End If


            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15
                ' Adds the same parameter objects whose names were written into the WHERE text, so
                ' each placeholder has exactly one value. A SqlParameter that already belongs to
                ' another command's collection cannot be added here; the resulting error is
                ' wrapped like any other.
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dtDataTable As New clsRalbetoDtDelivery

                    ' The adapter opens a closed connection for the query and returns it to its
                    ' earlier state. The transaction must belong to scConnection, or the command
                    ' fails when it runs.
                    sdaDataAdapter.Fill(dtDataTable)

                    ' Returning inside the Using blocks still disposes the adapter and the command
                    ' before control leaves the function; the filled table survives them.
                    Return dtDataTable

                End Using

            End Using


        Catch exThreadEx As Threading.ThreadAbortException
            ' Lets a thread abort propagate as itself, rather than turning it into an
            ' ApplicationException like the other failures.
            Throw

        Catch exc As Exception
            ' Keeps the original exception as InnerException, so the SQL error detail is still
            ' available to callers.
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Same filter rules as GetDataTableLike: LIKE for String values and = for everything else. The
    ''' checked sort is placed after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtDelivery
        Try
            Dim strQuery As String
            Dim aslstWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"


            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If aslstWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
            End If

            ' The sort text goes into the SQL as literal text, not as a parameter. An invalid sort
            ' makes CheckDeliveryOrderBy throw here, before any command exists, and the Catch then
            ' wraps that error.
            strQuery &= " ORDER BY " & CheckDeliveryOrderBy(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dtDataTable As New clsRalbetoDtDelivery

                    sdaDataAdapter.Fill(dtDataTable)

                    Return dtDataTable

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

#End Region

#Region "Gets Data Table From Table Delivery"

    ''' <summary>
    ''' Selects by DeliveryID. An unknown ID gives an empty table, not an error.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intDeliveryID As Int32) As clsRalbetoDtDelivery
        Try
            Dim strQuery As String
            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"

            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15

                ' AddWithValue infers the SQL type from the Int32 argument, so the comparison is
                ' integer to integer.
                cmdCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dtDataTable As New clsRalbetoDtDelivery

                    sdaDataAdapter.Fill(dtDataTable)

                    Return dtDataTable

                End Using

            End Using


        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Applies a checked sort to the rows that match one DeliveryID. The check runs while the query
    ''' string is built, inside the Try.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intDeliveryID As Int32) As clsRalbetoDtDelivery
        Try
            Dim strQuery As String
            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID ORDER BY " & CheckDeliveryOrderBy(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15

                cmdCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dtDataTable As New clsRalbetoDtDelivery

                    sdaDataAdapter.Fill(dtDataTable)

                    Return dtDataTable

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

#End Region

#Region "Gets Data Set From Table Delivery"

    ''' <summary>
    ''' Loads the whole table, unfiltered and unsorted, into a new typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsDelivery
        Try
            Dim strQuery As String
            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"

            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsDelivery

                    ' Naming the source table "Delivery" places the rows in the DataSet table of
                    ' that name. The adapter creates that table if the DataSet does not already
                    ' have it.
                    sdaDataAdapter.Fill(dsDataSet, "Delivery")

                    Return dsDataSet

                End Using

            End Using


        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Whole table with a checked sort. A null or empty strOrderBy gives an ORDER BY term that
    ''' imposes no order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsDelivery
        Try
            Dim strQuery As String
            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] ORDER BY " & CheckDeliveryOrderBy(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsDelivery

                    sdaDataAdapter.Fill(dsDataSet, "Delivery")

                    Return dsDataSet

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Unlike the Like variants, every parameter is compared with =, even String values, so '%' and
    ''' '_' in a value are matched literally. Passing an Int32 instead of parameters selects the ID
    ''' overload further down.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDelivery
        Try
            Dim strQuery As String
            Dim aslstWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@VehicleID" with value 7 becomes "[VehicleID] = @VehicleID".
                aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aslstWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsDelivery

                    sdaDataAdapter.Fill(dsDataSet, "Delivery")

                    Return dsDataSet

                End Using

            End Using


        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Filter with = for every parameter, then the checked sort. This matches GetDataSet with
    ''' parameters, except for the ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDelivery
        Try
            Dim strQuery As String
            Dim aslstWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aslstWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
            End If

            ' The ORDER BY always follows the optional WHERE, which is the order SQL requires.
            strQuery &= " ORDER BY " & CheckDeliveryOrderBy(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsDelivery

                    sdaDataAdapter.Fill(dsDataSet, "Delivery")

                    Return dsDataSet

                End Using

            End Using


        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' DataSet counterpart of GetDataTableLike: String values use LIKE and other values use =, all
    ''' combined by AND.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDelivery
        Try
            Dim strQuery As String
            Dim aslstWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aslstWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
            End If


            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsDelivery

                    sdaDataAdapter.Fill(dsDataSet, "Delivery")

                    Return dsDataSet

                End Using

            End Using


        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Like filter plus checked sort, returning a DataSet. With no parameters this reads the whole
    ''' table in the requested order.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDelivery
        Try
            Dim strQuery As String
            Dim aslstWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"


            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aslstWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
            End If

            strQuery &= " ORDER BY " & CheckDeliveryOrderBy(strOrderBy)

            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsDelivery

                    sdaDataAdapter.Fill(dsDataSet, "Delivery")

                    Return dsDataSet

                End Using

            End Using


        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Chosen over the ParamArray overload whenever the third argument is an Int32, because an
    ''' Int32 is not a SqlParameter. Returns only the rows whose DeliveryID equals the argument.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intDeliveryID As Int32) As clsRalbetoDsDelivery
        Try
            Dim strQuery As String
            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"

            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15

                cmdCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsDelivery

                    sdaDataAdapter.Fill(dsDataSet, "Delivery")

                    Return dsDataSet

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

#End Region

#Region "Gets Record From Table Delivery"

    ''' <summary>
    ''' Uses the same query as the ID overload of GetDataSet and also returns a DataSet. No match
    ''' gives an empty Delivery table, not an exception.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intDeliveryID As Int32) As clsRalbetoDsDelivery
        Try
            Dim strQuery As String
            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] WHERE [DeliveryID] = @DeliveryID"

            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15

                cmdCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsDelivery

                    sdaDataAdapter.Fill(dsDataSet, "Delivery")

                    Return dsDataSet

                End Using

            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Every parameter is compared with =, as in GetDataSet with parameters. An empty list returns
    ''' all rows, not a single record.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDelivery
        Try
            Dim strQuery As String
            Dim aslstWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aslstWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsDelivery

                    sdaDataAdapter.Fill(dsDataSet, "Delivery")

                    Return dsDataSet

                End Using

            End Using


        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' LIKE for String values and = for the rest, returning a DataSet. Errors are reported under
    ''' the GetRecord prefix.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDelivery
        Try
            Dim strQuery As String
            Dim aslstWhere As New List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strQuery = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aslstWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
            End If


            Using cmdCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsDelivery

                    sdaDataAdapter.Fill(dsDataSet, "Delivery")

                    Return dsDataSet

                End Using

            End Using


        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Takes neither a connection nor a transaction: it opens its own connection, so it runs
    ''' outside any transaction the caller holds. Rows are added to the caller's "Delivery" table;
    ''' if that table has a primary key, rows with matching keys are refreshed instead of
    ''' duplicated.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String
            strSQL = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery]"

            ' The connection string comes from modGlobals.Connection, so this always reads the
            ' database configured there.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Opening explicitly keeps the connection open across the Fill; disposing the
                ' connection at End Using would also close it.
                scConnection.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                        ' Fills into the existing DataSet instead of a new one, so earlier tables
                        ' and rows in it are kept.
                        sdaDataAdapter.Fill(dsDataSet, "Delivery")

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the other sort functions, this takes the DataSet first and the order text second.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSQL As String
            ' The sort is checked while the query is built, before any connection opens, so an
            ' invalid sort never touches the database.
            strSQL = "SELECT [DeliveryID], [VehicleID], [EmployeeID], [DeliveryDate], [DeliveryInactive] FROM [Delivery] ORDER BY " & CheckDeliveryOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                        ' Same merge rules as Fill: rows go into the caller's "Delivery" table,
                        ' and rows with a matching key are refreshed.
                        sdaDataAdapter.Fill(dsDataSet, "Delivery")

                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDelivery.Fill: Error retrieving data from table ""Delivery"": " & exc.Message, exc)
        End Try

    End Sub
#End Region

    ' Accepts only a comma separated list of this table's columns, each optionally followed by ASC or DESC.
    Private Shared Function CheckDeliveryOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then
            ' Every caller has already appended " ORDER BY ", so something valid must follow it. A
            ' constant subquery satisfies that syntax.
            Return "(SELECT NULL)"
        End If

        Dim strItem As String
        ' Each comma-separated item is checked on its own. A trailing comma, as in "DeliveryID,",
        ' leaves an empty item that fails the pattern and causes the throw.
        For Each strItem In strOrderBy.Split(","c)
            ' The pattern allows an optional pair of square brackets around one of the five column
            ' names, matched without regard to case, optionally followed by whitespace and ASC or
            ' DESC. For example, "DeliveryDate DESC, [VehicleID]" passes, while "Price" or
            ' "DeliveryDate DOWN" throws.
            If Not Regex.IsMatch(strItem.Trim(), "^\[?(DeliveryID|VehicleID|EmployeeID|DeliveryDate|DeliveryInactive)\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next

        ' Returns the caller's own text rather than the trimmed items, so spaces around commas
        ' reach the SQL unchanged.
        Return strOrderBy
    End Function

End Class
