' Reads rows of the KillDamage table, with its three columns, either into a new clsDsKillDamage
' returned to the caller or into a DataSet the caller passes in. The Get methods run on the
' caller's SqlConnection and SqlTransaction. The Fill methods open and close their own connection
' from modGlobals.Connection.PcsConnectionString and take no transaction. Filters arrive as
' SqlParameter objects whose names, minus the '@', also serve as column names in an AND-joined
' WHERE clause; the Like variants compare String values with LIKE. Sort variants append
' caller-supplied ORDER BY text only after ValidateKillDamageOrderBy accepts it, and every failure
' except a thread abort is rethrown as an ApplicationException wrapping the cause.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbKillDamage

    ''****************************************************************
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves all records as a clsDsKillDamage object.
    ''' </summary>
    ''' <returns>A clsDsKillDamage object</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                              ParamArray aspParams() As SqlParameter) As clsDsKillDamage

        ' The Try covers query building as well as execution, so the missing-'@' exception thrown
        ' in the loop is caught by the general handler below and reaches the caller wrapped inside
        ' a second ApplicationException.
        Try
            Dim strSelectStatement As String
            ' Collects one predicate per parameter; they are joined with AND after the loop, so an
            ' empty list means no WHERE clause at all.
            Dim strWhereClause As New List(Of String)
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage]"
            Dim spParam As SqlParameter

            ' For a parameter named "@fldKillDamageActive" the entry becomes
            ' "[fldKillDamageActive] = @fldKillDamageActive", so each name must match a column of
            ' KillDamage exactly or SQL Server rejects the statement when Fill runs.
            For Each spParam In aspParams
                ' The name is used both as the SQL placeholder and, stripped, as the column name,
                ' so it must carry the '@' that SqlClient placeholders need.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name to get the bracketed column, while
                ' the untrimmed name stays as the placeholder that the AddRange call below binds.
                strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' An empty ParamArray (a call with no trailing arguments) skips the WHERE clause, so
            ' every row of the table is returned.
            If strWhereClause.Count > 0 Then
                ' With "@fldKillDamageActive" and "@fldKillDamageID" the statement ends "WHERE
                ' [fldKillDamageActive] = @fldKillDamageActive AND [fldKillDamageID] =
                ' @fldKillDamageID", so a row must satisfy every filter.
                strSelectStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' Passing stTransaction lets the query see and take part in the caller's open
            ' transaction; SqlClient refuses to run a command on a connection with a pending
            ' transaction unless the command carries that transaction.
            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                ' Timeout is in seconds; a query still running after 30 seconds fails and is
                ' wrapped by the handler below.
                scCommand.CommandTimeout = 30
                ' The same parameter objects whose names built the WHERE clause are bound here, so
                ' every placeholder in the text has exactly one matching value.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsKillDamage()

                    ' SqlDataAdapter.Fill opens the connection itself if it is closed and closes
                    ' it again afterwards; the rows go into the dataset's table named KillDamage.
                    daAdapter.Fill(dsDataSet, "KillDamage")
                    ' Returning inside both Using blocks still disposes the adapter and the
                    ' command, while the filled dataset is handed back to the caller.
                    Return dsDataSet
                End Using
            End Using

        Catch exExcep As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not wrapped in the
            ' ApplicationException below.
            Throw

        Catch exExcep As Exception
            ' The original exception is kept as InnerException, so SQL errors such as an unknown
            ' column name remain visible to the caller.
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Function

    ''' <summary>
    ''' Filters exactly like the ParamArray GetDataSet, then sorts by strOrderBy. The WHERE clause
    ''' is built first because SQL requires ORDER BY to come after it.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                              ParamArray aspParams() As SqlParameter) As clsDsKillDamage

        Try
            Dim strSelectStatement As String
            Dim strWhereClause As New List(Of String)
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhereClause.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' ValidateKillDamageOrderBy either throws or returns the text unchanged;
            ' "fldKillDamageDescription DESC" gives "... FROM [KillDamage] ORDER BY
            ' fldKillDamageDescription DESC". A rejected or empty sort throws before any command
            ' is created, and the handler below wraps that exception.
            strSelectStatement &= " ORDER BY " & ValidateKillDamageOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Binding happens after the ORDER BY is appended, but only WHERE placeholders
                ' exist, so sorting adds no parameters.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsKillDamage()

                    daAdapter.Fill(dsDataSet, "KillDamage")
                    Return dsDataSet
                End Using
            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Function

    ''****************************************************************
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves all records as a clsDsKillDamage object using the LIKE 
    ''' comparison operator.
    ''' </summary>
    ''' <returns>A clsDsKillDamage object</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                              ParamArray aspParams() As SqlParameter) As clsDsKillDamage

        ' Same connection, transaction, timeout and wrapping rules as GetDataSet; only the
        ' comparison operator chosen per parameter differs.
        Try
            Dim strSelectStatement As String
            Dim strWhereClause As New List(Of String)
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test is on the .NET type of Value, not on SqlDbType. A String selects LIKE,
                ' so '%' and '_' inside it act as wildcards; Boolean, Long and every other type
                ' fall back to '='.
                If TypeOf spParam.Value Is String Then
                    ' With "@fldKillDamageDescription" = "Bent%" and "@fldKillDamageActive" = True
                    ' the clause becomes "[fldKillDamageDescription] LIKE
                    ' @fldKillDamageDescription AND [fldKillDamageActive] = @fldKillDamageActive".
                    strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values keep exact matching, matching the behaviour of the
                    ' non-Like methods.
                    strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhereClause.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsKillDamage()

                    daAdapter.Fill(dsDataSet, "KillDamage")
                    Return dsDataSet
                End Using
            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Function

    ''' <summary>
    ''' Combines the per-parameter LIKE or '=' choice of GetDataSetLike with the validated ORDER BY
    ''' of GetDataSetSort, on the caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                              ParamArray aspParams() As SqlParameter) As clsDsKillDamage

        Try
            Dim strSelectStatement As String
            Dim strWhereClause As New List(Of String)
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The operator is chosen per parameter, so string and non-string filters can be
                ' mixed in one call and all are still joined with AND.
                If TypeOf spParam.Value Is String Then
                    strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If strWhereClause.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' The sort is appended after the WHERE clause and validated before the command exists;
            ' "fldKillDamageID ASC, fldKillDamageDescription" passes both terms unchanged.
            strSelectStatement &= " ORDER BY " & ValidateKillDamageOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsKillDamage()

                    daAdapter.Fill(dsDataSet, "KillDamage")
                    Return dsDataSet
                End Using
            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Function

    ''****************************************************************
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves all records as a clsDsKillDamage object filtered on the 
    ''' primary key.
    ''' </summary>
    ''' <param name="lngfldKillDamageID">The key to filter on.</param>
    ''' <returns>A clsDsKillDamage object</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngfldKillDamageID As Long) As clsDsKillDamage

        ' The key is bound through a fixed placeholder rather than a caller-named parameter, so no
        ' '@' check or WHERE building is needed here.
        Try
            Dim strSelectStatement As String
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage] " & _
                                "WHERE [fldKillDamageID] = @fldKillDamageID"

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long argument. A key that matches
                ' nothing still returns the dataset, with its KillDamage table holding no rows.
                scCommand.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsKillDamage()

                    daAdapter.Fill(dsDataSet, "KillDamage")
                    ' The same dataset type comes back whether zero or more rows matched, so
                    ' callers check the row count of its KillDamage table.
                    Return dsDataSet
                End Using
            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.GetDataSet: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Function


    ''****************************************************************
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a matching record as a clsDsKillDamage object filtered 
    ''' on the primary key.
    ''' </summary>
    ''' <param name="lngfldKillDamageID">The key to filter on.</param>
    ''' <returns>A clsDsKillDamage object</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                             ByVal lngfldKillDamageID As Long) As clsDsKillDamage

        ' Runs the same key query as the Long overload of GetDataSet and returns the whole
        ' dataset, not a single row; callers read the record from its KillDamage table.
        Try
            Dim strSelectStatement As String
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage] " & _
                                "WHERE [fldKillDamageID] = @fldKillDamageID"

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' The Long overload is chosen over the ParamArray one when the caller passes a
                ' Long key after the transaction.
                scCommand.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsKillDamage()

                    daAdapter.Fill(dsDataSet, "KillDamage")
                    ' Adapter and command are disposed on return; the connection's open or closed
                    ' state is left as the caller had it.
                    Return dsDataSet
                End Using
            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            ' Errors from both GetRecord overloads and GetRecordLike carry the same "GetRecord"
            ' prefix in their message.
            Throw New ApplicationException("clsDbKillDamage.GetRecord: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Function

    ''****************************************************************
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves matching records as a clsDsKillDamage object filtered on the 
    ''' supplied parameters.
    ''' </summary>
    ''' <returns>A clsDsKillDamage object</returns>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                          ByVal stTransaction As SqlTransaction, _
                           ParamArray aspParams() As SqlParameter) As clsDsKillDamage

        Try
            ' Declares the statement text, the loop variable and the predicate list together; they
            ' are used as in the ParamArray GetDataSet.
            Dim strSelectStatement As String, spParam As SqlParameter, strWhereClause As New List(Of String)
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage]"

            ' Each parameter adds an equality predicate; a name without the leading '@' aborts the
            ' call before any SQL is sent.
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If strWhereClause.Count > 0 Then
                ' Several filters are joined with AND, so a record is returned only when every
                ' supplied column value matches.
                strSelectStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' The parameters are attached after the text is complete; their names must equal
                ' the placeholders written into the WHERE clause.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsKillDamage()

                    daAdapter.Fill(dsDataSet, "KillDamage")
                    Return dsDataSet
                End Using
            End Using
        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.GetRecord: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Function

    ''' <summary>
    ''' Filters like GetRecord but uses LIKE for String values and '=' for any other type; it runs
    ''' on the caller's connection and transaction and applies no sort.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                   ParamArray aspParams() As SqlParameter) As clsDsKillDamage

        Try
            Dim strSelectStatement As String, spParam As SqlParameter, strWhereClause As New List(Of String)
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value such as "%dent%" matches any description containing that text,
                ' while a Long ID is still compared exactly.
                If TypeOf spParam.Value Is String Then
                    strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If strWhereClause.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Wildcards live only in the bound values, never in the SQL text, because the
                ' predicate always refers to the placeholder name.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsKillDamage()

                    daAdapter.Fill(dsDataSet, "KillDamage")
                    Return dsDataSet
                End Using
            End Using
        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.GetRecord: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Function

    ''****************************************************************
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills an existing DataObject with records from the database.
    ''' </summary>
    ''' <param name="dsDataSet">The DataObject to fill with records from the 
    ''' database.</param>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' Unlike the Get methods, Fill methods receive no connection or transaction; each call
        ' opens its own connection, so it does not run inside any transaction the caller holds.
        Try
            Dim strSelectStatement As String
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage]"

            ' The connection string comes from modGlobals.Connection; the Using block disposes the
            ' connection even if Open or Fill throws.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Rows are added to the caller's DataSet under the table name KillDamage,
                        ' and a table of that name is created if the DataSet lacks one. Existing
                        ' rows are not cleared first, so repeated calls add to what is already
                        ' there.
                        daAdapter.Fill(dsDataSet, "KillDamage")

                    End Using
                End Using

                ' Close runs only on success; on an exception, End Using still closes the
                ' connection through Dispose.
                scConnection.Close()

            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            ' All Fill variants share the "Fill" prefix in their message, so the inner exception
            ' is what tells them apart.
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the caller's DataSet with every row in validated sort order. The ORDER BY is checked
    ''' while the string is built, so an invalid sort throws before a connection is opened.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                ByVal strOrderBy As String)

        Try
            Dim strSelectStatement As String
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage]" & _
                                " ORDER BY " & ValidateKillDamageOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        ' Sorting happens on the server, so rows arrive in the requested order.
                        daAdapter.Fill(dsDataSet, "KillDamage")

                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Sub

    ''****************************************************************
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills an existing DataObject with records from the 
    ''' database filtered on supplied parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataObject to fill with records from the 
    ''' database.</param>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal ParamArray aspParams() As SqlParameter)

        ' Applies the same '@'-named equality filters as GetRecord, but on its own connection and
        ' into the caller's DataSet.
        Try
            Dim strSelectStatement As String, spParam As SqlParameter, strWhereClause As New List(Of String)
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each name doubles as column and placeholder, so "@fldKillDamageID" filters on
                ' fldKillDamageID.
                strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If strWhereClause.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Parameters are bound only after the connection is open; they were already
                    ' checked during WHERE building, which happens before connecting.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        daAdapter.Fill(dsDataSet, "KillDamage")

                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Sub

    ''' <summary>
    ''' Combines the equality filters of Fill with a validated ORDER BY, on a freshly opened
    ''' connection with no transaction.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                        ByVal strOrderBy As String, _
                                        ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelectStatement As String, spParam As SqlParameter, strWhereClause As New List(Of String)
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If strWhereClause.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' The sort follows the WHERE clause; an invalid sort is rejected here, before the
            ' connection below is opened.
            strSelectStatement &= " ORDER BY " & ValidateKillDamageOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Only the WHERE placeholders need binding; the ORDER BY text holds no
                    ' parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        daAdapter.Fill(dsDataSet, "KillDamage")

                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Sub

    ''****************************************************************
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills an existing DataObject with records from the database conditional on 
    ''' the supplied parameters, using the LIKE comparison operator for strings.
    ''' </summary>
    ''' <param name="dsDataSet">The DataObject to fill with records from the 
    ''' database.</param>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                           ByVal ParamArray aspParams() As SqlParameter)

        ' Own-connection counterpart of GetDataSetLike: String values are compared with LIKE,
        ' other values with '=', and the results go into the caller's DataSet.
        Try
            Dim strSelectStatement As String, spParam As SqlParameter, strWhereClause As New List(Of String)
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' With "@fldKillDamageDescription" = "B%" the clause is
                ' "[fldKillDamageDescription] LIKE @fldKillDamageDescription", which matches
                ' descriptions beginning with B.
                If TypeOf spParam.Value Is String Then
                    strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If strWhereClause.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The wildcard pattern travels as a parameter value, so quotes or brackets
                    ' inside it are never read as SQL.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        daAdapter.Fill(dsDataSet, "KillDamage")

                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Sub

    ''' <summary>
    ''' Adds a validated ORDER BY to FillLike, building the whole statement before the connection is
    ''' opened.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                            ByVal strOrderBy As String, _
                                            ParamArray aspParams() As SqlParameter)

        Try
            Dim strSelectStatement As String, spParam As SqlParameter, strWhereClause As New List(Of String)
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The operator is chosen independently for each parameter, so one call can mix
                ' pattern and exact filters.
                If TypeOf spParam.Value Is String Then
                    strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If strWhereClause.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' An empty or unrecognised sort throws here; the general handler wraps it in the
            ' "Fill" ApplicationException.
            strSelectStatement &= " ORDER BY " & ValidateKillDamageOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        daAdapter.Fill(dsDataSet, "KillDamage")

                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Sub

    ''****************************************************************
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills an existing DataObject with records from the database filtered on the 
    ''' primary key.
    ''' </summary>
    ''' <param name="dsDataSet">The DataObject to fill with records from the 
    ''' database.</param>
    ''' <param name="lngfldKillDamageID">The key to filter on.</param>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal lngfldKillDamageID As Long)

        ' Loads rows whose ID equals the given key into the caller's DataSet, opening its own
        ' connection.
        Try
            Dim strSelectStatement As String
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage] " & _
                                "WHERE [fldKillDamageID] = @fldKillDamageID"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The key is bound as a bigint inferred from the Long; a missing key adds no
                    ' rows and raises no error.
                    scCommand.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        daAdapter.Fill(dsDataSet, "KillDamage")

                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Sub

    ''' <summary>
    ''' Key-filtered fill with a validated ORDER BY; the sort still passes validation even though it
    ''' orders only the rows matching one ID value.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                    ByVal strOrderBy As String, _
                                    ByVal lngfldKillDamageID As Long)

        Try
            ' Validation runs while the string is concatenated, so a bad sort fails before the
            ' connection is opened.
            Dim strSelectStatement As String
            ' Construct Query and Where clause
            strSelectStatement = "SELECT [fldKillDamageID], [fldKillDamageDescription], " & _
                                "[fldKillDamageActive] " & _
                                "FROM [KillDamage] " & _
                                "WHERE [fldKillDamageID] = @fldKillDamageID" & _
                                " ORDER BY " & ValidateKillDamageOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Placeholder and bound name are both "@fldKillDamageID", matching the fixed
                    ' WHERE text.
                    scCommand.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)

                    Using daAdapter As New SqlDataAdapter(scCommand)

                        daAdapter.Fill(dsDataSet, "KillDamage")

                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch exExcep As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & _
                                            exExcep.Message, exExcep)

        End Try

    End Sub

    ' Accepts only this table's columns, each optionally followed by ASC or DESC
    Private Shared Function ValidateKillDamageOrderBy(ByVal strOrderBy As String) As String
        ' Holds each comma-separated term of the sort text while it is checked.
        Dim strTerm As String
        ' Strings.Split cuts at every comma, so "fldKillDamageActive DESC, [fldKillDamageID]"
        ' gives two terms, each checked on its own. An empty input yields one empty term, which
        ' fails the pattern below.
        For Each strTerm In Split(strOrderBy, ",")
            ' The pattern is anchored at both ends, so the whole term must be one of the three
            ' column names, optionally bracketed and optionally followed by ASC or DESC, with
            ' surrounding spaces allowed. IgnoreCase lets "fldkilldamageid asc" pass, while
            ' "fldKillDamageID; DELETE" fails on the semicolon and extra words.
            If Not Regex.IsMatch(strTerm, "^\s*\[?(fldKillDamageID|fldKillDamageDescription|fldKillDamageActive)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                ' A single bad term rejects the whole expression, and the message repeats the full
                ' original text, not just the failing term.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        ' The input is returned unchanged, not normalised, so its casing and brackets reach the
        ' SQL as given. Column names cannot be bound as SqlParameters, so the sort text is
        ' concatenated into the statement, and this check is what limits it to these columns.
        Return strOrderBy
    End Function

End Class
