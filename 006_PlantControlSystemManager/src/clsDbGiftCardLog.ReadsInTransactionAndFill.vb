' Reads rows of the GiftCardLog table into typed DataTable and DataSet objects, either through a
' caller-supplied connection and optional transaction or, in Fill and FillSort, through a
' connection opened from Connection.PcsConnectionString. Each query selects the same seven
' columns. The variants differ in their filter: none, one GiftCardLogID, or a ParamArray of
' SqlParameter objects whose names double as column names. They also differ in whether an ORDER BY
' is appended. The filter loops turn each "@Name" parameter into "[Name] = @Name", or into "[Name]
' LIKE @Name" in the Like variants when the value is a String, and join the predicates with AND.
' Any sort text passes through ValidatedGiftCardLogOrderBy before it is concatenated, and failures
' in the reading methods reach callers wrapped in ApplicationException, except thread aborts,
' which are rethrown unchanged.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbGiftCardLog

    ' *************************************************************************************************************************
    ' GetDataTableLike:
    '      Returns a strongly-typed DataTable consisting of data from table "GiftCardLog"
    '      filtered by Parameters provided by the user.
    ' *************************************************************************************************************************
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCardLog
        ' Everything below runs inside this Try, including the '@' check and the parameter loop,
        ' so even a malformed parameter name reaches the caller as an ApplicationException with
        ' the "clsDbGiftCardLog.GetDataTable:" prefix, with the first exception kept in
        ' InnerException.
        Try
            ' Assigned only inside the inner Using, so the Return after both blocks is reached
            ' only when Fill has completed without throwing.
            Dim dtDataTable As clsDtGiftCardLog
            Dim strSQL As String
            ' Holds one predicate per SqlParameter, in argument order. With no parameters the list
            ' stays empty, no WHERE is added, and every row of GiftCardLog comes back.
            Dim aWhereColumns As New List(Of String)
            ' The seven columns are named explicitly. The adapter matches result columns to the
            ' typed table's columns by name, so a column added here needs a matching column in
            ' clsDtGiftCardLog; otherwise Fill appends it as an extra column under the adapter's
            ' default MissingSchemaAction.Add.
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog]"
            '
            '....Add Selection List Criteria, if any
            '
            For Each spParam As SqlParameter In aspParams
                ' The parameter name serves twice: as the placeholder in the SQL text and, with
                ' the '@' stripped, as the column name. A name without the leading '@' would not
                ' be a parameter reference in the statement, so it is rejected before any
                ' predicate is built.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                                                        & "Parameter: " & spParam.ParameterName)
                End If
                ' The runtime type of Value decides the operator. Only a String selects LIKE;
                ' numbers, Guid, DateTime, DBNull.Value and an unset Value (Nothing) all take the
                ' equality branch. Example: @Operation with value "Add%" yields "[Operation] LIKE
                ' @Operation" and matches every Operation starting with Add, while "Add" with no
                ' wildcard matches only that exact text.
                If TypeOf spParam.Value Is String Then
                    '....Add criteria to handle raw strings for pattern-matching.
                    aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Trim strips '@' from both ends, so "@GiftCardID" becomes "[GiftCardID] =
                    ' @GiftCardID". The stripped name is not checked against the SELECT list, so a
                    ' name that is not a GiftCardLog column makes SQL Server reject the statement.
                    ' A DBNull.Value parameter produces "= NULL", which matches no rows under SQL
                    ' Server's default ANSI_NULLS setting.
                    aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '
            '....Add Selection List Criteria, if any
            '
            If aWhereColumns.Count > 0 Then
                ' The criteria are AND-ed, so a row must satisfy every parameter. Parameters
                ' @GiftCardID and @Operation give "... FROM [GiftCardLog] WHERE [GiftCardID] =
                ' @GiftCardID AND [Operation] LIKE @Operation".
                strSQL &= " WHERE " & Join(aWhereColumns.ToArray, " AND ")
            End If
            '
            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. The caller's aspParams array is then attached with
                ' AddRange, which makes this command's collection the owner of each SqlParameter.
                ' A parameter object already held by another command's collection makes AddRange
                ' throw, so each call needs fresh SqlParameter instances. stTransaction may be
                ' Nothing; when it is given, it must belong to scConnection or execution fails.
                cmd.CommandTimeout = 30
                '
                '...Add parameters
                '
                cmd.Parameters.AddRange(aspParams)
                '
                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the table
                    '
                    dtDataTable = New clsDtGiftCardLog
                    ' Fill opens scConnection when it arrives closed and closes it again
                    ' afterwards, and it leaves an already open connection open. When nothing
                    ' matches, the result is an empty table, never Nothing.
                    da.Fill(dtDataTable)
                End Using
            End Using
            '
            '....Return filled table
            '
            Return dtDataTable
        Catch excTA As System.Threading.ThreadAbortException
            ' Rethrown as is, so outer handlers see the abort itself rather than an
            ' ApplicationException wrapping it. This Catch must stay ahead of the general one,
            ' because the first matching Catch wins.
            Throw
        Catch excA As Exception
            ' Any other failure is wrapped with the table name and the original message, from SQL
            ' errors to the '@' check above. The original stays in InnerException for callers that
            ' need the SqlException details.
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function

    ' *************************************************************************************************************************
    ' GetDataTableLikeSort:
    '      Returns a strongly-typed DataTable consisting of data from table "GiftCardLog"
    '      filtered by Where clause and sorted by specified field/order by criteria provided by the user.
    ' *************************************************************************************************************************
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCardLog
        ' Builds the same filter as GetDataTableLike, plus a validated ORDER BY. A sort is
        ' required here: Nothing or an empty string fails validation and surfaces as the wrapped
        ' ApplicationException.
        Try
            Dim dtDataTable As clsDtGiftCardLog
            Dim strSQL As String
            Dim aWhereColumns As New List(Of String)
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog]"
            '
            '....Add Selection List Criteria, if any
            '
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                                                        & "Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataTableLike, a String value chooses LIKE and any other value chooses
                ' equality. Each Like variant builds these predicates on its own, so a change to
                ' this rule has to be made in every one of them.
                If TypeOf spParam.Value Is String Then
                    '....Add criteria to handle raw strings for pattern-matching.
                    aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '
            '....Add Selection List Criteria, if any
            '
            If aWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereColumns.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE because SQL requires it last. The text
            ' is validated and then inserted verbatim, since column names in a sort cannot be
            ' supplied as parameters. Example: "TimestampUTC DESC, GiftCardID" gives "... WHERE
            ' [GiftCardID] = @GiftCardID ORDER BY TimestampUTC DESC, GiftCardID".
            strSQL &= " ORDER BY " & ValidatedGiftCardLogOrderBy(strOrderBy)
            '
            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The same parameter ownership rule applies as in GetDataTableLike: the array
                ' passed in becomes owned by this command's collection.
                cmd.CommandTimeout = 30
                '
                '...Add parameters
                '
                cmd.Parameters.AddRange(aspParams)
                '
                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the table
                    '
                    dtDataTable = New clsDtGiftCardLog
                    ' Rows arrive in the ORDER BY sequence, and a freshly created DataTable keeps
                    ' insertion order, so callers can walk Rows without sorting again.
                    da.Fill(dtDataTable)
                End Using
            End Using
            '
            '....Return filled table
            '
            Return dtDataTable
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function


    ''' <summary>
    ''' Looks up rows by GiftCardLogID alone, with the key passed as a parameter rather than
    ''' concatenated into the text. The result holds the rows whose GiftCardLogID equals the
    ''' argument, and an absent ID gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidGiftCardLogID As Guid) As clsDtGiftCardLog
        Try
            Dim dtDataTable As clsDtGiftCardLog
            Dim strSQL As String
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                      "FROM [GiftCardLog] " & _
                      "WHERE [GiftCardLogID] = @GiftCardLogID"

            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' AddWithValue infers the SQL type from the Guid argument as uniqueidentifier, so
                ' no explicit SqlDbType is set. The name given there must match the @GiftCardLogID
                ' placeholder in strSQL exactly.
                cmd.CommandTimeout = 30
                '
                '...Add parameters
                '
                cmd.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)
                '
                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the table
                    '
                    dtDataTable = New clsDtGiftCardLog
                    ' When the ID is absent the table is empty rather than Nothing, so callers
                    ' test Rows.Count.
                    da.Fill(dtDataTable)
                End Using
            End Using

            '....Return filled table
            '
            Return dtDataTable
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function

    ' *************************************************************************************************************************
    ' GetDataTableSort:
    '      Returns a strongly-typed DataTable consisting of data from table "GiftCardLog"
    '      filtered by Where clause and sorted by specified field/order by criteria provided by the user.
    ' *************************************************************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal guidGiftCardLogID As Guid) As clsDtGiftCardLog
        Try
            Dim dtDataTable As clsDtGiftCardLog
            Dim strSQL As String
            ' The ordering applies only to the rows sharing this GiftCardLogID. The sort text is
            ' validated while the string is built, so an invalid expression throws before the
            ' command exists and is wrapped by the Catch below.
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                       "FROM [GiftCardLog] " & _
                       "WHERE [GiftCardLogID] = @GiftCardLogID " & _
                       "ORDER BY " & ValidatedGiftCardLogOrderBy(strOrderBy)

            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                '
                '...Add parameters
                '
                cmd.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)

                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the table
                    '
                    dtDataTable = New clsDtGiftCardLog
                    da.Fill(dtDataTable)
                End Using
            End Using

            '....Return filled table
            '
            Return dtDataTable
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole GiftCardLog table, unfiltered and unsorted, into a new typed DataSet, so the
    ''' result grows with the table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsGiftCardLog
        Try
            Dim dsDataSet As clsDsGiftCardLog
            Dim strSQL As String
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog]"
            '
            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                '
                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the DataSet
                    '
                    dsDataSet = New clsDsGiftCardLog
                    ' The second argument names the target table, so rows land in the DataSet
                    ' table called GiftCardLog. If the DataSet had no table of that name, Fill
                    ' would create one instead of failing.
                    da.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using
            '
            '....Return filled DataSet
            '
            Return dsDataSet
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function


    ' *************************************************************************************************************************
    ' GetDataSetSort:
    '      Returns a strongly-typed DataSet consisting of data from table "GiftCardLog"
    '      sorted by specified field/order by criteria provided by the user.
    ' *************************************************************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsGiftCardLog
        ' Whole table, sorted. No WHERE is built, so ORDER BY follows FROM directly.
        Try
            Dim dsDataSet As clsDsGiftCardLog
            Dim strSQL As String
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog]"
            ' Example: strOrderBy "NewBalance DESC" yields "SELECT ... FROM [GiftCardLog] ORDER BY
            ' NewBalance DESC". A value containing ';' or '-' fails validation, because the
            ' pattern allows neither character.
            strSQL &= " ORDER BY " & ValidatedGiftCardLogOrderBy(strOrderBy)
            '
            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                '
                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the DataSet
                    '
                    dsDataSet = New clsDsGiftCardLog
                    da.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using
            '
            '....Return filled DataSet
            '
            Return dsDataSet
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function


    ' *************************************************************************************************************************
    ' GetDataSet:
    '      Returns a strongly-typed DataSet consisting of data from table "GiftCardLog"
    '      filtered by Parameters provided by the user.
    ' *************************************************************************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        ' This ParamArray overload of GetDataSet is the equality-only counterpart of
        ' GetDataSetLike. Given an empty array, it adds no WHERE and returns every row, just as
        ' the parameterless overload does.
        Try
            Dim dsDataSet As clsDsGiftCardLog
            Dim strSQL As String
            Dim aWhereColumns As New List(Of String)
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog]"
            '
            '....Add Selection List Criteria, if any
            '
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                                                        & "Parameter: " & spParam.ParameterName)
                End If
                ' Every parameter becomes an equality test here, strings included. A value such as
                ' "Add%" therefore matches only rows whose Operation is exactly "Add%"; pattern
                ' matching needs GetDataSetLike or GetDataSetLikeSort.
                aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            '
            '....Add Selection List Criteria, if any
            '
            If aWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereColumns.ToArray, " AND ")
            End If
            '
            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' When scConnection arrives closed, Fill opens and closes it itself. When
                ' stTransaction is set, the connection must already be open, because a transaction
                ' exists only on an open connection.
                cmd.CommandTimeout = 30
                '
                '...Add parameters
                '
                cmd.Parameters.AddRange(aspParams)
                '
                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the DataSet
                    '
                    dsDataSet = New clsDsGiftCardLog
                    ' The predicates and the parameters come from the same array, so every
                    ' placeholder in strSQL has its value in cmd.Parameters.
                    da.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using
            '
            '....Return filled DataSet
            '
            Return dsDataSet
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function
    ' *************************************************************************************************************************
    ' GetDataSetSort:
    '      Returns a strongly-typed DataSet consisting of data from table "GiftCardLog"
    '      sorted by specified field/order by criteria provided by the user.
    ' *************************************************************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        ' Builds the same equality-only filter as the GetDataSet ParamArray overload, followed by
        ' a validated ORDER BY.
        Try
            Dim dsDataSet As clsDsGiftCardLog
            Dim strSQL As String
            Dim aWhereColumns As New List(Of String)
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog]"
            '
            '....Add Selection List Criteria, if any
            '
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                                                        & "Parameter: " & spParam.ParameterName)
                End If
                aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            '
            '....Add Selection List Criteria, if any
            '
            If aWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereColumns.ToArray, " AND ")
            End If
            ' Validation runs after the WHERE is built but before the command is created, so a bad
            ' sort expression costs no database round trip.
            strSQL &= " ORDER BY " & ValidatedGiftCardLogOrderBy(strOrderBy)
            '
            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                '
                '...Add parameters
                '
                cmd.Parameters.AddRange(aspParams)
                '
                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the DataSet
                    '
                    dsDataSet = New clsDsGiftCardLog
                    da.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using
            '
            '....Return filled DataSet
            '
            Return dsDataSet
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function


    ' *************************************************************************************************************************
    ' GetDataSetLike:
    '      Returns a strongly-typed DataSet consisting of data from table "GiftCardLog"
    '      filtered by Parameters provided by the user.
    ' *************************************************************************************************************************
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        ' DataSet counterpart of GetDataTableLike: it builds the same predicates, but the results
        ' go into a new clsDsGiftCardLog under the table name GiftCardLog.
        Try
            Dim dsDataSet As clsDsGiftCardLog
            Dim strSQL As String
            Dim aWhereColumns As New List(Of String)
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog]"
            '
            '....Add Selection List Criteria, if any
            '
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                                                        & "Parameter: " & spParam.ParameterName)
                End If
                ' Example: @GiftCardID holding a Guid and @Operation holding "%Deduct%" give
                ' "[GiftCardID] = @GiftCardID AND [Operation] LIKE @Operation". That returns the
                ' card's entries whose Operation contains Deduct anywhere.
                If TypeOf spParam.Value Is String Then
                    '....Add criteria to handle raw strings for pattern-matching.
                    aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '
            '....Add Selection List Criteria, if any
            '
            If aWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereColumns.ToArray, " AND ")
            End If
            '
            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                '
                '...Add parameters
                '
                cmd.Parameters.AddRange(aspParams)
                '
                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the DataSet
                    '
                    dsDataSet = New clsDsGiftCardLog
                    da.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using
            '
            '....Return filled DataSet
            '
            Return dsDataSet
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function
    ' *************************************************************************************************************************
    ' GetDataSetLikeSort:
    '      Returns a strongly-typed DataSet consisting of data from table "GiftCardLog"
    '      filtered by Parameters provided by the user, sorted by specified field/order by criteria provided by the user.
    ' *************************************************************************************************************************
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        ' Combines the Like filter with a validated sort; it matches GetDataTableLikeSort but
        ' returns a DataSet.
        Try
            Dim dsDataSet As clsDsGiftCardLog
            Dim strSQL As String
            Dim aWhereColumns As New List(Of String)
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog]"
            '
            '....Add Selection List Criteria, if any
            '
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                                                        & "Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    '....Add criteria to handle raw strings for pattern-matching.
                    aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '
            '....Add Selection List Criteria, if any
            '
            If aWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereColumns.ToArray, " AND ")
            End If
            ' Example: a single @GiftCardID parameter and strOrderBy "TimestampUTC" give "...
            ' WHERE [GiftCardID] = @GiftCardID ORDER BY TimestampUTC", which lists that card's
            ' entries in ascending time order.
            strSQL &= " ORDER BY " & ValidatedGiftCardLogOrderBy(strOrderBy)
            '
            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                '
                '...Add parameters
                '
                cmd.Parameters.AddRange(aspParams)
                '
                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the DataSet
                    '
                    dsDataSet = New clsDsGiftCardLog
                    da.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using
            '
            '....Return filled DataSet
            '
            Return dsDataSet
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function


    ' *************************************************************************************************************************
    ' GetDataSet:
    '      Returns a strongly-typed DataSet consisting of data from table "GiftCardLog"
    '      filtered by the User's data-field entry.
    ' *************************************************************************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal guidGiftCardLogID As Guid) As clsDsGiftCardLog
        ' Key lookup that returns a DataSet. Its query and parameter are the same as in the
        ' GetRecord overload that takes a Guid; only the prefix of the wrapped error message
        ' differs.
        Try
            Dim dsDataSet As clsDsGiftCardLog
            Dim strSQL As String
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog] " & _
                    "WHERE [GiftCardLogID] = @GiftCardLogID"
            '
            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                '
                '...Add parameters
                '
                cmd.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)

                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the DataSet
                    '
                    dsDataSet = New clsDsGiftCardLog
                    da.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using
            '
            '....Return filled DataSet
            '
            Return dsDataSet
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function

    ' *************************************************************************************************************************
    ' GetRecord:
    '      Returns a strongly-typed DataSet consisting of exactly one record from table "GiftCardLog"
    '      filtered by the User's data-field entry.
    ' *************************************************************************************************************************
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal guidGiftCardLogID As Guid) As clsDsGiftCardLog
        ' Returns whatever rows match the GiftCardLogID, since the query sets no row limit of its
        ' own. An unknown ID gives a DataSet whose GiftCardLog table is empty.
        Try
            Dim dsDataSet As clsDsGiftCardLog
            Dim strSQL As String
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog] " & _
                    "WHERE [GiftCardLogID] = @GiftCardLogID"
            '
            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                '
                '...Add parameters
                '
                cmd.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)

                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the DataSet
                    '
                    dsDataSet = New clsDsGiftCardLog
                    da.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using
            '
            '....Return filled DataSet
            '
            Return dsDataSet
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            ' The message prefix names GetRecord, which lets a log line be traced to this method
            ' rather than to the GetDataSet overloads with the same query.
            Throw New ApplicationException("clsDbGiftCardLog.GetRecord: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function

    ' *************************************************************************************************************************
    ' GetRecord:
    '      Returns a strongly-typed DataSet consisting of exactly one record from table "GiftCardLog"
    '      filtered by Parameters provided by the user.
    ' *************************************************************************************************************************
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        ' Equality-only ParamArray lookup. The WHERE alone decides how many rows come back, and
        ' with no parameters the whole table is returned.
        Try
            Dim dsDataSet As clsDsGiftCardLog
            Dim strSQL As String
            Dim aWhereColumns As New List(Of String)
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog]"
            '
            '....Add Selection List Criteria, if any
            '
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                                                        & "Parameter: " & spParam.ParameterName)
                End If
                ' Strings are compared with equality here too, so only exact values match;
                ' GetRecordLike is the pattern-matching form.
                aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            '
            '....Add Selection List Criteria, if any
            '
            If aWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereColumns.ToArray, " AND ")
            End If
            '
            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                '
                '...Add parameters
                '
                cmd.Parameters.AddRange(aspParams)
                '
                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the DataSet
                    '
                    dsDataSet = New clsDsGiftCardLog
                    da.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using
            '
            '....Return filled DataSet
            '
            Return dsDataSet
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetRecord: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function

    ' *************************************************************************************************************************
    ' GetRecordLike:
    '      Returns a strongly-typed DataSet consisting of exactly one record from table "GiftCardLog"
    '      filtered by Parameters provided by the user.
    ' *************************************************************************************************************************
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog
        ' LIKE-capable variant of GetRecord, using the same String-versus-other rule as the other
        ' Like methods. With a pattern value it can return any number of rows.
        Try
            Dim dsDataSet As clsDsGiftCardLog
            Dim strSQL As String
            Dim aWhereColumns As New List(Of String)
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog]"
            '
            '....Add Selection List Criteria, if any
            '
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                                                        & "Parameter: " & spParam.ParameterName)
                End If
                ' Example: @Operation set to "Add%" selects LIKE, while @GiftCardLogID set to a
                ' Guid selects equality.
                If TypeOf spParam.Value Is String Then
                    '....Add criteria to handle raw strings for pattern-matching.
                    aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '
            '....Add Selection List Criteria, if any
            '
            If aWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereColumns.ToArray, " AND ")
            End If
            '
            '....Create a Command Object
            '
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                '
                '...Add parameters
                '
                cmd.Parameters.AddRange(aspParams)
                '
                '....Create a DataAdapter
                '
                Using da As New SqlDataAdapter(cmd)
                    '
                    '....Fill the DataSet
                    '
                    dsDataSet = New clsDsGiftCardLog
                    da.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using
            '
            '....Return filled DataSet
            '
            Return dsDataSet
        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetRecord: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Function

    ' *************************************************************************************************************************
    ' Fill: 
    '      Fill all data in table "GiftCardLog" into the specified data set.  
    ' *************************************************************************************************************************
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Fills a DataSet the caller owns, so rows are added to whatever it already holds. If the
        ' target table has no primary key, a second call appends duplicates; if it has one,
        ' matching rows are refreshed. The DataSet does not have to be typed, because Fill creates
        ' a GiftCardLog table when none exists.
        Try
            Dim strSQL As String
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog]"

            ' Opens its own connection from Connection.PcsConnectionString and passes no
            ' transaction to the command, so this read cannot take part in a caller's transaction.
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the adapter runs. The adapter leaves a
                ' connection it did not open in the state it found it, so the connection stays
                ' open until the explicit Close below.
                cnConnection.Open()

                '
                '....Create a Command Object
                '
                Using cmd As New SqlCommand(strSQL, cnConnection)
                    cmd.CommandTimeout = 30
                    '
                    '....Create a DataAdapter
                    '
                    Using da As New SqlDataAdapter(cmd)
                        '
                        '....Fill the DataSet
                        '
                        da.Fill(dsDataSet, "GiftCardLog")
                    End Using
                End Using
                ' Close returns the connection to the pool on the normal path. End Using disposes
                ' it on every path, including when Fill throws.
                cnConnection.Close()
            End Using

        Catch excTA As System.Threading.ThreadAbortException
            ' Rethrown unchanged, for the same reason as in the reading methods above.
            Throw
        Catch excA As Exception
            ' Connection failures, such as a bad connection string or an unreachable server,
            ' surface here wrapped together with any query error.
            Throw New ApplicationException("clsDbGiftCardLog.Fill: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Sub

    ' *************************************************************************************************************************
    ' FillSort: 
    '      Fill all data in table "GiftCardLog" into the specified data set.   
    '      Sorted by specified field/order by criteria provided by the user.
    ' *************************************************************************************************************************
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' Same as Fill, but with a validated ORDER BY. The sort check runs while strSQL is built,
        ' so an invalid expression throws before any connection is opened.
        Try
            Dim strSQL As String
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                    "FROM [GiftCardLog] " & _
                    "ORDER BY " & ValidatedGiftCardLogOrderBy(strOrderBy)

            ' Uses its own pooled connection, as Fill does, so the sorted read also stays outside
            ' any caller transaction.
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                '
                '....Create a Command Object
                '
                Using cmd As New SqlCommand(strSQL, cnConnection)
                    cmd.CommandTimeout = 30
                    '
                    '....Create a DataAdapter
                    '
                    Using da As New SqlDataAdapter(cmd)
                        '
                        '....Fill the DataSet
                        '
                        da.Fill(dsDataSet, "GiftCardLog")
                    End Using
                End Using
                cnConnection.Close()
            End Using

        Catch excTA As System.Threading.ThreadAbortException
            Throw
        Catch excA As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Fill: Error retrieving data from table ""GiftCardLog"": " & excA.Message, excA)
        End Try
    End Sub

    ' *************************************************************************************************************************
    ' ValidatedGiftCardLogOrderBy:
    '      Accepts only a list of column names, each optionally followed by ASC or DESC.
    ' *************************************************************************************************************************
    Private Shared Function ValidatedGiftCardLogOrderBy(ByVal strOrderBy As String) As String
        ' The pattern accepts one or more comma-separated terms, matched regardless of case. Each
        ' term is a run of word characters, optionally in square brackets and optionally qualified
        ' with dotted prefixes such as "[GiftCardLog].[NewBalance]", and may be followed by ASC or
        ' DESC. Whitespace is allowed around commas and at the ends. "TimestampUTC desc,
        ' GiftCardID" passes, while "NewBalance DESC;" and "" fail. OrElse rejects Nothing before
        ' Regex.IsMatch is reached.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, _
                "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
                RegexOptions.IgnoreCase) Then
            ' The message includes the rejected text. The reading methods that call this wrap the
            ' ArgumentException in their ApplicationException, keeping it as InnerException.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' The input is returned unchanged, spacing and case included. Only its shape is checked,
        ' not whether the named columns exist, so an unknown column passes here and is rejected by
        ' SQL Server when the query runs.
        Return strOrderBy
    End Function

End Class
