' Reads the [PaymentType] table through ADO.NET and returns its [PaymentTypeID] and [PaymentName]
' columns as a typed DataSet, a typed data table or a single typed row. Each method builds its own
' SELECT text. It may add a WHERE clause made from the names of caller-supplied SqlParameter
' objects, using equality, or LIKE for string values in the Like variants, and an ORDER BY string
' checked against SortListPattern. It then fills the result through a SqlDataAdapter with a
' 15-second command timeout. Every method except GetRecordLike attaches the caller's
' SqlTransaction, so the connection passed in must be the one that transaction was started on. Any
' failure other than a thread abort is rethrown as an ApplicationException that keeps the original
' as its inner exception.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbPaymentType

#Region "Generated Database Access Routines"
    '-----------------------------------------------------------------------------------
    ' Database routines for table [PaymentType]
    '-----------------------------------------------------------------------------------

    ''' <summary>
    ''' Returns rows from the [PaymentType] table as a strongly typed DataSet.  The rows
    '''   returned match all of the column values set in the arParams parameters.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
                        ByVal scConnection As SqlConnection, _
                        ParamArray aspParams As SqlParameter()) _
                    As clsRalbetoDsPaymentType

        ' Declared outside the Try so the Return after End Try can see it. Every catch below
        ' throws, so it is only returned after a successful Fill.
        Dim dtPaymentType As clsRalbetoDsPaymentType
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aryWhere As New List(Of String)
            ' With no arguments the query returns every row. Each parameter adds one condition and
            ' the conditions are joined with AND, so three parameters must all match at once.
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            ' Build the where clause
            For Each spParam In aspParams
                ' The name serves as both the column name and the SQL placeholder, so a name
                ' without '@' is refused before any SQL is sent. The ApplicationException thrown
                ' here is caught by the generic catch below and wrapped a second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' LIKE is chosen only when the value's runtime type is String. Nothing,
                ' DBNull.Value and numbers all take the equals branch, so wildcards work only when
                ' the value is a String.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips '@' from both ends of the name. For example, @PaymentName with
                    ' value "Card%" yields "[PaymentName] LIKE @PaymentName", which matches every
                    ' name starting with Card. The value stays a parameter and is never pasted
                    ' into the text.
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' An integer 4 on @PaymentTypeID yields "[PaymentTypeID] = @PaymentTypeID". A
                    ' DBNull.Value here compares against NULL, which matches no rows under the
                    ' server's default ANSI_NULLS setting.
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The WHERE is skipped for an empty array so the statement stays valid. Join puts "
            ' AND " only between conditions, so two conditions give "WHERE [PaymentTypeID] =
            ' @PaymentTypeID AND [PaymentName] LIKE @PaymentName".
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' No transaction is attached here. If the caller has a pending local transaction on
            ' this connection, SqlClient refuses to run the command, and that error comes back
            ' wrapped.
            Using cmdSelect As New SqlCommand(strSql, scConnection)
                ' The 15-second limit is used by every command in this file. A slower query raises
                ' a SqlException, which the catch below rewraps.
                cmdSelect.CommandTimeout = 15
                ' The same SqlParameter objects whose names built the WHERE text are attached, so
                ' every placeholder has a value. AddRange rejects a parameter that already belongs
                ' to another command's collection, so callers should pass fresh parameter objects
                ' on each call.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpTable As New SqlDataAdapter(cmdSelect)
                    ' Get any records that match and insert them into the PaymentType DataTable
                    dtPaymentType = New clsRalbetoDsPaymentType()
                    ' Fill puts the rows into the DataSet's table named PaymentType. It opens the
                    ' connection first if it is closed and closes it again afterwards.
                    adpTable.Fill(dtPaymentType, "PaymentType")

                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            ' Catch clauses are tested in order, so a thread abort leaves through the clause above
            ' and is never wrapped here. The original failure stays reachable through
            ' InnerException.
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetRecord: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        ' A query with no matches still returns the empty DataSet, not Nothing.
        Return dtPaymentType

    End Function

    ' GetDataRow
    ' Returns a strongly typed data row for the [PaymentType] table.  No parameters, so all rows will be returned.
    Friend Shared Function GetDataRow( ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) _
        As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType

        ' Starts as Nothing, so the function returns Nothing when the table has no rows.
        Dim drPaymentType As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType = Nothing
        Try
            Dim strSql As String
            ' There is no ORDER BY, so the row kept is whichever one the server sends first, and
            ' that choice is not stable across calls.
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            ' The transaction must belong to scConnection. Nothing is accepted when the connection
            ' has no pending transaction.
            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                Using adpTable As New SqlDataAdapter(cmdSelect)
                    Using dtPaymentType As New clsRalbetoDtPaymentType
                        adpTable.Fill(dtPaymentType)
                        If dtPaymentType.Rows.Count > 0 Then
                            ' Only the first filled row is kept, and any further rows are dropped
                            ' along with the table.
                            drPaymentType = dtPaymentType.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            ' All row-returning methods share this message text, so the inner exception's stack
            ' trace, not the text, shows which one failed.
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataRow: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        ' Nothing here means the query returned no rows.
        Return drPaymentType

    End Function


    ' Returns a strongly typed data row for the [PaymentType] table.  Parameters must be parsed into a SqlParameter array.
    '  Column names must be prefaced with the "@" character (e.g. @Column1).
    Friend Shared Function GetDataRow( ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType

        ' Stays Nothing when no row meets all the given conditions.
        Dim drPaymentType As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aryWhere As New List(Of String)
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            ' Build the where clause
            For Each spParam In aspParams
                ' Names are checked one parameter at a time before any SQL runs, so one bad name
                ' aborts the whole call.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' This overload always uses '=', even for string values, so "Card%" is matched
                ' literally rather than as a pattern. GetDataRowLike does wildcard matching.
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' An empty aspParams adds no WHERE, so this overload then behaves like the
                ' two-argument GetDataRow.
                cmdSelect.Parameters.AddRange(aspParams)
                Using adpTable As New SqlDataAdapter(cmdSelect)
                    Using dtPaymentType As New clsRalbetoDtPaymentType
                        adpTable.Fill(dtPaymentType)
                        ' If several rows match, for example two rows with the same [PaymentName],
                        ' only the first one the server returns is kept; no ORDER BY decides
                        ' which.
                        If dtPaymentType.Rows.Count > 0 Then
                            drPaymentType = dtPaymentType.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataRow: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        Return drPaymentType

    End Function

    ' Returns a strongly typed data row for the [PaymentType] table.  Parameters must be parsed into a SqlParameter array.
    '  String values are matched with LIKE.
    '  Column names must be prefaced with the "@" character (e.g. @Column1).
    Friend Shared Function GetDataRowLike( ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType

        ' Stays Nothing when no row matches the conditions.
        Dim drPaymentType As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aryWhere As New List(Of String)
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' Uses the same LIKE/equals choice as GetRecordLike, but the query runs inside the
                ' caller's transaction.
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using adpTable As New SqlDataAdapter(cmdSelect)
                    Using dtPaymentType As New clsRalbetoDtPaymentType
                        adpTable.Fill(dtPaymentType)
                        If dtPaymentType.Rows.Count > 0 Then
                            ' A broad pattern such as "%" can match every row, and still only the
                            ' first row the server returns is kept.
                            drPaymentType = dtPaymentType.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataRow: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        Return drPaymentType

    End Function

    ''' <summary>
    ''' Looks up one row by its [PaymentTypeID] inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal intPaymentTypeID As Integer) _
            As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType

        Dim drPaymentType As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType = Nothing
        Try
            Dim strSql As String
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]" _
                & " WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument. The ID travels as a
                ' parameter value, not as SQL text.
                cmdSelect.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                Using adpTable As New SqlDataAdapter(cmdSelect)
                    Using dtPaymentType As New clsRalbetoDtPaymentType
                        adpTable.Fill(dtPaymentType)
                        ' An ID with no matching row leaves drPaymentType as Nothing. A missing
                        ' key raises no exception.
                        If dtPaymentType.Rows.Count > 0 Then
                            drPaymentType = dtPaymentType.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataRow: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        ' Callers must check for Nothing before reading columns from the returned row.
        Return drPaymentType

    End Function

    ' GetDataTable
    ' Returns a strongly typed Data Table for the [PaymentType] table.  No parameters, so all
    '  rows will be returned.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction) As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType

        ' Assigned only inside the Using blocks. Any failure throws, so the Return is reached only
        ' with a filled table.
        Dim dtPaymentType As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
        Try
            Dim strSql As String
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                Using adpTable As New SqlDataAdapter(cmdSelect)
                    dtPaymentType = New clsRalbetoDtPaymentType()
                    ' An empty [PaymentType] table gives an empty data table, not Nothing.
                    adpTable.Fill(dtPaymentType)
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        Return dtPaymentType


    End Function

    ''' <summary>
    ''' Returns every row, sorted by the caller's ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction) _
            As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType

        Dim dtPaymentType As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
        Try
            Dim strSql As String
            ' strOrderBy is pasted into the SQL text, so it may hold only column names, each with
            ' an optional ASC or DESC. "[PaymentName] DESC, [PaymentTypeID]" passes, but anything
            ' with quotes, semicolons, parentheses or dashes is rejected. An empty string fails
            ' the "+", and Nothing makes IsMatch throw; both come back wrapped by the catch below.
            ' The pattern does not check that the columns exist, so an unknown name fails at the
            ' server.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' The checked string is appended verbatim, so "[PaymentName] DESC" produces "... FROM
            ' [PaymentType] ORDER BY [PaymentName] DESC".
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType] ORDER BY " & strOrderBy

            ' The ApplicationException for a rejected sort string is wrapped by the catch below
            ' like any other failure.
            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                Using adpTable As New SqlDataAdapter(cmdSelect)
                    dtPaymentType = New clsRalbetoDtPaymentType()
                    adpTable.Fill(dtPaymentType)
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        Return dtPaymentType


    End Function

    ' Returns a strongly typed data table for the [PaymentType] table.  Parameters must be parsed into a SqlParameter array.
    '  Column names must be prefaced with the "@" character (e.g. @Column1).
    Friend Shared Function GetDataTable( ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType

        ' Returns all rows that equal every given parameter. An empty aspParams returns the whole
        ' table.
        Dim dtPaymentType As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aryWhere As New List(Of String)
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' String values use '=' here too, so "Cash" matches only names equal to Cash under
                ' the column's collation.
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' Parameters are attached after the text is final, so each name placed in the
                ' WHERE has its value supplied.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpTable As New SqlDataAdapter(cmdSelect)
                    dtPaymentType = New clsRalbetoDtPaymentType()
                    ' Fills the data table directly, so unlike the DataSet variants no table name
                    ' is needed.
                    adpTable.Fill(dtPaymentType)
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        Return dtPaymentType

    End Function

    ' Returns a strongly typed data table for the [PaymentType] table.  Parameters must be parsed into a SqlParameter array.
    '  Column names must be prefaced with the "@" character (e.g. @Column1).
    Friend Shared Function GetDataTableSort( ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType

        ' Combines the equality filter of GetDataTable with a checked ORDER BY.
        Dim dtPaymentType As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aryWhere As New List(Of String)
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            ' The order string is checked only after the WHERE loop, so a name missing '@' is
            ' reported before an invalid sort. Both checks run before anything is sent to the
            ' server.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' ORDER BY must follow WHERE, giving for example "... WHERE [PaymentName] =
            ' @PaymentName ORDER BY [PaymentTypeID] DESC".
            strSql &= " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpTable As New SqlDataAdapter(cmdSelect)
                    dtPaymentType = New clsRalbetoDtPaymentType()
                    adpTable.Fill(dtPaymentType)
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        Return dtPaymentType

    End Function

    ' Returns a strongly typed data table for the [PaymentType] table.  Parameters must be parsed into a SqlParameter array.
    '  String values are matched with LIKE.
    '  Column names must be prefaced with the "@" character (e.g. @Column1).
    Friend Shared Function GetDataTableLike( ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType

        ' Returns every row matching the conditions, with LIKE used for string values.
        Dim dtPaymentType As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aryWhere As New List(Of String)
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' The characters %, _ and [ in a string value act as LIKE wildcards, so a literal
                ' percent sign must be written as "[%]" by the caller. A string with no wildcards
                ' matches like equality.
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpTable As New SqlDataAdapter(cmdSelect)
                    dtPaymentType = New clsRalbetoDtPaymentType()
                    ' Every matching row is kept, unlike GetDataRowLike, which keeps only the
                    ' first.
                    adpTable.Fill(dtPaymentType)
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        Return dtPaymentType

    End Function

    ' Returns a strongly typed data table for the [PaymentType] table.  Parameters must be parsed into a SqlParameter array.
    '  String values are matched with LIKE.
    '  Column names must be prefaced with the "@" character (e.g. @Column1).
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType

        ' Combines the LIKE filter of GetDataTableLike with a checked ORDER BY.
        Dim dtPaymentType As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aryWhere As New List(Of String)
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If
            ' This is the same order-string check as the other sort variants, and it runs after
            ' the WHERE loop.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' For example, @PaymentName = "C%" with order "[PaymentName]" gives "... WHERE
            ' [PaymentName] LIKE @PaymentName ORDER BY [PaymentName]".
            strSql &= " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpTable As New SqlDataAdapter(cmdSelect)
                    dtPaymentType = New clsRalbetoDtPaymentType()
                    adpTable.Fill(dtPaymentType)
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        Return dtPaymentType

    End Function

    ''' <summary>
    ''' Returns the rows whose [PaymentTypeID] equals the given value. When none match the table is
    ''' empty, whereas the matching GetDataRow overload returns Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal intPaymentTypeID As Integer) As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType

        Dim dtPaymentType As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
        Try
            Dim strSql As String
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]" & _
                     " WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' The placeholder name here must match the fixed @PaymentTypeID in the text above.
                cmdSelect.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                Using adpTable As New SqlDataAdapter(cmdSelect)
                    dtPaymentType = New clsRalbetoDtPaymentType()
                    adpTable.Fill(dtPaymentType)
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        Return dtPaymentType


    End Function


    ''' <summary>
    ''' Validates the order string before building any SQL, so a bad sort fails without contacting
    ''' the server.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal intPaymentTypeID As Integer) _
            As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType

        Dim dtPaymentType As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType
        Try
            Dim strSql As String
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' The WHERE is fixed and the ORDER BY follows it. For example, ID 3 with
            ' "[PaymentName]" runs "... WHERE [PaymentTypeID] = @PaymentTypeID ORDER BY
            ' [PaymentName]" with @PaymentTypeID set to 3.
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]" & _
                     " WHERE [PaymentTypeID] = @PaymentTypeID ORDER BY " & strOrderBy

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' The parameter is added only after the order check passes, so a rejected sort
                ' builds no command.
                cmdSelect.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)
                Using adpTable As New SqlDataAdapter(cmdSelect)
                    dtPaymentType = New clsRalbetoDtPaymentType()
                    adpTable.Fill(dtPaymentType)
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        Return dtPaymentType


    End Function


    ' GetDataSet
    ' Returns a strongly typed Data Set for the PaymentType table.  No parameters, so all rows will be returned.
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction) As clsRalbetoDsPaymentType

        ' Assigned only after the command and adapter are created. Every failure path throws
        ' instead of returning.
        Dim dsPaymentType As clsRalbetoDsPaymentType
        Try
            Dim strSql As String
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                Using adpTable As New SqlDataAdapter(cmdSelect)
                    dsPaymentType = New clsRalbetoDsPaymentType()
                    ' Naming the table sends the rows into the typed DataSet's PaymentType table.
                    ' A name not already in the DataSet would make Fill create a new untyped table
                    ' instead.
                    adpTable.Fill(dsPaymentType, "PaymentType")
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        Return dsPaymentType


    End Function

    ''' <summary>
    ''' Returns the whole table in a typed DataSet, ordered by the caller's checked sort string.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction) As clsRalbetoDsPaymentType

        Dim dsPaymentType As clsRalbetoDsPaymentType
        Try
            Dim strSql As String
            ' This is the same order-string rule as GetDataTableSort: column names, each with an
            ' optional ASC or DESC.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType] ORDER BY " & strOrderBy

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                Using adpTable As New SqlDataAdapter(cmdSelect)
                    dsPaymentType = New clsRalbetoDsPaymentType()
                    ' Rows are added in the order the server sorted them, so iterating the table's
                    ' Rows follows strOrderBy.
                    adpTable.Fill(dsPaymentType, "PaymentType")
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        Return dsPaymentType


    End Function


    ' Returns a strongly typed data set for the PaymentType table.  Parameters must be parsed into a SqlParameter array.
    '  Column names must be prefaced with the "@" character (e.g. @Column1).
    Friend Shared Function GetDataSet( ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDsPaymentType

        ' Like GetRecordLike but equality-only, and it runs inside the caller's transaction.
        Dim dsPaymentType As clsRalbetoDsPaymentType
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim aryWhere As New List(Of String)
            strSql = "SELECT [PaymentTypeID], [PaymentName] FROM [PaymentType]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' String values are compared with '=' here, unlike GetRecordLike, which uses LIKE
                ' for them.
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpTable As New SqlDataAdapter(cmdSelect)
                    dsPaymentType = New clsRalbetoDsPaymentType()
                    ' When nothing matches, the DataSet's PaymentType table is simply left empty.
                    adpTable.Fill(dsPaymentType, "PaymentType")
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            'Request to stop the thread, let it go..
            Throw

        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table " & _
                """PaymentType"": " & ex.Message, ex)

        End Try

        ' Always a DataSet on success, even when it holds no rows.
        Return dsPaymentType

    End Function


    '-----------------------------------------------------------------------------------
    ' End of database routines for table [PaymentType]
    '-----------------------------------------------------------------------------------
#End Region

End Class
