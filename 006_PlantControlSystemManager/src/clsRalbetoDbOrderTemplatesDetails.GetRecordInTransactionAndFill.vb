' Reads rows of the OrderTemplatesDetails table into DataSets with a SELECT over six fixed
' columns. A WHERE clause can be built from the names of caller-supplied SqlParameters, and
' strOrderBy, passed through OrderByTerm, can add an ORDER BY. GetRecord and GetRecordLike run on
' the caller's connection and transaction and return a new clsRalbetoDsOrderTemplatesDetails. The
' first group of Fill methods opens its own connection from Connection.RalbetoConnectionString,
' and the last group uses a caller-supplied connection with no transaction. The Like variants
' compare string-valued parameters with LIKE instead of =, and every method rethrows
' ThreadAbortException unchanged while wrapping any other error in an ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplatesDetails

#Region "Select Methods"

    ' GetRecord methods query the table for records using the keyfields (when only 1 or a few records is needed).
    ' Fill methods work better when querying the table for many (or all) records (that is, to populate lists).
    ' This is a design decision.

#Region "2 keyfields"
    ''' <summary>
    ''' Returns the rows matching all given parameters as a new clsRalbetoDsOrderTemplatesDetails, on
    ''' the caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplatesDetails
        ' Any exception inside this Try reaches the general Catch and is wrapped again, including
        ' the ApplicationException thrown below for a bad parameter name. The caller then sees the
        ' missing-'@' text inside the outer message, with the first exception as InnerException.
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstParam As New List(Of String)

            ' The column list is the same in every query of this class, so the resulting table has
            ' these six columns whatever filter is applied.
            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"


            ' Each parameter name also serves as the column name: "@ProductID" becomes the
            ' condition "[ProductID] = @ProductID". A name that is not a column of the table
            ' therefore fails only when the server compiles the query.
            For Each spParam In aspParams
                ' The '@' is required because the same name is used as the SQL placeholder.
                ' Without it, "ProductID" would produce "[ProductID] = ProductID", which compares
                ' the column with itself instead of with the parameter value.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, not only the front, so
                ' "@OrderTemplateID" yields the bracketed column "[OrderTemplateID]".
                lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters the WHERE clause is omitted and every row of the table is
            ' returned.
            If lstParam.Count > 0 Then
                ' With two parameters the text ends "WHERE [OrderTemplateID] = @OrderTemplateID
                ' AND [ProductID] = @ProductID". Conditions are only ever joined with AND, never
                ' OR.
                strCommand &= " WHERE " & String.Join(" AND ", lstParam.ToArray)
            End If

            ' Passing stTransaction lets this read see rows the caller has written but not yet
            ' committed in that transaction, and stTransaction must belong to scConnection. The
            ' method never opens or closes scConnection itself; SqlDataAdapter.Fill opens a closed
            ' connection and closes it again afterwards.
            Using cmdCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                ' The timeout is in seconds. A query running past 15 seconds raises a
                ' SqlException, which the general Catch wraps.
                cmdCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are added to this command, so their names
                ' must match the placeholders built above exactly.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    ' A new typed DataSet is created on each call, so results from separate calls
                    ' never mix. Assigning to the function name makes this object the return
                    ' value.
                    GetRecord = New clsRalbetoDsOrderTemplatesDetails
                    ' The rows go into a table named "OrderTemplatesDetails" inside the returned
                    ' DataSet. When nothing matches, that table is empty and the function still
                    ' returns the DataSet rather than Nothing.
                    daDataAdapter.Fill(GetRecord, "OrderTemplatesDetails")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so an abort reaches the caller as itself and
            ' is not disguised as an ApplicationException by the next Catch.
            Throw

        Catch exError As Exception
            ' The original exception is kept as InnerException, so details such as a
            ' SqlException's error number stay reachable by callers.
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetRecord: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try

    End Function

#End Region

#Region "2 keyfields like"

    ''' <summary>
    ''' Works like GetRecord, on the caller's connection and transaction, except that string-valued
    ''' parameters become LIKE conditions.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplatesDetails
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstParam As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"


            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' LIKE versus = is chosen by the runtime type of Value, not by SqlDbType. Value
                ' "%bolt%" on "@OrderTemplateNote" gives "[OrderTemplateNote] LIKE
                ' @OrderTemplateNote", while Value 12 on "@ProductID" gives "[ProductID] =
                ' @ProductID". Wildcards such as % or _ must be in the caller's value, and a
                ' DBNull or Nothing Value takes the = branch.
                If TypeOf (spParam.Value) Is String Then
                    lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstParam.Count > 0 Then
                strCommand &= " WHERE " & String.Join(" AND ", lstParam.ToArray)
            End If

            ' The same connection and transaction rules as in GetRecord apply here.
            Using cmdCommand As New SqlCommand(strCommand, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    GetRecordLike = New clsRalbetoDsOrderTemplatesDetails
                    daDataAdapter.Fill(GetRecordLike, "OrderTemplatesDetails")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetRecord: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try

    End Function

#End Region

#End Region

#Region "Fill Methods"

#Region "Fill"
#Region "no keyfields"
    ''' <summary>
    ''' Loads the entire table into the caller's DataSet over a private connection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strCommand As String

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            ' A new connection from Connection.RalbetoConnectionString is opened and disposed on every
            ' call, so these overloads never take part in a caller's transaction.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened before the adapter runs, so Fill leaves it open and the
                ' enclosing Using block is responsible for closing it.
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strCommand, scConnection)
                    cmdCommand.CommandTimeout = 15

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        ' Rows are added to the DataSet's table named "OrderTemplatesDetails",
                        ' which is created if absent. If that table has a primary key, matching
                        ' rows are refreshed; otherwise calling twice on the same DataSet appends
                        ' every row a second time.
                        daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                    End Using
                End Using
                ' If an exception skips this Close, Dispose at End Using still closes the
                ' connection.
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole table over a private connection, ordered by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strCommand As String

            ' The ORDER BY term is inserted as SQL text returned by OrderByTerm, because a column
            ' to sort by cannot be supplied through a SqlParameter.
            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strCommand, scConnection)
                    cmdCommand.CommandTimeout = 15

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

