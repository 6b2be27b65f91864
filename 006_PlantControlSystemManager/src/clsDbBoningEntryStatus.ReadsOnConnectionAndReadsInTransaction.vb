' Reads rows of the BoningEntryStatus table over a caller-supplied SqlConnection and returns them
' as a typed data set, a typed table or a single typed row. Each method starts from a fixed
' three-column SELECT. It may add a WHERE clause, built either from SqlParameter names (each name
' minus its '@' becomes the column) or from a single ID, and it may append a checked ORDER BY. It
' then runs the statement through a SqlDataAdapter. The data-set readers use only the connection,
' while the row and table readers also take a SqlTransaction so they can read inside work already
' begun on that connection. Any failure other than a thread abort is rewrapped as an
' ApplicationException naming the method and table, with the original kept as the inner exception.
Option Compare Binary
Option Explicit On
Option Strict On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBoningEntryStatus

#Region " Generated Code "

    ''' <summary>
    '''   Retrieves typed DataSet.
    ''' </summary>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="aspParams">array of SqlParameter's to filter data. All text parameters values are LIKE-compared.</parameter>
    ''' <returns>clsDsBoningEntryStatus - typed DataSet</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDsBoningEntryStatus
        ' Builds the query text first and binds the caller's own SqlParameter objects afterwards,
        ' so the names in the WHERE text and in the collection stay in step. An empty parameter
        ' list yields every row of the table. An explicit Nothing array fails in the loop and
        ' comes out wrapped by the catch below.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
            For Each spParam In aspParams
                ' The parameter name also serves as the column name, so the leading '@' is
                ' required. The throw happens inside Try and is rewrapped, giving a message such
                ' as "clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table
                ' "BoningEntryStatus": Parameter name missing leading '@'. Parameter:
                ' fldBoningEntryStatusActive".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only values held as String take LIKE, so the caller's % and _ act as wildcards;
                ' numbers, booleans, DBNull and Nothing fall to equality. The choice follows the
                ' .NET type of Value, not the column type: an ID passed as the string "5" still
                ' gets LIKE.
                If TypeOf spParam.Value Is String Then
                    ' Trim("@"c) strips '@' from both ends of the name, and the rest is bracketed
                    ' as the column identifier, so @fldBoningEntryStatusDescription = "B%" gives
                    ' "[fldBoningEntryStatusDescription] LIKE @fldBoningEntryStatusDescription".
                    aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so each added parameter narrows the result. With
            ' @fldBoningEntryStatusDescription = "B%" and @fldBoningEntryStatusActive = True, the
            ' tail reads " WHERE [fldBoningEntryStatusDescription] LIKE
            ' @fldBoningEntryStatusDescription AND [fldBoningEntryStatusActive] =
            ' @fldBoningEntryStatusActive".
            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If
            ' No transaction is given to the command. If the connection has a pending local
            ' transaction, SqlClient refuses to run the command and the error is wrapped below;
            ' the overloads that take a SqlTransaction cover that case.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' Thirty seconds, the same as the SqlCommand default, set explicitly in every
                ' reader here.
                cmdToExecute.CommandTimeout = 30
                ' A SqlParameter can belong to only one command's collection at a time. The
                ' objects passed in are added directly, so they must not already sit in another
                ' command, including one created by an earlier call to any of these readers.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' The return variable is assigned just before Fill. If Fill throws, the catch
                    ' replaces the result with an exception, so callers never receive a partly
                    ' filled set.
                    GetDataSetLike = New clsDsBoningEntryStatus
                    ' Fill opens a closed connection and closes it again afterwards, but leaves an
                    ' already open one open. The table name directs the rows into the data set's
                    ' BoningEntryStatus table.
                    daAdapter.Fill(GetDataSetLike, "BoningEntryStatus")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            ' Rethrown untouched so a thread abort keeps its type. This clause must stay ahead of
            ' the general one, because the first matching Catch wins.
            Throw
        Catch Exc As Exception
            ' Wraps every other failure, including the '@' check, and keeps the original as
            ' InnerException; the label reads GetDataSet for this method as well.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetDataSetLike

    ''' <summary>
    '''   Retrieves typed DataSet.
    ''' </summary>
    ''' <parameter name="strOrderBy">column name(s) to order the records</parameter>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="aspParams">array of SqlParameter's to filter data. All text parameters values are LIKE-compared.</parameter>
    ''' <returns>clsDsBoningEntryStatus - typed DataSet</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDsBoningEntryStatus
        ' Same filter building as GetDataSetLike, with a caller-chosen sort added after the WHERE
        ' clause, because ORDER BY must come last in the statement.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If
            ' The pattern admits only column names, each with an optional ASC or DESC.
            ' "[fldBoningEntryStatusDescription] DESC, fldBoningEntryStatusID" passes, while
            ' anything holding quotes, semicolons, parentheses or dashes is rejected. The
            ' check must stay ahead of the append because the sort text goes into the SQL as
            ' it stands, not as a parameter.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Thrown inside Try, so callers receive the invalid sort text inside the generic
                ' retrieval message, with this exception as InnerException.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' A Nothing sort skips the regex test, and Trim(Nothing) returns an empty string in
            ' Visual Basic, so both Nothing and all-blank text leave the statement unsorted.
            If Trim(strOrderBy) <> "" Then strSQL &= " ORDER BY " & strOrderBy
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    GetDataSetLikeSort = New clsDsBoningEntryStatus
                    ' Same connection handling as GetDataSetLike. With no match, the result is a
                    ' data set whose BoningEntryStatus table is empty, not Nothing.
                    daAdapter.Fill(GetDataSetLikeSort, "BoningEntryStatus")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetDataSetLikeSort

    ''' <summary>
    '''   Retrieves typed DataSet.
    ''' </summary>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="lngfldBoningEntryStatusID">field value used to filter the data.</parameter>
    ''' <returns>clsDsBoningEntryStatus - typed DataSet</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal lngfldBoningEntryStatusID As Long) As clsDsBoningEntryStatus
        ' Looks up rows by ID alone using fixed SQL. The Long is sent as a bound parameter, which
        ' AddWithValue types as bigint, so no caller text reaches the statement. A missing ID
        ' returns the typed set with an empty table.
        Try
            Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    GetDataSet = New clsDsBoningEntryStatus
                    daAdapter.Fill(GetDataSet, "BoningEntryStatus")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetDataSet

    ''' <summary>
    '''   Retrieves typed DataSet.
    ''' </summary>
    ''' <parameter name="strOrderBy">column name(s) to order the records</parameter>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="lngfldBoningEntryStatusID">field value used to filter the data.</parameter>
    ''' <returns>clsDsBoningEntryStatus - typed DataSet</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldBoningEntryStatusID As Long) As clsDsBoningEntryStatus
        Try
            ' Here the sort text is tested before any SQL is built, while the other sorted readers
            ' test it after the WHERE clause; in every reader the test precedes the ORDER BY
            ' append.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"
            ' The sort only matters if several rows share the ID. A Nothing or blank sort appends
            ' nothing.
            If Trim(strOrderBy) <> "" Then strSQL &= " ORDER BY " & strOrderBy
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    GetDataSetSort = New clsDsBoningEntryStatus
                    daAdapter.Fill(GetDataSetSort, "BoningEntryStatus")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetDataSetSort

    ''' <summary>
    '''   Retrieves typed DataSet.
    ''' </summary>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="lngfldBoningEntryStatusID">field value used to filter the data.</parameter>
    ''' <returns>clsDsBoningEntryStatus - typed DataSet</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal lngfldBoningEntryStatusID As Long) As clsDsBoningEntryStatus
        ' Runs the same statement and ID binding as GetDataSet; only the error label differs. An
        ' absent ID gives an empty table.
        Try
            Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    GetRecord = New clsDsBoningEntryStatus
                    daAdapter.Fill(GetRecord, "BoningEntryStatus")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetRecord: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetRecord

    ''' <summary>
    '''   Retrieves typed DataSet.
    ''' </summary>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="aspParams">array of SqlParameter's to filter data.</parameter>
    ''' <returns>clsDsBoningEntryStatus - typed DataSet</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDsBoningEntryStatus
        ' Unlike the Like readers, every condition here is equality, strings included, so a value
        ' such as "B%" matches only a column holding exactly that text.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column is the parameter name with '@' trimmed from both ends:
                ' @fldBoningEntryStatusID becomes "[fldBoningEntryStatusID] =
                ' @fldBoningEntryStatusID".
                aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The single-owner rule from GetDataSetLike applies: the passed SqlParameter
                ' objects must not belong to any other command.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    GetRecord = New clsDsBoningEntryStatus
                    daAdapter.Fill(GetRecord, "BoningEntryStatus")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetRecord: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetRecord

    ''' <summary>
    '''   Retrieves typed DataSet.
    ''' </summary>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="aspParams">array of SqlParameter's to filter data. All text parameters values are LIKE-compared.</parameter>
    ''' <returns>clsDsBoningEntryStatus - typed DataSet</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDsBoningEntryStatus
        ' Builds the query exactly as GetDataSetLike does, with strings compared by LIKE and
        ' everything else by equality, but reports errors under the GetRecord label.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The same type test as the other Like readers, so a DBNull value is compared with
                ' "=" rather than LIKE.
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    GetRecordLike = New clsDsBoningEntryStatus
                    daAdapter.Fill(GetRecordLike, "BoningEntryStatus")
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetRecord: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetRecordLike

    ''' <summary>
    '''   Retrieves typed DataRow object.
    ''' </summary>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="stTransaction">SqlTransaction to use for retrieving data</parameter>
    ''' <returns>clsDrBoningEntryStatus - typed DataRow</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDrBoningEntryStatus
        ' Starts as Nothing so that an empty result returns Nothing rather than a row; callers
        ' must test for it.
        GetDataRow = Nothing
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
            ' The command joins stTransaction, which SqlClient demands when the connection has a
            ' pending local transaction. Nothing is accepted when no transaction is pending.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    Using dtDataTable As New clsDtBoningEntryStatus
                        ' No WHERE and no ORDER BY: the whole table is read and only the first row
                        ' is kept, so when there are several rows the server decides which one
                        ' comes back.
                        daAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            ' The cast relies on the typed table creating clsDrBoningEntryStatus
                            ' rows; a mismatch would raise InvalidCastException, which is wrapped
                            ' below.
                            GetDataRow = CType(dtDataTable.Rows(0), clsDrBoningEntryStatus)
                        End If
                    End Using
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataRow: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetDataRow

    ''' <summary>
    '''   Retrieves typed DataRow object.
    ''' </summary>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="stTransaction">SqlTransaction to use for retrieving data</parameter>
    ''' <parameter name="aspParams">array of SqlParameter's to filter data.</parameter>
    ''' <returns>clsDrBoningEntryStatus - typed DataRow</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDrBoningEntryStatus
        ' Same result rule as the unfiltered GetDataRow: Nothing when no row matches, otherwise
        ' the first row returned.
        GetDataRow = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality for every value, strings included, as in the parameter-array GetRecord.
                aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If
            ' The transaction goes to the command constructor, so the filtered read runs inside
            ' that transaction and sees its uncommitted changes.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    Using dtDataTable As New clsDtBoningEntryStatus
                        daAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            ' Several rows can match, for example when filtering only on
                            ' @fldBoningEntryStatusActive. Only the first returned row is handed
                            ' back; the rest are dropped along with the table.
                            GetDataRow = CType(dtDataTable.Rows(0), clsDrBoningEntryStatus)
                        End If
                    End Using
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataRow: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetDataRow

    ''' <summary>
    '''   Retrieves typed DataRow object.
    ''' </summary>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="stTransaction">SqlTransaction to use for retrieving data</parameter>
    ''' <parameter name="aspParams">array of SqlParameter's to filter data. All text parameters values are LIKE-compared.</parameter>
    ''' <returns>clsDrBoningEntryStatus - typed DataRow</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDrBoningEntryStatus
        ' Row lookup by pattern: because strings take LIKE, @fldBoningEntryStatusDescription =
        ' "B%" returns the first row whose description matches B%, or Nothing when none does.
        GetDataRowLike = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    Using dtDataTable As New clsDtBoningEntryStatus
                        daAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtDataTable.Rows(0), clsDrBoningEntryStatus)
                        End If
                    End Using
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            ' Reports under the GetDataRow label, like the equality row readers.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataRow: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetDataRowLike

    ''' <summary>
    '''   Retrieves typed DataRow object.
    ''' </summary>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="stTransaction">SqlTransaction to use for retrieving data</parameter>
    ''' <parameter name="lngfldBoningEntryStatusID">field value used to filter the data.</parameter>
    ''' <returns>clsDrBoningEntryStatus - typed DataRow</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldBoningEntryStatusID As Long) As clsDrBoningEntryStatus
        ' ID lookup inside a transaction; the result is the matching row or Nothing, never an
        ' empty row.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Bound as a Long, so AddWithValue sends a bigint; the server converts it for
                ' comparison if the column type differs.
                cmdToExecute.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    Using dtDataTable As New clsDtBoningEntryStatus
                        daAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtDataTable.Rows(0), clsDrBoningEntryStatus)
                        End If
                    End Using
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataRow: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetDataRow

    ''' <summary>
    '''   Retrieves typed DataTable object.
    ''' </summary>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="stTransaction">SqlTransaction to use for retrieving data</parameter>
    ''' <returns>clsDtBoningEntryStatus - typed DataTable</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDtBoningEntryStatus
        ' Returns every row of the table, unfiltered and unsorted, as a typed table; an empty
        ' table is returned rather than Nothing.
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    GetDataTable = New clsDtBoningEntryStatus
                    ' Fill without a table name loads straight into the typed table, matching its
                    ' columns by the selected column names.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetDataTable

    ''' <summary>
    '''   Retrieves typed DataTable object.
    ''' </summary>
    ''' <parameter name="strOrderBy">column name(s) to order the records</parameter>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="stTransaction">SqlTransaction to use for retrieving data</parameter>
    ''' <returns>clsDtBoningEntryStatus - typed DataTable</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDtBoningEntryStatus
        ' Whole-table read with the caller's sort. The regex test covers the only caller text that
        ' enters the statement.
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' For example, "fldBoningEntryStatusDescription DESC" yields "... FROM
            ' [BoningEntryStatus] ORDER BY fldBoningEntryStatusDescription DESC".
            If Trim(strOrderBy) <> "" Then strSQL &= " ORDER BY " & strOrderBy
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    GetDataTableSort = New clsDtBoningEntryStatus
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetDataTableSort

    ''' <summary>
    '''   Retrieves typed DataTable object.
    ''' </summary>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="stTransaction">SqlTransaction to use for retrieving data</parameter>
    ''' <parameter name="aspParams">array of SqlParameter's to filter data.</parameter>
    ''' <returns>clsDtBoningEntryStatus - typed DataTable</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDtBoningEntryStatus
        ' Equality filter over the caller's parameters, with every condition joined by AND, and
        ' the rows returned as a typed table; no parameters means the whole table.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Parameters are added after the text is built. Their names match the placeholders
                ' in the WHERE clause because both come from the same ParameterName.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    GetDataTable = New clsDtBoningEntryStatus
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetDataTable

    ''' <summary>
    '''   Retrieves typed DataTable object.
    ''' </summary>
    ''' <parameter name="strOrderBy">column name(s) to order the records</parameter>
    ''' <parameter name="scConnection">SqlConnection to use for retrieving data</parameter>
    ''' <parameter name="stTransaction">SqlTransaction to use for retrieving data</parameter>
    ''' <parameter name="aspParams">array of SqlParameter's to filter data.</parameter>
    ''' <returns>clsDtBoningEntryStatus - typed DataTable</returns>
    ''' <remark>function is generated automatically</remark>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDtBoningEntryStatus
        ' Combines the equality filter of GetDataTable with the sort of GetDataTableSort; the
        ' clauses must be appended in this order, WHERE then ORDER BY, for the statement to parse.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim aWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            End If
            ' Tested after the WHERE text is built but before ORDER BY is appended. Moving the
            ' append above this test would let unchecked text reach the server.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            If Trim(strOrderBy) <> "" Then strSQL &= " ORDER BY " & strOrderBy
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    GetDataTableSort = New clsDtBoningEntryStatus
                    ' An empty match gives an empty typed table, never Nothing. Any Fill error is
                    ' wrapped under the GetDataTable label.
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch Exc As System.Threading.ThreadAbortException
            Throw
        Catch Exc As Exception
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & Exc.Message, Exc)
        End Try
    End Function ' GetDataTableSort

#End Region ' Generated Code

End Class ' clsDbBoningEntryStatus
