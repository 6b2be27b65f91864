' Reads the fldSizeID, fldSizeDescription, fldSizeActive and fldSizeValue columns of the Size
' table into a DataSet table named "Size". The Get functions run on a connection and transaction
' the caller owns and return a new clsDsSize. The Fill subs open their own connection from
' Connection.PcsConnectionString and add rows to a dataset the caller passes in. The filter
' overloads turn each SqlParameter into a WHERE term on the column named by that parameter, joined
' with AND. The Like variants use LIKE for string values, and the Sort variants append an ORDER BY
' that BuildOrderBy checks against the table's own column names.
Option Explicit On

Imports System.Data.SqlClient

Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbSize

    ''' <summary>
    ''' Returns all rows of Size in the order given by strOrderBy, read through the caller's
    ''' connection and transaction. The connection must already be open for the transaction to
    ''' exist, and it is left open afterwards. When no rows exist, the result is still a clsDsSize
    ''' whose Size table simply has no rows, never Nothing.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsSize
        'Retrieve data from database
        Try
            Dim strSql As String
            ' BuildOrderBy runs inside the Try, so a rejected sort expression reaches the caller
            ' wrapped by the Catch below. Example: "fldSizeValue desc" gives "... FROM [Size]
            ' ORDER BY [fldSizeValue] DESC".
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size] ORDER BY " & BuildOrderBy(strOrderBy)
            ' stTransaction is attached to the command because SqlClient refuses to run a command
            ' that lacks the transaction while its connection has a pending local transaction.
            ' Reading inside the transaction also lets the query see rows the transaction has
            ' changed but not yet committed.
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                'Set command timeout (seconds)
                cmd.CommandTimeout = 30
                ' The adapter only wraps cmd. Fill finds the connection already open, so it leaves
                ' it open for the caller's later work in the same transaction.
                Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                    'Fill dataset
                    GetDataSetSort = New clsDsSize
                    ' The return variable is set before Fill, but any failure ends in a throw from
                    ' the Catch, so a caller never receives a half-filled dataset.
                    adapt.Fill(GetDataSetSort, "Size")
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) _
                                     As clsDsSize
        'Retrieve data from database
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            ' Collects one SQL condition per parameter, in the order the parameters were passed.
            Dim asrParams As New List(Of String)
            ' Example: @fldSizeActive = True and @fldSizeValue = 10 make "... FROM [Size] WHERE
            ' [fldSizeActive] = @fldSizeActive AND [fldSizeValue] = @fldSizeValue". The column is
            ' the parameter name with '@' trimmed from both ends, so a name that is not a Size
            ' column is only rejected when SQL Server runs the query.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size]"
            'Add where
            For Each spParam In aspParams
                'Validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the general Catch wraps it again and the
                    ' caller sees it prefixed with the data-access message, with this exception as
                    ' InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add where criteria to array list
                asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            'Add where criteria to sql statement
            If asrParams.Count > 0 Then strSql &= " WHERE " & Join(asrParams.ToArray, " AND ")
            ' The caller's own SqlParameter objects are added to the command unchanged, so their
            ' names line up one to one with the placeholders written into the WHERE text above.
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                'Set command timeout (seconds)
                cmd.CommandTimeout = 30
                'Add parameters
                cmd.Parameters.AddRange(aspParams)
                Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                    'Fill dataset
                    GetDataSet = New clsDsSize
                    adapt.Fill(GetDataSet, "Size")
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same equality filtering as the ParamArray GetDataSet, followed by the validated ORDER BY
    ''' from BuildOrderBy, all on the caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSize
        'Retrieve data from database
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim asrParams As New List(Of String)

            ' Base query without a sort. ORDER BY is appended only after any WHERE, because SQL
            ' requires that order.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size]"
            'Add where
            For Each spParam In aspParams
                'Validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown before the sort is built. As in the other overloads, the Catch below
                    ' wraps it.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add where criteria to array list
                asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            'Add where criteria to sql statement
            If asrParams.Count > 0 Then
                ' Example: one parameter @fldSizeActive gives " WHERE [fldSizeActive] =
                ' @fldSizeActive". The ORDER BY then follows it.
                strSql &= " WHERE " & Join(asrParams.ToArray, " AND ")
            End If
            ' Appended whether or not a WHERE was added, so the sort applies to the filtered rows
            ' or to the whole table. A null or empty strOrderBy is rejected by BuildOrderBy.
            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                'Set command timeout (seconds)
                cmd.CommandTimeout = 30
                'Add parameters
                cmd.Parameters.AddRange(aspParams)
                Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                    'Fill dataset
                    GetDataSetSort = New clsDsSize
                    adapt.Fill(GetDataSetSort, "Size")
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) _
                                     As clsDsSize
        'Retrieve data from database
        Try
            ' The per-parameter choice between LIKE and '=' is made from the runtime type of
            ' spParam.Value, not from the parameter's SqlDbType.
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim asrParams As New List(Of String)
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size]"
            'Add where
            For Each spParam In aspParams
                'Validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Name check happens before the LIKE or '=' choice, so a bad name fails
                    ' whatever its value.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add where criteria to array list
                If TypeOf spParam.Value Is String Then
                    ' Example: "[fldSizeDescription] LIKE @fldSizeDescription". Matching then
                    ' follows the column's collation, so case sensitivity depends on the database.
                    asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Every non-string value takes the '=' form. That includes Nothing and
                    ' DBNull.Value, since neither is a String. An '=' against NULL matches no rows
                    ' under SQL Server's default ANSI_NULLS setting.
                    asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add where criteria to sql statement
            If asrParams.Count > 0 Then strSql &= " WHERE " & Join(asrParams.ToArray, " AND ")
            ' Runs on the caller's connection and transaction, exactly as in GetDataSet.
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                'Set command timeout (seconds)
                cmd.CommandTimeout = 30
                'Add parameters
                cmd.Parameters.AddRange(aspParams)
                Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                    'Fill dataset
                    GetDataSetLike = New clsDsSize
                    ' Same fill step as the other Get functions, so the LIKE and '=' rows land in
                    ' the same "Size" table.
                    adapt.Fill(GetDataSetLike, "Size")
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equality filtering of GetDataSetLike with the validated ORDER BY, on
    ''' the caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsSize
        'Retrieve data from database
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim asrParams As New List(Of String)

            ' The filter terms are built exactly as in GetDataSetLike. Only the ORDER BY appended
            ' afterwards differs.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size]"
            'Add where
            For Each spParam In aspParams
                'Validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add where criteria to array list
                If TypeOf spParam.Value Is String Then
                    ' String value, so LIKE. For example, "%mm" with @fldSizeDescription matches
                    ' descriptions ending in "mm".
                    asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add where criteria to sql statement
            If asrParams.Count > 0 Then
                ' The WHERE must be in place before the ORDER BY is appended on the next step.
                strSql &= " WHERE " & Join(asrParams.ToArray, " AND ")
            End If
            ' Example: a LIKE on @fldSizeDescription plus sort "fldSizeValue" ends the query with
            ' "... WHERE [fldSizeDescription] LIKE @fldSizeDescription ORDER BY [fldSizeValue]".
            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                'Set command timeout (seconds)
                cmd.CommandTimeout = 30
                'Add parameters
                cmd.Parameters.AddRange(aspParams)
                Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                    'Fill dataset
                    GetDataSetLikeSort = New clsDsSize
                    adapt.Fill(GetDataSetLikeSort, "Size")
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetches rows whose fldSizeID equals the given Long, using a fixed parameterized query on the
    ''' caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                       ByVal lngfldSizeID As Long) As clsDsSize
        'Retrieve data from database
        Try
            Dim strSql As String
            ' The id travels only as @fldSizeID, never as SQL text. AddWithValue infers
            ' SqlDbType.BigInt from the Long.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size] WHERE [fldSizeID] = @fldSizeID"
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                'Set command timeout (seconds)
                cmd.CommandTimeout = 30
                'Add parameters
                cmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                    'Fill dataset
                    GetDataSet = New clsDsSize
                    ' An id with no row yields an empty Size table rather than an exception. The
                    ' caller must check the row count.
                    adapt.Fill(GetDataSet, "Size")
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same SQL and steps as GetDataSet(Long), and only the error message prefix differs.
    ''' It still returns a whole dataset, so the caller reads the row from its Size table and must
    ''' handle that table being empty.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                       ByVal lngfldSizeID As Long) As clsDsSize
        'Retrieve data from database
        Try
            Dim strSql As String
            ' Same query text as in GetDataSet(Long), so both return identical rows for the same
            ' id.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size] WHERE [fldSizeID] = @fldSizeID"
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                'Set command timeout (seconds)
                cmd.CommandTimeout = 30
                'Add parameters
                cmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                    'Fill dataset
                    GetRecord = New clsDsSize
                    adapt.Fill(GetRecord, "Size")
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.GetRecord: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same equality WHERE building as the ParamArray GetDataSet. Several parameters narrow the
    ''' result with AND, and none returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) _
                                     As clsDsSize
        'Retrieve data from database
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim asrParams As New List(Of String)
            ' Each parameter must name a Size column once its '@' is trimmed, because that name is
            ' used directly as the column in the WHERE.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size]"
            'Add where
            For Each spParam In aspParams
                'Validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add where criteria to array list
                asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            'Add where criteria to sql statement
            If asrParams.Count > 0 Then strSql &= " WHERE " & Join(asrParams.ToArray, " AND ")
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                'Set command timeout (seconds)
                cmd.CommandTimeout = 30
                'Add parameters
                cmd.Parameters.AddRange(aspParams)
                Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                    'Fill dataset
                    GetRecord = New clsDsSize
                    adapt.Fill(GetRecord, "Size")
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.GetRecord: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same LIKE-or-equality choice as GetDataSetLike, with the GetRecord error prefix. String
    ''' values need their own wildcards to match more than an exact value.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlParameter) _
                                     As clsDsSize
        'Retrieve data from database
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim asrParams As New List(Of String)
            ' Filter terms are added exactly as in GetDataSetLike, one per parameter, in the order
            ' they were passed.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size]"
            'Add where
            For Each spParam In aspParams
                'Validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add where criteria to array list
                If TypeOf spParam.Value Is String Then
                    asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add where criteria to sql statement
            If asrParams.Count > 0 Then strSql &= " WHERE " & Join(asrParams.ToArray, " AND ")
            Using cmd As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                'Set command timeout (seconds)
                cmd.CommandTimeout = 30
                'Add parameters
                cmd.Parameters.AddRange(aspParams)
                Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                    'Fill dataset
                    GetRecordLike = New clsDsSize
                    adapt.Fill(GetRecordLike, "Size")
                End Using
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.GetRecord: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Function

    ' DESCRIPTION:  Fill a dataset with the data from the database
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        'Retrieve data from database
        Try
            ' Unlike the Get functions, the Fill subs open a connection of their own and use no
            ' transaction, so they do not see another connection's uncommitted changes.
            ' DataAdapter.Fill appends to the existing "Size" table of dsDataSet. If that table
            ' has a primary key, matching rows are refreshed; if not, calling twice duplicates the
            ' rows.
            Dim strSql As String
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size]"
            ' The Using disposes the connection even when Open or Fill throws. The explicit Close
            ' further down runs only on success.
            Using cnSqlConnect As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' The connection must be open before the command runs. The Fill subs open it here
                ' instead of relying on the adapter.
                cnSqlConnect.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, cnSqlConnect)
                    'Set command timeout (seconds)
                    cmd.CommandTimeout = 30
                    Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                        'Fill dataset
                        adapt.Fill(dsDataSet, "Size")
                    End Using
                End Using
                ' Closing before the Using ends returns the connection just as Dispose would. Both
                ' calls on the same connection are harmless.
                cnSqlConnect.Close()
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills dsDataSet with every Size row in the validated order, on a private connection. The
    ''' sort is checked before any connection is opened.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        'Retrieve data from database
        Try
            Dim strSql As String
            ' BuildOrderBy runs before the connection is created, so an invalid sort throws
            ' without ever opening a connection.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size] ORDER BY " & BuildOrderBy(strOrderBy)
            Using cnSqlConnect As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSqlConnect.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, cnSqlConnect)
                    'Set command timeout (seconds)
                    cmd.CommandTimeout = 30
                    Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                        'Fill dataset
                        adapt.Fill(dsDataSet, "Size")
                    End Using
                End Using
                ' Reached only after a successful fill. On failure, Dispose closes the connection
                ' instead.
                cnSqlConnect.Close()
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        'Retrieve data from database
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim asrParams As New List(Of String)
            ' With no parameters, the query stays unfiltered and every Size row is appended to
            ' dsDataSet.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size]"
            'Add where
            For Each spParam In aspParams
                'Validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add where criteria to array list
                asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            'Add where criteria to sql statement
            If asrParams.Count > 0 Then strSql &= " WHERE " & Join(asrParams.ToArray, " AND ")
            ' The connection is opened only after the parameter names pass the '@' check, so a bad
            ' name fails without opening a connection.
            Using cnSqlConnect As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSqlConnect.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, cnSqlConnect)
                    'Set command timeout (seconds)
                    cmd.CommandTimeout = 30
                    'Add parameters
                    cmd.Parameters.AddRange(aspParams)
                    Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                        'Fill dataset
                        adapt.Fill(dsDataSet, "Size")
                    End Using
                End Using
                cnSqlConnect.Close()
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus validated sort on a private connection. Both checks run before the
    ''' connection opens.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        'Retrieve data from database
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim asrParams As New List(Of String)
            ' First the WHERE is built from the parameters, then the ORDER BY is appended, which
            ' keeps the clauses in the order SQL requires.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size]"
            'Add where
            For Each spParam In aspParams
                'Validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add where criteria to array list
                asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            'Add where criteria to sql statement
            If asrParams.Count > 0 Then strSql &= " WHERE " & Join(asrParams.ToArray, " AND ")
            ' Example: @fldSizeActive with sort "[Size].[fldSizeID] DESC" gives "... WHERE
            ' [fldSizeActive] = @fldSizeActive ORDER BY [fldSizeID] DESC".
            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)
            Using cnSqlConnect As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSqlConnect.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, cnSqlConnect)
                    'Set command timeout (seconds)
                    cmd.CommandTimeout = 30
                    'Add parameters
                    cmd.Parameters.AddRange(aspParams)
                    Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                        'Fill dataset
                        adapt.Fill(dsDataSet, "Size")
                    End Using
                End Using
                cnSqlConnect.Close()
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-or-equality fill on a private connection. String values use LIKE with caller-supplied
    ''' wildcards, and all other values use '='.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        'Retrieve data from database
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim asrParams As New List(Of String)

            ' The filter terms are built before the connection opens, as in GetDataSetLike.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size]"
            'Add where
            For Each spParam In aspParams
                'Validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add where criteria to array list
                If TypeOf spParam.Value Is String Then
                    ' A String value turns this term into a LIKE. Without % or _ in the value, it
                    ' matches much like equality.
                    asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including Nothing and DBNull.Value, stay as '='
                    ' comparisons.
                    asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add where criteria to sql statement
            If asrParams.Count > 0 Then strSql &= " WHERE " & Join(asrParams.ToArray, " AND ")
            Using cnSqlConnect As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSqlConnect.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, cnSqlConnect)
                    'Set command timeout (seconds)
                    cmd.CommandTimeout = 30
                    'Add parameters
                    cmd.Parameters.AddRange(aspParams)
                    Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                        'Fill dataset
                        adapt.Fill(dsDataSet, "Size")
                    End Using
                End Using
                cnSqlConnect.Close()
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-or-equality filter plus validated ORDER BY, filling dsDataSet on a private connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        'Retrieve data from database
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim asrParams As New List(Of String)

            ' Clauses are appended in this order: WHERE terms, then ORDER BY.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size]"
            'Add where
            For Each spParam In aspParams
                'Validate parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add where criteria to array list
                If TypeOf spParam.Value Is String Then
                    asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    asrParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add where criteria to sql statement
            If asrParams.Count > 0 Then strSql &= " WHERE " & Join(asrParams.ToArray, " AND ")
            ' An invalid sort throws here, after the filter checks but before any connection is
            ' opened.
            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

            ' A private connection with no transaction, as in the other Fill subs.
            Using cnSqlConnect As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSqlConnect.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, cnSqlConnect)
                    'Set command timeout (seconds)
                    cmd.CommandTimeout = 30
                    'Add parameters
                    cmd.Parameters.AddRange(aspParams)
                    Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                        'Fill dataset
                        adapt.Fill(dsDataSet, "Size")
                    End Using
                End Using
                cnSqlConnect.Close()
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the rows whose fldSizeID matches the id to dsDataSet's Size table, using a private
    ''' connection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldSizeID As Long)
        'Retrieve data from database
        Try
            Dim strSql As String
            ' Fixed parameterized query. An id with no matching row leaves the Size table in
            ' dsDataSet unchanged.
            strSql = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] FROM [Size] WHERE [fldSizeID] = @fldSizeID"
            Using cnSqlConnect As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSqlConnect.Open()
                Using cmd As SqlCommand = New SqlCommand(strSql, cnSqlConnect)
                    'Set command timeout (seconds)
                    cmd.CommandTimeout = 30
                    'Add parameters
                    cmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                    Using adapt As SqlDataAdapter = New SqlDataAdapter(cmd)
                        'Fill dataset
                        adapt.Fill(dsDataSet, "Size")
                    End Using
                End Using
                cnSqlConnect.Close()
            End Using
        Catch x As Threading.ThreadAbortException
            'Catch exception to allow a response.redirect - no action required
            Throw
        Catch ex As Exception
            'Handle exception
            Throw New ApplicationException("clsDbSize.Fill: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a comma-separated sort list into an ORDER BY body. Each term is a column name,
    ''' optionally prefixed by Size. or [Size]. and optionally bracketed, followed by an optional
    ''' ASC or DESC. Only the four Size column names, in their listed spelling, and the words ASC
    ''' and DESC are ever written to the result. Anything else throws.
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        'Build the sort expression from the columns of table "Size"
        Dim astrColumns() As String = {"fldSizeID", "fldSizeDescription", "fldSizeActive", "fldSizeValue"}
        ' Collects the rewritten terms in input order, so the sort priority the caller gives is
        ' preserved.
        Dim asrTerms As New List(Of String)
        ' If() turns Nothing into an empty string to avoid a NullReferenceException. An empty
        ' string still splits into one empty term, which is rejected below. So is an empty term
        ' left by a trailing or doubled comma, such as "fldSizeID,".
        For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
            ' Splitting on spaces and tabs with RemoveEmptyEntries tolerates extra whitespace. For
            ' example, " fldSizeID   desc " becomes {"fldSizeID", "desc"}.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            Dim strDirection As String = String.Empty
            ' Two parts are accepted only when the second is ASC or DESC, in any letter case. It
            ' is written back in upper case with a leading space, so "desc" becomes " DESC".
            If astrParts.Length = 2 AndAlso (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                strDirection = " " & astrParts(1).ToUpperInvariant()
            ElseIf astrParts.Length <> 1 Then
                ' Zero parts, two parts with another second word, and three or more parts all land
                ' here. For example, "fldSizeValue DESC X" is rejected.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strColumn As String = astrParts(0)
            ' "[Size]." is tested before "Size.", because the bracketed prefix would otherwise be
            ' left in place. Substring(7) removes exactly its seven characters.
            If strColumn.StartsWith("[Size].", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring(7)
            ElseIf strColumn.StartsWith("Size.", StringComparison.OrdinalIgnoreCase) Then
                ' Substring(5) removes the five characters of "Size.", so "size.fldSizeValue"
                ' becomes "fldSizeValue".
                strColumn = strColumn.Substring(5)
            End If
            ' The Length > 2 check keeps "[]" from being stripped to an empty name. Such a term
            ' fails the lookup below instead.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                ' "[fldSizeID]" becomes "fldSizeID" here, so bracketed and bare names match the
                ' list the same way.
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' Stays Nothing unless one of the known column names matches.
            Dim strMatch As String = Nothing
            For Each strName As String In astrColumns
                ' The comparison ignores case, and the match takes the spelling from the list. So
                ' "FLDSIZEVALUE" is written out as [fldSizeValue].
                If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strName
            Next
            If strMatch Is Nothing Then
                ' Any column name outside the four listed, such as "Name", is refused here. The
                ' message includes the whole original expression.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The name is re-bracketed from the list entry, not from the caller's text.
            asrTerms.Add("[" & strMatch & "]" & strDirection)
        Next
        ' Example: "size.fldsizevalue desc, [fldSizeID]" splits into two terms. The first becomes
        ' "[fldSizeValue] DESC" and the second "[fldSizeID]", and they are joined as
        ' "[fldSizeValue] DESC, [fldSizeID]".
        Return Join(asrTerms.ToArray, ", ")
    End Function

End Class