#Region "varible keyfields w/ smsconnection"
    ''' <summary>
    ''' Builds the same AND-joined equality filter as GetRecord, but runs it on a private connection
    ''' and fills the caller's DataSet.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstParam As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"


            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters the query equals that of Fill(dsDataSet). A call passing only the
            ' DataSet binds to that overload, because Visual Basic prefers a candidate that needs
            ' no ParamArray expansion.
            If lstParam.Count > 0 Then
                strCommand &= " WHERE " & String.Join(" AND ", lstParam.ToArray)
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strCommand, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Filters by parameter names like Fill with parameters, then sorts over a private connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstParam As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"


            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next spParam

            If lstParam.Count > 0 Then
                strCommand &= " WHERE " & String.Join(" AND ", lstParam.ToArray)
            End If
            ' strOrderBy is appended as SQL text after the WHERE clause, so it must be a valid
            ' ORDER BY list such as "[ProductID] DESC".
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The parameters are bound to a command on a connection opened only for this call, so
            ' uncommitted rows from any caller transaction are not visible here.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strCommand, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

#End Region

#Region "FillLike"
#Region "varible keyfields"
    ''' <summary>
    ''' Applies the LIKE-or-equals rule of GetRecordLike to each parameter, but over a private
    ''' connection and into the caller's DataSet.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstParam As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"


            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetRecordLike, only a Value whose runtime type is String gets LIKE, so a
                ' numeric key held as text, such as "12", is also compared with LIKE.
                If TypeOf (spParam.Value) Is String Then
                    lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstParam.Count > 0 Then
                strCommand &= " WHERE " & String.Join(" AND ", lstParam.ToArray)
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strCommand, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the FillLike filter with an ORDER BY, over a private connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstParam As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"


            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstParam.Count > 0 Then
                strCommand &= " WHERE " & String.Join(" AND ", lstParam.ToArray)
            End If
            ' The sort applies to the filtered rows, and OrderByTerm is called even when no
            ' parameters were given and the WHERE clause was skipped.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strCommand, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

