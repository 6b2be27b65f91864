' Reads rows of the Credits table through SqlClient and returns them as a typed dataset, a typed
' data table or a single typed row. Each query selects the same eleven columns. Optional filters
' come from SqlParameter objects whose names, minus the '@', name the column to test, and the
' tests are joined with AND. The Like variants test String values with LIKE, and the Sort variants
' append an ORDER BY text after it passes CheckOrderBy. Methods taking a SqlTransaction attach it
' to the command so the read runs inside the caller's transaction, and every failure except a
' thread abort reaches the caller as an ApplicationException wrapping the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCredits
#Region "Methods"
    ''' <summary>
    ''' Rejects an ORDER BY text that is not a list of column names, each with an optional ASC or
    ''' DESC. Nothing or blank text leaves the rows unsorted. Anything else is returned unchanged
    ''' and appended to the SQL as written.
    ''' </summary>
    Private Shared Function CheckOrderBy(strOrderBy As String) As String
        ' Nothing is tested first because Regex.IsMatch throws on a Nothing input, so Nothing
        ' skips the pattern and goes straight to OrderByTerm.
        If strOrderBy IsNot Nothing AndAlso _
           Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Every caller in this file reaches this inside its Try, so this message arrives at
            ' their callers wrapped again, behind the "Error retrieving data" prefix.
            Throw New ApplicationException("Invalid ORDER BY clause.")
        End If
        Return OrderByTerm(strOrderBy)
    End Function 'CheckOrderBy

    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsRalbetoDsCredits
        Try
            Dim strSql As String
            ' Collects one condition per parameter, and an empty list means no WHERE clause at
            ' all.
            Dim asConditions As New List(Of String)
            Dim spParam As SqlParameter

            ' Each method carries its own copy of this column list, so changing the columns read
            ' means changing every copy in this file.
            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits]"

            ' Each parameter both supplies a value and names the column it filters, so a parameter
            ' can only target a column whose name it repeats exactly after the '@'.
            For Each spParam In aspParams
                ' This rejection happens before any SQL is sent, but the Catch below wraps it too,
                ' so callers see this message inside the retrieval-error text.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends, so "@OrderID" yields "[OrderID] = @OrderID", and
                ' the parameter's own name is reused as the placeholder that AddRange binds below.
                asConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & _
                                 spParam.ParameterName)
            Next spParam

            ' With no parameters the array is empty and every row of Credits is returned, while
            ' each further parameter narrows the result because the conditions are ANDed.
            If asConditions.Count > 0 Then _
            strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")

            ' The ORDER BY is appended only after the WHERE text is complete, because SQL requires
            ' the WHERE clause to come before ORDER BY.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Disposing the command and adapter as the Return leaves these blocks does not empty
            ' the dataset already filled for the caller.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds, and a query that runs longer raises a SqlException
                ' that the Catch wraps.
                cmdSelect.CommandTimeout = 15
                ' The same objects that produced the condition text are bound here, so every
                ' placeholder in the SQL has a parameter of the same name.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' A new dataset is created on each call, so callers never share the result of
                    ' an earlier read.
                    Dim dsDataSet As New clsRalbetoDsCredits
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' and leaves an already open connection open. The rows go into the dataset's
                    ' table named "Credits".
                    daAdapter.Fill(dsDataSet, "Credits")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through as they are, instead of being turned into the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Everything else, including the '@' check and an invalid sort text, becomes an
            ' ApplicationException that carries the original message and keeps the original as
            ' InnerException.
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
    End Function 'GetDataSetSort

    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsRalbetoDsCredits
        Try
            Dim strSql As String
            Dim asConditions As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If
                ' The branch depends on the runtime type of Value. Only a String gets LIKE, while
                ' numbers, dates and DBNull.Value take the equality branch, and a string without %
                ' or _ matches only the whole value.
                If TypeOf spParam.Value Is String Then
                    asConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & _
                                     spParam.ParameterName)
                Else
                    asConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & _
                                     spParam.ParameterName)
                End If
            Next spParam

            ' Values of both kinds mix freely in one WHERE clause, since each condition is chosen
            ' per parameter.
            If asConditions.Count > 0 Then _
            strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsRalbetoDsCredits
                    daAdapter.Fill(dsDataSet, "Credits")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
    End Function 'GetDataSetLike

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the sorting of GetDataSetSort, giving
    ''' "SELECT ... WHERE ... ORDER BY ..." in that order.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsRalbetoDsCredits
        Try
            Dim strSql As String
            Dim asConditions As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    asConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & _
                                     spParam.ParameterName)
                Else
                    asConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & _
                                     spParam.ParameterName)
                End If
            Next spParam

            If asConditions.Count > 0 Then _
            strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")

            ' The sort text is checked only after the parameter loop, so a bad parameter name is
            ' reported before a bad sort text.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsRalbetoDsCredits
                    daAdapter.Fill(dsDataSet, "Credits")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetDataSet, as the other dataset readers in this file do.
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
    End Function 'GetDataSetLikeSort

    ''' <summary>
    ''' Fetches the Credits rows whose CreditID equals intCreditID into a typed dataset. When
    ''' nothing matches, the dataset comes back with an empty Credits table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, intCreditID As Integer) As clsRalbetoDsCredits
        Try
            Dim strSql As String
            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits] " _
                  & "WHERE [CreditID] = @CreditID"
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so the key is sent
                ' as an int parameter.
                cmdSelect.Parameters.AddWithValue("@CreditID", intCreditID)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsRalbetoDsCredits
                    daAdapter.Fill(dsDataSet, "Credits")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
    End Function 'GetDataSet

    ''' <summary>
    ''' Same as the CreditID read above, plus an ORDER BY. CheckOrderBy runs while the SQL string is
    ''' assembled inside the Try, so a rejected sort text throws before any command exists.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, intCreditID As Integer) As clsRalbetoDsCredits
        Try
            Dim strSql As String
            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits] " _
                  & "WHERE [CreditID] = @CreditID " _
                  & "ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@CreditID", intCreditID)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsRalbetoDsCredits
                    daAdapter.Fill(dsDataSet, "Credits")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetDataSet: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
    End Function 'GetDataSetSort

    ''' <summary>
    ''' Runs the same query as GetDataSet with a CreditID and likewise returns a whole dataset, not
    ''' a single row. Only the method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlConnection, _
                                     intCreditID As Integer) As clsRalbetoDsCredits
        Try
            Dim strSql As String
            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits] " _
                  & "WHERE [CreditID] = @CreditID"
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@CreditID", intCreditID)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsRalbetoDsCredits
                    daAdapter.Fill(dsDataSet, "Credits")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetRecord: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
    End Function 'GetRecord

    ''' <summary>
    ''' Applies the same equality filtering as the parameter overload of GetDataSetSort, without the
    ''' ORDER BY. Every matching row is returned, so more than one row comes back when the
    ''' parameters match several records.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlConnection, _
                                     ParamArray aspParams() As SqlParameter) As clsRalbetoDsCredits
        Try
            Dim strSql As String
            Dim asConditions As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If
                asConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & _
                                 spParam.ParameterName)
            Next spParam

            ' When called with no parameters, this returns the whole table in the dataset.
            If asConditions.Count > 0 Then _
            strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsRalbetoDsCredits
                    daAdapter.Fill(dsDataSet, "Credits")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetRecord: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
    End Function 'GetRecord

    ''' <summary>
    ''' The LIKE counterpart of GetRecord: String values match with LIKE and other values with
    ''' equality. Its error text names GetRecord.
    ''' </summary>
    Friend Shared Function GetRecordLike(scConnection As SqlConnection, _
                                         ParamArray aspParams() As SqlParameter) As clsRalbetoDsCredits
        Try
            Dim strSql As String
            Dim asConditions As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    asConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & _
                                     spParam.ParameterName)
                Else
                    asConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & _
                                     spParam.ParameterName)
                End If
            Next spParam

            If asConditions.Count > 0 Then _
            strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsRalbetoDsCredits
                    daAdapter.Fill(dsDataSet, "Credits")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetRecord: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
    End Function 'GetRecordLike

    ''' <summary>
    ''' Reads the whole Credits table inside the caller's transaction and returns its first row, or
    ''' Nothing when the table is empty. With no ORDER BY, the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(scConnection As SqlConnection, _
                                      stTransaction As SqlTransaction) As clsRalbetoDrCredits
        ' The variable starts as Nothing, so an empty result falls through to the single Return
        ' after the Try.
        Dim drDataRow As clsRalbetoDrCredits = Nothing
        Try
            Dim strSql As String
            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits]"
            ' The transaction must belong to scConnection. SqlClient will not run a command on a
            ' connection with a pending transaction unless the command is enlisted in it, and the
            ' enlisted read also sees rows the caller changed earlier in that transaction.
            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' Every row of the query is loaded even though only the first is kept.
                    Using dtDataTable As New clsRalbetoDtCredits
                        daAdapter.Fill(dtDataTable)
                        ' The count check avoids indexing an empty Rows collection, which would
                        ' throw.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDrCredits)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetDataRow: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
        ' The Return sits after the Try, so the found row and the Nothing result for no rows leave
        ' by the same exit.
        Return drDataRow
    End Function 'GetDataRow

    Friend Shared Function GetDataRow(scConnection As SqlConnection, _
                                      stTransaction As SqlTransaction, _
                                      ParamArray aspParams() As SqlParameter) As clsRalbetoDrCredits
        Dim drDataRow As clsRalbetoDrCredits = Nothing
        Try
            Dim strSql As String
            Dim asConditions As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If
                asConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & _
                                 spParam.ParameterName)
            Next spParam

            ' With no parameters this behaves like the parameterless GetDataRow overload and
            ' returns the first row of the whole table.
            If asConditions.Count > 0 Then _
            strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtDataTable As New clsRalbetoDtCredits
                        daAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDrCredits)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetDataRow: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
        Return drDataRow
    End Function 'GetDataRow

    ''' <summary>
    ''' Returns, inside the transaction, the first row matching every parameter, with String values
    ''' compared by LIKE. A value such as "AB%" returns the first credit whose column starts with
    ''' AB, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(scConnection As SqlConnection, _
                                          stTransaction As SqlTransaction, _
                                          ParamArray aspParams() As SqlParameter) As clsRalbetoDrCredits
        Dim drDataRow As clsRalbetoDrCredits = Nothing
        Try
            Dim strSql As String
            Dim asConditions As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If
                ' As in the other Like methods, the value's runtime type, not its column, decides
                ' between LIKE and equality.
                If TypeOf spParam.Value Is String Then
                    asConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & _
                                     spParam.ParameterName)
                Else
                    asConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & _
                                     spParam.ParameterName)
                End If
            Next spParam

            If asConditions.Count > 0 Then _
            strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtDataTable As New clsRalbetoDtCredits
                        daAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDrCredits)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetDataRow: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
        Return drDataRow
    End Function 'GetDataRowLike

    ''' <summary>
    ''' Returns the row whose CreditID equals intCreditID, read inside the caller's transaction, or
    ''' Nothing when no row has that key.
    ''' </summary>
    Friend Shared Function GetDataRow(scConnection As SqlConnection, _
                                      stTransaction As SqlTransaction, _
                                      intCreditID As Integer) As clsRalbetoDrCredits
        Dim drDataRow As clsRalbetoDrCredits = Nothing
        Try
            Dim strSql As String
            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits] WHERE [CreditID] = @CreditID"

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@CreditID", intCreditID)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtDataTable As New clsRalbetoDtCredits
                        ' The query filters only on CreditID, so Rows(0) is the first of whatever
                        ' rows share that key.
                        daAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            ' The cast succeeds because the rows of clsRalbetoDtCredits are created as
                            ' clsRalbetoDrCredits.
                            drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDrCredits)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetDataRow: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
        Return drDataRow
    End Function 'GetDataRow

    ''' <summary>
    ''' Returns the whole Credits table as a typed data table read inside the transaction. An empty
    ''' table means there were no rows, never Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, _
                                        stTransaction As SqlTransaction) As clsRalbetoDtCredits
        Try
            Dim strSql As String
            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits]"
            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' The table is not in a Using block here because it is handed to the caller,
                    ' who then owns it.
                    Dim dtDataTable As New clsRalbetoDtCredits
                    daAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
    End Function 'GetDataTable

    ''' <summary>
    ''' Returns the whole table sorted by strOrderBy, read inside the transaction. A rejected sort
    ''' text throws while the SQL is built, before the command is created.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, _
                                            scConnection As SqlConnection, _
                                            stTransaction As SqlTransaction) As clsRalbetoDtCredits
        Try
            Dim strSql As String
            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits] " _
                  & "ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dtDataTable As New clsRalbetoDtCredits
                    daAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
    End Function 'GetDataTableSort

    ''' <summary>
    ''' Returns a typed table of every row equal to all given parameters, read inside the
    ''' transaction. With no parameters it returns the same rows as the parameterless GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, _
                                        stTransaction As SqlTransaction, _
                                        ParamArray aspParams() As SqlParameter) As clsRalbetoDtCredits
        Try
            Dim strSql As String
            Dim asConditions As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], " _
                  & "[CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], " _
                  & "[ApprovedByID] " _
                  & "FROM [Credits]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                End If
                asConditions.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & _
                                 spParam.ParameterName)
            Next spParam

            ' Each parameter adds one ANDed equality test, so @CompanyID = 3 alone returns every
            ' credit of company 3.
            If asConditions.Count > 0 Then _
            strSql &= " WHERE " & Join(asConditions.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dtDataTable As New clsRalbetoDtCredits
                    daAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message names GetDataTable, as the GetDataTableSort message above does.
            Throw New ApplicationException( _
                "clsRalbetoDbCredits.GetDataTable: Error retrieving data from table ""Credits"": " & _
                ex.Message, ex)
        End Try
    End Function 'GetDataTable

#End Region 'Methods

End Class 'clsRalbetoDbCredits
