' Reads both columns of the ProductPackaging table through SqlClient and hands the rows back in
' two ways. The GetDataSet and GetRecord functions build a new typed clsRalbetoDsProductPackaging
' on the caller's connection and transaction. The Fill subs add rows to a DataSet the caller
' already owns, using either a connection they open from Connection.RalbetoConnectionString or a
' connection the caller passes without a transaction. Filtered overloads turn each SqlParameter
' into a condition on the column that shares its name, and join the conditions with AND. The Like
' variants compare string values with LIKE, and the Sort variants add an ORDER BY built by
' OrderByTerm. Every method rethrows ThreadAbortException unchanged and wraps any other failure in
' an ApplicationException that names the table.
Imports System.Data.SqlClient
Imports System.Threading


Partial Friend NotInheritable Class clsRalbetoDbProductPackaging

#Region "Constants"

#End Region

#Region "Dataset Methods"

    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsProductPackaging

        ' Declared outside the Try so it can be returned after End Try. Every failure path inside
        ' the Try ends in a Throw, so the Return is reached only after the adapter has filled it.
        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try
            Dim strCommand As String
            Dim aspParam As SqlParameter
            Dim aliParams As New List(Of String)

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]"

            ' Each parameter adds exactly one condition. An empty ParamArray adds none, so no
            ' WHERE is written and the whole table is returned.
            For Each aspParam In aspParams
                ' The same name serves as the SQL placeholder and, once trimmed, as the column
                ' name, so it needs the '@'. This exception is raised inside the Try, so the
                ' general catch below wraps it in a second ApplicationException whose message adds
                ' the table text.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so "@ProductPackaging" becomes the
                ' column [ProductPackaging]. The untrimmed name stays on the right as the
                ' placeholder that SqlClient binds to the parameter's value.
                aliParams.Add("[" & aspParam.ParameterName.Trim( _
                    New Char() {"@"}) & "] = " & aspParam.ParameterName)
            Next
            ' The conditions are joined with AND, so each extra parameter narrows the result. For
            ' example, @ProductPackagingID and @ProductPackaging give "WHERE [ProductPackagingID]
            ' = @ProductPackagingID AND [ProductPackaging] = @ProductPackaging".
            If aliParams.Count > 0 Then
                strCommand &= " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            ' The sort text is appended verbatim, not passed as a parameter, so it must be a
            ' complete ORDER BY list such as "[ProductPackaging] DESC". An empty string leaves the
            ' rows unsorted.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The transaction is passed to the command because SqlClient refuses to run a command
            ' whose Transaction is unset on a connection that has a pending local transaction.
            Using cmdDatabase As New SqlCommand( _
                    strCommand, scConnection, stTransaction)
                ' Fifteen seconds is half the SqlCommand default of 30. When it is exceeded, the
                ' resulting SqlException is wrapped by the general catch below.
                cmdDatabase.CommandTimeout = 15  ' seconds
                ' The caller's own SqlParameter objects are attached to this command. A
                ' SqlParameter can belong to only one parameter collection at a time, and
                ' disposing the command does not detach them, so passing the same instances to a
                ' second call can raise an ArgumentException.
                cmdDatabase.Parameters.AddRange(aspParams)
                ' The adapter uses cmdDatabase as its SelectCommand. Its Fill opens the connection
                ' if it is closed and returns it to its original state afterward.
                Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                    dsDataSet = New clsRalbetoDsProductPackaging
                    ' The rows go into the table named FieldNameProductPackaging, the same table
                    ' name every Fill method in this class uses, so callers find the rows under
                    ' one name either way.
                    daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' Rethrown as is, so an aborting thread is not reported as a data error.
            Throw
        Catch exError As Exception
            ' Any other failure, such as the '@' check above, a SQL error or a timeout, is wrapped
            ' with the table name, and the original exception is kept as InnerException.
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

        ' A filter that matches no rows returns an empty table, not Nothing.
        Return dsDataSet

    End Function

    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As _
            clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try
            Dim strCommand As String
            Dim aspParam As SqlParameter
            Dim aliParams As New List(Of String)

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. A String produces LIKE, while
                ' an Integer, a DBNull or Nothing produces "=". A string value with no wildcard
                ' characters behaves much like an equality test.
                If TypeOf aspParam.Value Is String Then
                    aliParams.Add("[" & aspParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliParams.Add("[" & aspParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If

            Next
            ' Same joining rule as the equality variant: a LIKE condition and an "=" condition can
            ' be mixed in one WHERE, linked by AND.
            If aliParams.Count > 0 Then
                strCommand &= " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            Using cmdDatabase As New SqlCommand( _
                    strCommand, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15  ' seconds
                cmdDatabase.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                    ' A fresh data set is created for every call, so results from earlier calls
                    ' are never mixed into it.
                    dsDataSet = New clsRalbetoDsProductPackaging
                    daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Combines the LIKE rule of GetDataSetLike with the sorting of GetDataSetSort. Passing
    ''' strOrderBy through OrderByTerm and appending it verbatim carries the same rule as the note
    ''' in GetDataSetSort: it must be a complete sort list.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As _
            clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try
            Dim strCommand As String
            Dim aspParam As SqlParameter
            Dim aliParams As New List(Of String)

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' String values give LIKE and all other values give "=", exactly as in
                ' GetDataSetLike.
                If TypeOf aspParam.Value Is String Then
                    aliParams.Add("[" & aspParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliParams.Add("[" & aspParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If

            Next
            If aliParams.Count > 0 Then
                strCommand &= " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause in SQL, so it is appended only after all the
            ' conditions have been joined.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdDatabase As New SqlCommand( _
                    strCommand, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15  ' seconds
                ' The parameters are added after the text is final. Each placeholder in the WHERE
                ' clause then finds the parameter of the same name.
                cmdDatabase.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                    dsDataSet = New clsRalbetoDsProductPackaging
                    daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Looks rows up by ProductPackagingID with a fixed query text, so no parameter names need
    ''' checking. An ID with no matching row gives an empty table rather than an error.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal intProductPackagingID As Integer) As clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try
            Dim strCommand As String

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]" _
                & " WHERE [ProductPackagingID] = @ProductPackagingID"

            Using cmdDatabase As New SqlCommand( _
                    strCommand, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15  ' seconds
                ' AddWithValue infers SqlDbType.Int from the Integer argument, so the comparison
                ' with the ID column is numeric and not textual.
                cmdDatabase.Parameters.AddWithValue( _
                    "@ProductPackagingID", intProductPackagingID)
                Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                    dsDataSet = New clsRalbetoDsProductPackaging
                    daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

        Return dsDataSet

    End Function

#End Region

#Region "Record Methods"

    ''' <summary>
    ''' Runs the same query by ID as GetDataSet and returns the same typed data set. Only the method
    ''' named in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal intProductPackagingID As Integer) As clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try
            Dim strCommand As String

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]" _
                & " WHERE [ProductPackagingID] = @ProductPackagingID"

            Using cmdDatabase As New SqlCommand( _
                    strCommand, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15  ' seconds
                ' The name "@ProductPackagingID" must match the placeholder in strCommand exactly,
                ' or SqlClient reports an undeclared variable when the query runs.
                cmdDatabase.Parameters.AddWithValue( _
                    "@ProductPackagingID", intProductPackagingID)
                Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                    dsDataSet = New clsRalbetoDsProductPackaging
                    daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.GetRecord: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Builds the equality filter the same way as GetDataSetSort, but with no ORDER BY. With no
    ''' parameters it returns every row, even though it is called as a record lookup.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As _
            clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try
            Dim strCommand As String
            Dim aspParam As SqlParameter
            Dim aliParams As New List(Of String)

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' For example, "@ProductPackaging" becomes "[ProductPackaging] =
                ' @ProductPackaging". A name that does not match a column fails only when the
                ' query runs, and that failure surfaces through the general catch.
                aliParams.Add("[" & aspParam.ParameterName.Trim( _
                    New Char() {"@"}) & "] = " & aspParam.ParameterName)
            Next
            If aliParams.Count > 0 Then
                strCommand &= " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            Using cmdDatabase As New SqlCommand( _
                    strCommand, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15  ' seconds
                cmdDatabase.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                    dsDataSet = New clsRalbetoDsProductPackaging
                    daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.GetRecord: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Mirrors GetDataSetLike, including the String-only LIKE rule, and returns the rows in server
    ''' order. Errors are reported under the GetRecord name.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As _
            clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try
            Dim strCommand As String
            Dim aspParam As SqlParameter
            Dim aliParams As New List(Of String)

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' A Nothing or DBNull value is not a String, so it takes the "=" branch.
                If TypeOf aspParam.Value Is String Then
                    aliParams.Add("[" & aspParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliParams.Add("[" & aspParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If

            Next
            If aliParams.Count > 0 Then
                strCommand &= " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            Using cmdDatabase As New SqlCommand( _
                    strCommand, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15  ' seconds
                cmdDatabase.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                    dsDataSet = New clsRalbetoDsProductPackaging
                    daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.GetRecord: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

        Return dsDataSet

    End Function


#End Region

#Region "Fill Methods"

    ''' <summary>
    ''' Adds every row of the table to the caller's data set. The connection is opened here from
    ''' Connection.RalbetoConnectionString and closed before returning.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' The query text is fixed and no caller values enter it, so the only failures are from the
        ' connection or the server.
        Try
            Dim strCommand As String

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]"

            ' A new connection is built for each call, so this overload never joins a transaction
            ' the caller may hold on another connection.
            Using cnConnection As New SqlConnection( _
                    Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdDatabase As New SqlCommand( _
                        strCommand, cnConnection)
                    cmdDatabase.CommandTimeout = 15  ' seconds
                    Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                        ' Rows are added to whatever the caller's data set already holds. If the
                        ' target table has a primary key, rows with a matching key are updated
                        ' instead of added again.
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using
                ' This Close runs only on the success path. If Fill throws, the enclosing Using
                ' still closes and disposes the connection while the exception propagates.
                cnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.Fill: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the whole table into the caller's data set in the order set by strOrderBy, using a
    ''' connection opened and closed inside this call.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String)

        Try
            Dim strCommand As String

            ' The sort text is placed in the query before any connection opens. A sort term the
            ' server rejects therefore fails at Fill, after the connection is already open.
            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]" _
                & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection( _
                    Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdDatabase As New SqlCommand( _
                        strCommand, cnConnection)
                    cmdDatabase.CommandTimeout = 15  ' seconds
                    Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.Fill: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the rows that match all parameters by equality, using its own connection with no
    ''' transaction. Each parameter name must start with '@' and, once trimmed, name a column, as in
    ''' the data set methods.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal ParamArray aspParams As SqlParameter())

        Try
            Dim strCommand As String
            Dim aspParam As SqlParameter
            Dim aliParams As New List(Of String)

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]"

            ' The names are checked before the connection is opened, so a bad name raises an error
            ' without any round trip to the server.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                aliParams.Add("[" & aspParam.ParameterName.Trim( _
                    New Char() {"@"}) & "] = " & aspParam.ParameterName)
            Next
            If aliParams.Count > 0 Then
                strCommand &= " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            Using cnConnection As New SqlConnection( _
                    Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdDatabase As New SqlCommand( _
                        strCommand, cnConnection)
                    cmdDatabase.CommandTimeout = 15  ' seconds
                    ' As in the data set methods, the caller's SqlParameter instances become part
                    ' of this command's collection.
                    cmdDatabase.Parameters.AddRange(aspParams)
                    Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.Fill: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

    End Sub

    ''' <summary>
    ''' Combines the equality filter of Fill with the sorting of FillSort. strOrderBy comes before
    ''' the ParamArray because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())

        Try
            Dim strCommand As String
            Dim aspParam As SqlParameter
            Dim aliParams As New List(Of String)

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                aliParams.Add("[" & aspParam.ParameterName.Trim( _
                    New Char() {"@"}) & "] = " & aspParam.ParameterName)
            Next
            If aliParams.Count > 0 Then
                strCommand &= " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            ' Appended after the WHERE text so the clause order is SELECT, FROM, WHERE, ORDER BY.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection( _
                    Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdDatabase As New SqlCommand( _
                        strCommand, cnConnection)
                    cmdDatabase.CommandTimeout = 15  ' seconds
                    cmdDatabase.Parameters.AddRange(aspParams)
                    Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.Fill: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

    End Sub

    ''' <summary>
    ''' The caller's data set receives the rows where String parameters match with LIKE and all
    ''' other parameters match with "=". The connection is opened and closed inside the call.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
            ByVal ParamArray aspParams As SqlParameter())

        Try
            Dim strCommand As String
            Dim aspParam As SqlParameter
            Dim aliParams As New List(Of String)

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                ' The runtime type of each value decides the operator, so a number passed as a
                ' String, such as "7", is compared with LIKE.
                If TypeOf aspParam.Value Is String Then
                    aliParams.Add("[" & aspParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliParams.Add("[" & aspParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If

            Next
            If aliParams.Count > 0 Then
                strCommand &= " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            Using cnConnection As New SqlConnection( _
                    Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdDatabase As New SqlCommand( _
                        strCommand, cnConnection)
                    cmdDatabase.CommandTimeout = 15  ' seconds
                    cmdDatabase.Parameters.AddRange(aspParams)
                    Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.Fill: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

    End Sub

    ''' <summary>
    ''' Same filter as FillLike, with rows ordered by OrderByTerm(strOrderBy). The query text is
    ''' complete before the connection opens.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())

        Try
            Dim strCommand As String
            Dim aspParam As SqlParameter
            Dim aliParams As New List(Of String)

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    aliParams.Add("[" & aspParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliParams.Add("[" & aspParam.ParameterName.Trim( _
                        New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If

            Next
            If aliParams.Count > 0 Then
                strCommand &= " WHERE " & Join(aliParams.ToArray, " AND ")
            End If

            ' The sort is added once, after all the LIKE and "=" conditions have been joined.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection( _
                    Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdDatabase As New SqlCommand( _
                        strCommand, cnConnection)
                    cmdDatabase.CommandTimeout = 15  ' seconds
                    cmdDatabase.Parameters.AddRange(aspParams)
                    Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.Fill: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the rows whose ID equals intProductPackagingID. Calling it for several IDs builds up a
    ''' set of rows in the caller's data set.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal intProductPackagingID As Integer)

        Try
            Dim strCommand As String

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]" _
                & " WHERE [ProductPackagingID] = @ProductPackagingID"

            Using cnConnection As New SqlConnection( _
                    Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdDatabase As New SqlCommand( _
                        strCommand, cnConnection)
                    cmdDatabase.CommandTimeout = 15  ' seconds
                    ' The value is bound as an Int parameter rather than pasted into the text, so
                    ' the query text is the same for every ID.
                    cmdDatabase.Parameters.AddWithValue( _
                        "@ProductPackagingID", intProductPackagingID)
                    Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.Fill: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

    End Sub

    ''' <summary>
    ''' Filters by ID and still applies OrderByTerm(strOrderBy). The ORDER BY follows the fixed
    ''' WHERE clause in the same string.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal intProductPackagingID As Integer)

        Try
            Dim strCommand As String

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]" _
                & " WHERE [ProductPackagingID] = @ProductPackagingID" _
                & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection( _
                    Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdDatabase As New SqlCommand( _
                        strCommand, cnConnection)
                    cmdDatabase.CommandTimeout = 15  ' seconds
                    cmdDatabase.Parameters.AddWithValue( _
                        "@ProductPackagingID", intProductPackagingID)
                    Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using
                ' Same as the other Fill overloads: on an error, the Using closes the connection
                ' instead of this call.
                cnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.Fill: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the caller's connection with no transaction set. If scConnection has a pending local
    ''' transaction, SqlClient refuses the command. A closed connection is opened by the adapter and
    ''' closed again, while an open one is left open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection)

        Try
            Dim strCommand As String

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]"

            Using cmdDatabase As New SqlCommand( _
                    strCommand, scConnection)
                cmdDatabase.CommandTimeout = 15  ' seconds
                Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                    ' Rows are added to FieldNameProductPackaging in the caller's data set, the
                    ' same table name the data set methods use.
                    daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.Fill: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

    End Sub

    ''' <summary>
    ''' Sorted variant of the caller-connection Fill. It follows the same connection rules: no
    ''' transaction, and the adapter leaves the connection in the state it found it.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection)

        Try
            Dim strCommand As String

            strCommand = "SELECT" _
                & " [ProductPackagingID], [ProductPackaging]" _
                & " FROM [ProductPackaging]" _
                & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdDatabase As New SqlCommand( _
                    strCommand, scConnection)
                cmdDatabase.CommandTimeout = 15  ' seconds
                Using daDataAdapter As New SqlDataAdapter(cmdDatabase)
                    ' The adapter adds the sorted rows after any rows the table already holds, so
                    ' the order applies only to this batch and not to the table as a whole.
                    daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' Rethrown unchanged, as in every method here, so only other failures are turned into
            ' ApplicationException.
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductPackaging.Fill: Error retrieving data from" _
                & " table ""ProductPackaging"": " & exError.Message, _
                exError)
        End Try

    End Sub

#End Region

End Class