#End Region

#Region "2 keyfields"
    ''' <summary>
    ''' Uses fixed SQL for the two key columns, so Fill(ds, 7, 12) loads the rows with
    ''' OrderTemplateID 7 and ProductID 12 without building any text from parameter names.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer)
        Try
            Dim strCommand As String

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strCommand, scConnection)
                    cmdCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer arguments, and both names
                    ' match the placeholders written into the fixed query text.
                    cmdCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    cmdCommand.Parameters.AddWithValue("@ProductID", intProductID)

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Same fixed two-key query as the overload above, with the ORDER BY term from OrderByTerm
    ''' appended at the end.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer)
        Try
            Dim strCommand As String

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strCommand, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    cmdCommand.Parameters.AddWithValue("@ProductID", intProductID)

                    Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                        daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

#End Region

#Region "Fill Methods by db connection"

#Region "Fill"
#Region "no keyfields"
    ''' <summary>
    ''' Runs on the caller's connection. An already open connection stays open after Fill, and a
    ''' closed one is opened and closed again by the adapter; either way the caller keeps ownership
    ''' and must dispose it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            Dim strCommand As String

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            ' No transaction is set on the command. If scConnection has a pending local
            ' transaction, SqlClient refuses to run the command, so GetRecord is the method to use
            ' in that case.
            Using cmdCommand As New SqlCommand(strCommand, scConnection)
                cmdCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole table, sorted, over the caller's connection; as above, the connection is
    ''' neither opened nor disposed here.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strCommand As String

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strCommand, scConnection)
                cmdCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

#Region "varible keyfields"
    ''' <summary>
    ''' Builds the AND-joined equality filter from the parameter names and runs it on the caller's
    ''' connection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstParam As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"


            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next spParam

            If lstParam.Count > 0 Then
                strCommand &= " WHERE " & String.Join(" AND ", lstParam.ToArray)
            End If

            ' The command takes scConnection as given. The Using block disposes only the command
            ' and adapter, never the caller's connection.
            Using cmdCommand As New SqlCommand(strCommand, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Filters by parameter names, then sorts, on the caller's connection without a transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstParam As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"


            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next spParam

            If lstParam.Count > 0 Then
                strCommand &= " WHERE " & String.Join(" AND ", lstParam.ToArray)
            End If
            ' ORDER BY is appended only after any WHERE clause, because SQL requires the sort to
            ' come after the filter.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strCommand, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

#End Region

#Region "FillLike"

#Region "varible keyfields"
    ''' <summary>
    ''' Applies the LIKE-or-equals rule to each parameter on the caller's connection, without a
    ''' transaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strCommand As String
            Dim spParam As SqlParameter
            Dim lstParam As New List(Of String)

            strCommand = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"


            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Value "%Rev%" on "@OrderTemplateNote" selects notes containing "Rev". A
                ' non-string Value, for example an Integer on "@OrderTemplateItemType", still
                ' gives an exact = comparison.
                If TypeOf (spParam.Value) Is String Then
                    lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParam.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstParam.Count > 0 Then
                strCommand &= " WHERE " & String.Join(" AND ", lstParam.ToArray)
            End If

            ' As in the other connection overloads, no transaction is attached, and the caller's
            ' connection is left open or closed as it was found.
            Using cmdCommand As New SqlCommand(strCommand, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    daDataAdapter.Fill(dsDataSet, "OrderTemplatesDetails")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.Fill: Error retrieving data from table ""OrderTemplatesDetails"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
