Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbSpecialsProducts

#Region "Fill Data Set"

    ''' <summary>
    ''' Retrieve records from the SpecialsProducts table.
    ''' </summary>
    ''' <param name="strOrderBy">field(s) to order the returns dataset by, e.g. "MyDateTimeField DESC" ('ORDER BY' keywords not needed)</param>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction (if transaction required, otherwise NULL)</param>
    ''' <param name="aspParams">SQL parameters (if any, otherwise NULL)</param>
    ''' <returns>clsRalbetoDsSpecialsProducts</returns>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks>
    ''' <para>This function must be supplied with SqlConnection and SqlTransaction objects and can in no way close them.</para>
    ''' <para>This function makes use of parameterised queries which, where strings are compared, uses LIKE rather than =.</para>
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsRalbetoDsSpecialsProducts
        ' Builds the query from the parameter names, runs it on the caller's connection and
        ' transaction, and returns a new clsRalbetoDsSpecialsProducts. If no parameters are passed
        ' there is no WHERE clause, so every row comes back in the requested order. If nothing
        ' matches, the dataset's SpecialsProducts table is empty; the result is not Nothing.
        Dim strSqlCommand As String                            ' string variable to hold the SQL SELECT command
        ' The clauses are joined with " AND ", so each parameter narrows the result. For example,
        ' @SpecialID = 5 and @ProductID = 9 give "WHERE [SpecialID] = @SpecialID AND [ProductID] =
        ' @ProductID".
        Dim aiParamList As List(Of String)                     ' list to hold the WHERE parameter list
        ' These same SqlParameter objects are added to the command below. A SqlParameter can
        ' belong to only one command's collection, so a caller cannot pass the same instances to a
        ' second call.
        Dim spParam As SqlParameter                            ' SqlParameter variable

        ' The '@' check runs inside this Try. A name without '@' therefore reaches the caller as
        ' an ApplicationException wrapped in a second one, with the prefixed message.
        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            aiParamList = New List(Of String)
            ' strOrderBy is appended as it stands after " ORDER BY ", so it must be a valid column
            ' list such as "[ProductID] DESC".
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' if any parameters have been passed to the routine, add them to the SqlDataAdapater
            For Each spParam In aspParams

                ' Ensure that the parameter has a leading '@'
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' add the field and the parameter to the list
                If TypeOf spParam.Value Is String Then
                    ' Each parameter name without its '@' is used as the column name, so it must
                    ' match a column exactly. String values use LIKE, so '%' and '_' in the value
                    ' act as wildcards: "A%" matches any value that starts with A. A string with
                    ' no wildcards matches much as = would.
                    aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values use =, and so do Nothing and DBNull. A DBNull value
                    ' therefore matches no rows, because "= NULL" is never true under SQL Server's
                    ' default ANSI_NULLS setting.
                    aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' add the parameter list to the sql command
            If aiParamList.Count > 0 Then strSqlCommand &= " WHERE " & Join(aiParamList.ToArray, " AND ")

            ' add order by clause
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create an SqlCommand object
            Using sqlComm As New SqlCommand(strSqlCommand, scConnection, stTransaction)

                ' allow command to run for up to 15 seconds
                sqlComm.CommandTimeout = 15

                ' add parameters
                sqlComm.Parameters.AddRange(aspParams)

                ' Create an SqlDataAdapater object
                Using sdaAdapter As New SqlDataAdapter(sqlComm)

                    ' Create a clsRalbetoDsSpecialsProducts object
                    GetDataSetLikeSort = New clsRalbetoDsSpecialsProducts

                    ' Fill the clsRalbetoDsSpecialsProducts object using the SqlDataAdapter
                    sdaAdapter.Fill(GetDataSetLikeSort, "SpecialsProducts")
                End Using
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            ' If scConnection is closed, the adapter opens it for the Fill and closes it again; an
            ' open connection is left open. If the connection has a pending local transaction,
            ' stTransaction must be that transaction, or SqlClient rejects the command and the
            ' error ends up here. The ThreadAbortException catch must stay above this one, or the
            ' abort would be wrapped as well.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a SpecialsProductsDataSet object for table SpecialsProducts
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="intSpecialID">SpecialID key field (Type: Integer)</param>
    ''' <param name="intProductID">ProductID key field (Type: Integer)</param>
    ''' <returns>SpecialsProductsDataSet</returns>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks>
    ''' <para>This function must be supplied with SqlConnection and SqlTransaction objects and can in no way close them.</para>
    ''' </remarks>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, intSpecialID As Integer, intProductID As Integer) As clsRalbetoDsSpecialsProducts
        ' Selects by the SpecialID/ProductID pair, using = on both. A pair with no match gives an
        ' empty SpecialsProducts table, not Nothing. The caller's connection and transaction rules
        ' are the same as for GetDataSetLikeSort.
        Dim strSqlCommand As String                            ' SQL Command

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

            ' Create an SqlCommand object
            Using sqlComm As New SqlCommand(strSqlCommand, scConnection, stTransaction)

                ' allow command to run for up to 15 seconds
                sqlComm.CommandTimeout = 15

                ' Specify the record to select
                sqlComm.Parameters.AddWithValue("@SpecialID", intSpecialID)
                ' AddWithValue with Integer arguments sends both values as int parameters. No
                ' string conversion or LIKE applies in this overload.
                sqlComm.Parameters.AddWithValue("@ProductID", intProductID)

                ' Create an SqlDataAdapater object
                Using sdaAdapter As New SqlDataAdapter(sqlComm)

                    ' Create a clsRalbetoDsSpecialsProducts object
                    GetDataSet = New clsRalbetoDsSpecialsProducts

                    ' Fill the clsRalbetoDsSpecialsProducts object using the SqlDataAdapter
                    sdaAdapter.Fill(GetDataSet, "SpecialsProducts")
                End Using
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Get Single Record"

    ''' <summary>
    ''' retrieve record from SpecialsProducts table
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction (if transaction required, otherwise NULL)</param>
    ''' <param name="intSpecialID">SpecialID key field (Type: Integer)</param>
    ''' <param name="intProductID">ProductID key field (Type: Integer)</param>
    ''' <returns>clsRalbetoDsSpecialsProducts</returns>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks>
    ''' <para>This function must be supplied with SqlConnection and SqlTransaction objects and can in no way close them.</para>
    ''' </remarks>
    Friend Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, intSpecialID As Integer, intProductID As Integer) As clsRalbetoDsSpecialsProducts
        ' The query and parameters are the same as in GetDataSet(Integer, Integer). Only the
        ' method name in the error message differs. An empty table means the pair does not exist.
        Dim strSqlCommand As String                            ' SQL Command

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

            ' Create an SqlCommand object
            Using sqlComm As New SqlCommand(strSqlCommand, scConnection, stTransaction)

                ' allow command to run for up to 15 seconds
                sqlComm.CommandTimeout = 15

                ' Specify the record to select
                sqlComm.Parameters.AddWithValue("@SpecialID", intSpecialID)
                ' Both key values are bound by name. The names must stay exactly "@SpecialID" and
                ' "@ProductID" to match the placeholders in the SQL text.
                sqlComm.Parameters.AddWithValue("@ProductID", intProductID)

                ' Create an SqlDataAdapater object
                Using sdaAdapter As New SqlDataAdapter(sqlComm)

                    ' Create a clsRalbetoDsSpecialsProducts object
                    GetRecord = New clsRalbetoDsSpecialsProducts

                    ' Fill the clsRalbetoDsSpecialsProducts object using the SqlDataAdapter
                    sdaAdapter.Fill(GetRecord, "SpecialsProducts")
                End Using
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetRecord: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' retrieve record from SpecialsProducts table
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction (if transaction required, otherwise NULL)</param>
    ''' <param name="aspParams">SQL parameters (must include every key field for table)</param>
    ''' <returns>clsRalbetoDsSpecialsProducts</returns>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks>
    ''' <para>This function must be supplied with SqlConnection and SqlTransaction objects and can in no way close them.</para>
    ''' <para>This function makes use of parameterised queries which, where strings are compared, uses = rather than LIKE.</para>
    ''' <para>This function <b>must</b> be supplied with parameters that specify <b>every</b> key field for the required record.</para>
    ''' </remarks>
    Friend Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsRalbetoDsSpecialsProducts
        ' Every clause uses =, whatever the value type, so '%' or '_' in a string are matched
        ' literally. The number of parameters is not checked. With none, every row is returned.
        ' With only one key field, several rows can come back.
        Dim strSqlCommand As String                            ' string variable to hold the SQL SELECT command
        Dim aiParamList As List(Of String)                     ' list to hold the WHERE parameter list
        Dim spParam As SqlParameter                            ' SqlParameter variable

        ' The '@' check runs inside this Try, so a bad name arrives wrapped in a second
        ' ApplicationException.
        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            aiParamList = New List(Of String)
            ' There is no ORDER BY here, so when more than one row matches, their order is
            ' whatever SQL Server returns.
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' add parameters if any (all key fields must be supplied for this routine)
            For Each spParam In aspParams

                ' Ensure that the parameter has a leading "@":
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' add the field and the parameter to the list
                aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' add the parameter list to the sql command
            If aiParamList.Count > 0 Then strSqlCommand &= " WHERE " & Join(aiParamList.ToArray, " AND ")

            ' Create an SqlCommand object
            Using sqlComm As New SqlCommand(strSqlCommand, scConnection, stTransaction)

                ' allow command to run for up to 15 seconds
                sqlComm.CommandTimeout = 15

                ' add parameters
                sqlComm.Parameters.AddRange(aspParams)

                ' Create an SqlDataAdapater object
                Using sdaAdapter As New SqlDataAdapter(sqlComm)

                    ' Create a clsRalbetoDsSpecialsProducts object
                    GetRecord = New clsRalbetoDsSpecialsProducts

                    ' Fill the clsRalbetoDsSpecialsProducts object using the SqlDataAdapter
                    sdaAdapter.Fill(GetRecord, "SpecialsProducts")
                End Using
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetRecord: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' retrieve a record from SpecialsProducts table
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction (if transaction required, otherwise NULL)</param>
    ''' <param name="aspParams">SQL prameters (must include every key field for table)</param>
    ''' <returns>clsRalbetoDsSpecialsProducts</returns>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks>
    ''' <para>This function must be supplied with SqlConnection and SqlTransaction objects and can in no way close them.</para>
    ''' <para>This function makes use of parameterised queries which, where strings are compared, uses LIKE rather than =.</para>
    ''' <para>This function <b>must</b> be supplied with parameters that specify <b>every</b> key field for the required record.</para>
    ''' </remarks>
    Friend Shared Function GetRecordLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsRalbetoDsSpecialsProducts
        ' Like GetRecord, but String values are compared with LIKE. A value holding wildcards can
        ' therefore return several rows even when every key field is given. As with GetRecord, the
        ' parameter count is not checked, and an empty list returns the whole table.
        Dim strSqlCommand As String                            ' string variable to hold the SQL SELECT command
        Dim aiParamList As List(Of String)                     ' list to hold the WHERE parameter list
        Dim spParam As SqlParameter                            ' SqlParameter variable

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            aiParamList = New List(Of String)
            ' There is no ORDER BY, so the row order of a multi-row result is not fixed.
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' add parameters if any (all key fields must be supplied for this routine)
            For Each spParam In aspParams

                ' Ensure that the parameter has a leading "@":
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' add the field and the parameter to the list
                If TypeOf spParam.Value Is String Then
                    ' "A%" as a String value matches every row whose column starts with A. Numeric
                    ' key values fall through to = and match exactly.
                    aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' add the parameter list to the sql command
            If aiParamList.Count > 0 Then strSqlCommand &= " WHERE " & Join(aiParamList.ToArray, " AND ")

            ' Create an SqlCommand object
            Using sqlComm As New SqlCommand(strSqlCommand, scConnection, stTransaction)

                ' allow command to run for up to 15 seconds
                sqlComm.CommandTimeout = 15

                ' add parameters
                sqlComm.Parameters.AddRange(aspParams)

                ' Create an SqlDataAdapater object
                Using sdaAdapter As New SqlDataAdapter(sqlComm)

                    ' Create a clsRalbetoDsSpecialsProducts object
                    GetRecordLike = New clsRalbetoDsSpecialsProducts

                    ' Fill the clsRalbetoDsSpecialsProducts object using the SqlDataAdapter
                    sdaAdapter.Fill(GetRecordLike, "SpecialsProducts")
                End Using
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetRecord: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Generic DataSet Filler"

    ''' <summary>
    ''' Fills any dataset
    ''' </summary>
    ''' <param name="dsDataSet">DataSet variable (must be strongly typed to avoid VS blue-line)</param>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet)
        ' Opens a connection of its own from Connection.RalbetoConnectionString. The Using disposes it
        ' even when Fill throws. Any DataSet is accepted; if it has no SpecialsProducts table,
        ' Fill creates one.
        Dim strSqlCommand As String                            ' SQL Command

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' Create an SqlConnection object
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the SqlConnection object
                sqlConn.Open()

                ' Create an SqlCommand object
                Using sqlComm As New SqlCommand(strSqlCommand, sqlConn)

                    ' allow command to run for up to 15 seconds
                    sqlComm.CommandTimeout = 15

                    ' Create an SqlDataAdapater object
                    Using sdaAdapter As New SqlDataAdapter(sqlComm)

                        ' Fill the DataSet object using the SqlDataAdapter
                        sdaAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using
                End Using

                ' Close the SqlConnection object
                sqlConn.Close()

            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills any dataset.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet variable (must be strongly typed to avoid VS blue-line)</param>
    ''' <param name="strOrderBy">field(s) to order the returned dataset by, e.g. "MyDateTimeField DESC" ('ORDER BY' keywords not needed)</param>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)
        ' Reads the whole table in the order given by strOrderBy, on a new connection that is
        ' disposed at the end.
        Dim strSqlCommand As String                            ' SQL Command

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create an SqlConnection object
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the SqlConnection object
                sqlConn.Open()

                ' Create an SqlCommand object
                Using sqlComm As New SqlCommand(strSqlCommand, sqlConn)

                    ' allow command to run for up to 15 seconds
                    sqlComm.CommandTimeout = 15

                    ' Create an SqlDataAdapater object
                    Using sdaAdapter As New SqlDataAdapter(sqlComm)

                        ' Fill the DataSet object using the SqlDataAdapter
                        sdaAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using
                End Using

                ' Close the SqlConnection object
                sqlConn.Close()

            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills any dataset.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet variable (must be strongly typed to avoid VS blue-line)</param>
    ''' <param name="aspParams">SQL parameters</param>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks>
    ''' <para>This function makes use of parameterised queries which, where strings are compared, uses = rather than LIKE.</para>
    ''' </remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet, ParamArray aspParams As SqlParameter())
        ' Every clause uses =, so string wildcards are matched literally. An empty parameter list
        ' gives no WHERE clause and fills the whole table. The parameter objects are added to this
        ' command and cannot then be passed to another call.
        Dim strSqlCommand As String                            ' string variable to hold the SQL SELECT command
        Dim aiParamList As List(Of String)                     ' list to hold the WHERE parameter list
        Dim spParam As SqlParameter                            ' SqlParameter variable

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            aiParamList = New List(Of String)
            ' Each parameter name without '@' becomes a bracketed column name. For example,
            ' "@SpecialID" gives "[SpecialID] = @SpecialID". A name that is not a column makes the
            ' query fail.
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' add parameters if any
            For Each spParam In aspParams

                ' Ensure that the parameter has a leading "@":
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' add the field and the parameter to the list
                aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' add the parameter list to the sql command
            If aiParamList.Count > 0 Then strSqlCommand &= " WHERE " & Join(aiParamList.ToArray, " AND ")

            ' Create an SqlConnection object
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the SqlConnection object
                sqlConn.Open()

                ' Create an SqlCommand object
                Using sqlComm As New SqlCommand(strSqlCommand, sqlConn)

                    ' allow command to run for up to 15 seconds
                    sqlComm.CommandTimeout = 15

                    ' add parameters
                    sqlComm.Parameters.AddRange(aspParams)

                    ' Create an SqlDataAdapater object
                    Using sdaAdapter As New SqlDataAdapter(sqlComm)

                        ' Fill the DataSet object using the SqlDataAdapter
                        sdaAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using
                End Using

                ' Close the SqlConnection object
                sqlConn.Close()
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills any dataset.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet variable (must be strongly typed to avoid VS blue-line)</param>
    ''' <param name="strOrderBy">field(s) to order the returned dataset by, e.g. "MyDateTimeField DESC" ('ORDER BY' keywords not needed)</param>
    ''' <param name="aspParams">SQL parameters</param>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks>
    ''' <para>This function makes use of parameterised queries which, where strings are compared, uses = rather than LIKE.</para>
    ''' </remarks>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams As SqlParameter())
        ' Filters with = on every parameter, then sorts by strOrderBy. The WHERE clause comes
        ' before ORDER BY, so both parts are built first and the order of steps must stay this
        ' way.
        Dim strSqlCommand As String                            ' string variable to hold the SQL SELECT command
        Dim aiParamList As List(Of String)                     ' list to hold the WHERE parameter list
        Dim spParam As SqlParameter                            ' SqlParameter variable

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            aiParamList = New List(Of String)
            ' With no parameters, the SQL becomes "SELECT ... FROM [SpecialsProducts] ORDER BY "
            ' followed by strOrderBy.
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' add parameters if any
            For Each spParam In aspParams

                ' Ensure that the parameter has a leading "@":
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' add the field and the parameter to the list
                aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' add the parameter list to the sql command
            If aiParamList.Count > 0 Then strSqlCommand &= " WHERE " & Join(aiParamList.ToArray, " AND ")

            ' add order by clause
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create an SqlConnection object
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the SqlConnection object
                sqlConn.Open()

                ' Create an SqlCommand object
                Using sqlComm As New SqlCommand(strSqlCommand, sqlConn)

                    ' allow command to run for up to 15 seconds
                    sqlComm.CommandTimeout = 15

                    ' add parameters
                    sqlComm.Parameters.AddRange(aspParams)

                    ' Create an SqlDataAdapater object
                    Using sdaAdapter As New SqlDataAdapter(sqlComm)

                        ' Fill the DataSet object using the SqlDataAdapter
                        sdaAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using
                End Using

                ' Close the SqlConnection object
                sqlConn.Close()
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills any dataset.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet variable (must be strongly typed to avoid VS blue-line)</param>
    ''' <param name="aspParams">SQL parameters</param>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks>
    ''' <para>This function makes use of parameterised queries which, where strings are compared, uses LIKE rather than =.</para>
    ''' </remarks>
    Friend Shared Sub FillLike(dsDataSet As DataSet, ParamArray aspParams As SqlParameter())
        ' Like Fill with parameters, but String values use LIKE and other values use =. Nothing
        ' and DBNull values use =, which never matches NULL columns under the default ANSI_NULLS
        ' setting.
        Dim strSqlCommand As String                            ' string variable to hold the SQL SELECT command
        Dim aiParamList As List(Of String)                     ' list to hold the WHERE parameter list
        Dim spParam As SqlParameter                            ' SqlParameter variable

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            aiParamList = New List(Of String)
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' add parameters if any
            For Each spParam In aspParams

                ' Ensure that the parameter has a leading "@":
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' add the field and the parameter to the list
                If TypeOf spParam.Value Is String Then
                    ' '%' and '_' in a String value act as wildcards. A string without them
                    ' matches much as = would.
                    aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' add the parameter list to the sql command
            If aiParamList.Count > 0 Then strSqlCommand &= " WHERE " & Join(aiParamList.ToArray, " AND ")

            ' Create an SqlConnection object
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the SqlConnection object
                sqlConn.Open()

                ' Create an SqlCommand object
                Using sqlComm As New SqlCommand(strSqlCommand, sqlConn)

                    ' allow command to run for up to 15 seconds
                    sqlComm.CommandTimeout = 15

                    ' add parameters
                    sqlComm.Parameters.AddRange(aspParams)

                    ' Create an SqlDataAdapater object
                    Using sdaAdapter As New SqlDataAdapter(sqlComm)

                        ' Fill the DataSet object using the SqlDataAdapter
                        sdaAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using
                End Using

                ' Close the SqlConnection object
                sqlConn.Close()
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills any dataset.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet variable (must be strongly typed to avoid VS blue-line)</param>
    ''' <param name="strOrderBy">field(s) to order the returned dataset by, e.g. "MyDateTimeField DESC" ('ORDER BY' keywords not needed)</param>
    ''' <param name="aspParams">SQL parameters</param>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks>
    ''' <para>This function makes use of parameterised queries which, where strings are compared, uses LIKE rather than =.</para>
    ''' </remarks>
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams As SqlParameter())
        ' Combines LIKE filtering on String values with an ORDER BY. WHERE must be added before
        ' ORDER BY for the SQL to be valid.
        Dim strSqlCommand As String                            ' string variable to hold the SQL SELECT command
        Dim aiParamList As List(Of String)                     ' list to hold the WHERE parameter list
        Dim spParam As SqlParameter                            ' SqlParameter variable

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            aiParamList = New List(Of String)
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' add parameters if any
            For Each spParam In aspParams

                ' Ensure that the parameter has a leading "@":
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' add the field and the parameter to the list
                If TypeOf spParam.Value Is String Then
                    ' Only values whose runtime type is String get LIKE. A number held in a String
                    ' still uses LIKE, and a number held as Integer still uses =.
                    aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' add the parameter list to the sql command
            If aiParamList.Count > 0 Then strSqlCommand &= " WHERE " & Join(aiParamList.ToArray, " AND ")

            ' add order by clause
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create an SqlConnection object
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the SqlConnection object
                sqlConn.Open()

                ' Create an SqlCommand object
                Using sqlComm As New SqlCommand(strSqlCommand, sqlConn)

                    ' allow command to run for up to 15 seconds
                    sqlComm.CommandTimeout = 15

                    ' add parameters
                    sqlComm.Parameters.AddRange(aspParams)

                    ' Create an SqlDataAdapater object
                    Using sdaAdapter As New SqlDataAdapter(sqlComm)

                        ' Fill the DataSet object using the SqlDataAdapter
                        sdaAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using
                End Using

                ' Close the SqlConnection object
                sqlConn.Close()
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill DataSet - Overloaded Key Field Functions"

    ''' <summary>
    ''' Fills a DataSet with SpecialsProducts data
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object (must be strongly typed to avoid VS blue-line)</param>
    ''' <param name="intSpecialID">SpecialID key field (Type: Integer)</param>
    ''' <param name="intProductID">ProductID key field (Type: Integer)</param>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet, intSpecialID As Integer, intProductID As Integer)
        ' Selects by the SpecialID/ProductID pair on a new connection that is disposed at the end.
        ' A pair with no match adds no rows. Rows already in the table are kept.
        Dim strSqlCommand As String                            ' SQL command

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

            ' Create an SqlConnection object
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the SqlConnection object
                sqlConn.Open()

                ' Create an SqlCommand object
                Using sqlComm As New SqlCommand(strSqlCommand, sqlConn)

                    ' allow command to run for up to 15 seconds
                    sqlComm.CommandTimeout = 15

                    ' Specify the record to select
                    sqlComm.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    ' Both values are bound as int parameters, so this overload always compares
                    ' with = and never with LIKE.
                    sqlComm.Parameters.AddWithValue("@ProductID", intProductID)

                    ' Create an SqlDataAdapater object
                    Using sdaAdapter As New SqlDataAdapter(sqlComm)

                        ' Fill the DataSet object using the SqlDataAdapter
                        sdaAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using
                End Using

                ' Close the SqlConnection object
                sqlConn.Close()
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with SpecialsProducts data
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object (must be strongly typed to avoid VS blue-line)</param>
    ''' <param name="strOrderBy">field(s) to order the returned dataset by, e.g. "MyDateTimeField DESC" ('ORDER BY' keywords not needed)</param>
    ''' <param name="intSpecialID">SpecialID key field (Type: Integer)</param>
    ''' <param name="intProductID">ProductID key field (Type: Integer)</param>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, intSpecialID As Integer, intProductID As Integer)
        ' Filters on both key fields and then sorts. If the pair identifies a single row,
        ' strOrderBy has no visible effect, but it must still be valid SQL.
        Dim strSqlCommand As String                            ' SQL command

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID ORDER BY " & OrderByTerm(strOrderBy)

            ' Create an SqlConnection object
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the SqlConnection object
                sqlConn.Open()

                ' Create an SqlCommand object
                Using sqlComm As New SqlCommand(strSqlCommand, sqlConn)

                    ' allow command to run for up to 15 seconds
                    sqlComm.CommandTimeout = 15

                    ' Specify the record to select
                    sqlComm.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    ' The parameter names must match the placeholders in the SQL text exactly.
                    sqlComm.Parameters.AddWithValue("@ProductID", intProductID)

                    ' Create an SqlDataAdapater object
                    Using sdaAdapter As New SqlDataAdapter(sqlComm)

                        ' Fill the DataSet object using the SqlDataAdapter
                        sdaAdapter.Fill(dsDataSet, "SpecialsProducts")

                    End Using
                End Using

                ' Close the SqlConnection object
                sqlConn.Close()
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill DataSet - Overloaded Update Functions"

    ''' <summary>
    ''' Fills a DataSet with SpecialsProducts data
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection)
        ' Uses the caller's connection and never sets a transaction on the command. If the
        ' connection has a pending local transaction, SqlClient rejects the command, so this
        ' overload cannot run inside one. A closed connection is opened for the Fill and closed
        ' again; an open one is left open.
        Dim strSqlCommand As String                            ' SQL command

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' Create an SqlCommand object
            Using sqlComm As New SqlCommand(strSqlCommand, scConnection)

                ' allow command to run for up to 15 seconds
                sqlComm.CommandTimeout = 15

                ' Create an SqlDataAdapater object
                Using sdaAdapter As New SqlDataAdapter(sqlComm)

                    ' Fill the DataSet object using the SqlDataAdapter
                    sdaAdapter.Fill(dsDataSet, "SpecialsProducts")

                End Using
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with SpecialsProducts data
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object (must be strongly typed to avoid VS blue-line)</param>
    ''' <param name="strOrderBy">field(s) to order the returned dataset by, e.g. "MyDateTimeField DESC" ('ORDER BY' keywords not needed)</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection)
        ' Same connection rules as Fill(DataSet, SqlConnection): there is no transaction, and a
        ' closed connection is opened and closed by the adapter. strOrderBy is appended as it
        ' stands.
        Dim strSqlCommand As String                            ' SQL command

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create an SqlCommand object
            Using sqlComm As New SqlCommand(strSqlCommand, scConnection)

                ' allow command to run for up to 15 seconds
                sqlComm.CommandTimeout = 15

                ' Create an SqlDataAdapater object
                Using sdaAdapter As New SqlDataAdapter(sqlComm)

                    ' Fill the DataSet object using the SqlDataAdapter
                    sdaAdapter.Fill(dsDataSet, "SpecialsProducts")

                End Using
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with SpecialsProducts data
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object (must be strongly typed to avoid VS blue-line)</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="aspParams">SQL parameters</param>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks>
    ''' <para>This function makes use of parameterised queries which, where strings are compared, uses = rather than LIKE.</para>
    ''' </remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, ParamArray aspParams As SqlParameter())
        ' Uses the caller's connection with no transaction, and = for every parameter. An empty
        ' list fills the whole table. The SqlParameter objects join this command's collection and
        ' cannot be reused in another call.
        Dim strSqlCommand As String                            ' string variable to hold the SQL SELECT command
        Dim aiParamList As List(Of String)                     ' list to hold the WHERE parameter list
        Dim spParam As SqlParameter                            ' SqlParameter variable

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            aiParamList = New List(Of String)
            ' Each parameter name without '@' becomes a bracketed column name, and the clauses are
            ' joined with " AND ".
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' add parameters if any
            For Each spParam In aspParams

                ' Ensure that the parameter has a leading "@":
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' add the field and the parameter to the list
                aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' add the parameter list to the sql command
            If aiParamList.Count > 0 Then strSqlCommand &= " WHERE " & Join(aiParamList.ToArray, " AND ")

            ' Create an SqlCommand object
            Using sqlComm As New SqlCommand(strSqlCommand, scConnection)

                ' allow command to run for up to 15 seconds
                sqlComm.CommandTimeout = 15

                ' add parameters
                sqlComm.Parameters.AddRange(aspParams)

                ' Create an SqlDataAdapater object
                Using sdaAdapter As New SqlDataAdapter(sqlComm)

                    ' Fill the DataSet object using the SqlDataAdapter
                    sdaAdapter.Fill(dsDataSet, "SpecialsProducts")

                End Using
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with SpecialsProducts data
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object (must be strongly typed to avoid VS blue-line)</param>
    ''' <param name="strOrderBy">field(s) to order the returned dataset by, e.g. "MyDateTimeField DESC" ('ORDER BY' keywords not needed)</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="aspParams">SQL parameters</param>
    ''' <exception cref="System.ApplicationException"></exception>
    ''' <remarks>
    ''' <para>This function makes use of parameterised queries which, where strings are compared, uses = rather than LIKE.</para>
    ''' </remarks>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams As SqlParameter())
        ' Uses the caller's connection with no transaction, applies = filters, then sorts. If the
        ' connection has a pending transaction, the command is rejected.
        Dim strSqlCommand As String                            ' string variable to hold the SQL SELECT command
        Dim aiParamList As List(Of String)                     ' list to hold the WHERE parameter list
        Dim spParam As SqlParameter                            ' SqlParameter variable

        Try
            ' Specify the SQL SELECT command and create a new SqlDataAdapter object
            aiParamList = New List(Of String)
            ' The WHERE clause is built before " ORDER BY " and strOrderBy are appended.
            ' Reordering these steps would produce invalid SQL.
            strSqlCommand = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"

            ' add parameters if any
            For Each spParam In aspParams

                ' Ensure that the parameter has a leading "@":
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' add the field and the parameter to the list
                aiParamList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' add the parameter list to the sql command
            If aiParamList.Count > 0 Then strSqlCommand &= " WHERE " & Join(aiParamList.ToArray, " AND ")

            ' add order by clause
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create an SqlCommand object
            Using sqlComm As New SqlCommand(strSqlCommand, scConnection)

                ' allow command to run for up to 15 seconds
                sqlComm.CommandTimeout = 15

                ' add parameters
                sqlComm.Parameters.AddRange(aspParams)

                ' Create an SqlDataAdapater object
                Using sdaAdapter As New SqlDataAdapter(sqlComm)

                    ' Fill the DataSet object using the SqlDataAdapter
                    sdaAdapter.Fill(dsDataSet, "SpecialsProducts")

                End Using
            End Using

        Catch saException As Threading.ThreadAbortException
            ' Called when a function attempts to exit a Form or UserControl method before it has completed
            ' e.g. Exit Function (but Exit Sub is ok ...)
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.Fill: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
