' Reads rows of the PalletDetails table into a DataSet and deletes rows from it, with every query
' selecting the same four columns into a DataSet table named "PalletDetails". The overloads differ
' in three ways. The first is whether they open their own connection from
' Connection.PcsConnectionString or use one the caller passes, optionally with its transaction.
' The second is how the WHERE clause is formed: fixed pallet and transaction IDs, equality
' conditions built from SqlParameter names, or LIKE for string values. The third is whether an
' ORDER BY checked by ValidatedPalletDetailsOrderBy is appended. Values reach the server as
' parameters, and the SQL text is built from the fixed column list, the parameter names and the
' checked sort text. Every failure other than a thread abort comes back as an ApplicationException
' that wraps the original error.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPalletDetails

    ' Methods to access the table.

    ' Accepts only column names, brackets, commas, dots and whitespace in a sort expression.
    Private Shared Function ValidatedPalletDetailsOrderBy(ByVal strOrderBy As String) As String
        ' The pattern accepts column names, each with an optional ASC or DESC, and the * lets an
        ' empty string through. "[fldPalletID] DESC, [PalletDetailDatetime]" passes. Any quote,
        ' semicolon, hyphen or parenthesis makes it throw. Nothing skips the check and leaves the
        ' rows unsorted.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Callers never see this ArgumentException directly. Each sorting overload builds its
            ' SQL inside its Try, so the exception is caught there and rethrown wrapped in an
            ' ApplicationException, with this message after the overload's own prefix.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' Both Nothing and a string that passed the pattern reach OrderByTerm, and every caller
        ' puts its result straight after "ORDER BY ".
        Return OrderByTerm(strOrderBy)
    End Function

    ''' <summary>
    ''' Fetches the rows for one pallet and transaction ID pair, sorted, over a connection it opens
    ''' and disposes itself. Callers need no connection setup, but the read cannot take part in a
    ''' caller's transaction.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal lngfldPalletID As Long, _
            ByVal lngfldTransactionID As Long)

        Try

            ' The sort text is checked while this string is built, so a bad expression fails
            ' before any connection is opened. The IDs never appear in the text; they are bound
            ' below as @fldPalletID and @fldTransactionID.
            Dim strSQL As String = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID " & _
                "ORDER BY " & ValidatedPalletDetailsOrderBy(strOrderBy)

            Using sqlconn As New SqlConnection(Connection.PcsConnectionString)

                ' A login or network failure surfaces at Open and is wrapped by the catch below in
                ' the same way as a query failure.
                sqlconn.Open()

                Using sqlcomm As New SqlCommand(strSQL, sqlconn)

                    ' A query that runs longer than 30 seconds raises a SqlException, which the
                    ' catch below wraps like any other error.
                    sqlcomm.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the argument, so these Long values are
                    ' sent as bigint.
                    sqlcomm.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                    sqlcomm.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                    Using sdadapter As New SqlDataAdapter(sqlcomm)
                        ' Fill adds the result rows to the DataSet table named "PalletDetails" and
                        ' creates that table if the DataSet lacks it. Rows loaded by earlier calls
                        ' are not removed, so a caller reusing a DataSet clears the table first if
                        ' it wants only this result.
                        sdadapter.Fill(dsDataSet, "PalletDetails")
                    End Using
                End Using
                ' End Using also disposes the connection, so an exception thrown before this line
                ' still releases it.
                sqlconn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so code handling the abort
            ' sees its own exception type.
            Throw
        Catch ex As Exception
            ' The original error is kept as InnerException. Every read overload in this file uses
            ' this same "Fill" prefix, so the stack trace, not the message, shows which overload
            ' failed.
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every row of the table, unfiltered and in whatever order the server returns, over the
    ''' caller's connection. The caller owns that connection: SqlDataAdapter.Fill opens a closed
    ''' connection for the call and closes it again, and leaves an open one open.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try

            Dim strSQL As String = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails]"

            ' Disposing the command at End Using leaves scConnection in the caller's hands.
            Using sqlcomm As New SqlCommand(strSQL, scConnection)

                sqlcomm.CommandTimeout = 30

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Reads the whole table over the caller's connection, like the unfiltered Fill, but ordered by
    ''' the checked sort text.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try

            ' The sort check runs while this string is built, so an invalid expression throws
            ' before any command exists.
            Dim strSQL As String = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails] ORDER BY " & ValidatedPalletDetailsOrderBy(strOrderBy)

            Using sqlcomm As New SqlCommand(strSQL, scConnection)

                sqlcomm.CommandTimeout = 30

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strWhereList As New List(Of String)
            Dim strSQL As String
            Dim sp As SqlParameter

            strSQL = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails]"

            ' Each parameter adds one condition, in the order the caller passed them, and all
            ' conditions are joined with AND.
            For Each sp In aspParams
                ' A name such as "fldPalletID" without '@' throws here, before any command is
                ' created, and the catch below then wraps that ApplicationException in another. A
                ' Nothing entry in the array fails at this line with a NullReferenceException,
                ' which is wrapped the same way.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@fldTransactionID" becomes the
                ' column [fldTransactionID] while the clause keeps the full name as the
                ' placeholder.
                strWhereList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            ' With no parameters the list stays empty and the query has no WHERE, so every row is
            ' returned.
            If strWhereList.Count > 0 Then
                ' Join puts " AND " between the conditions. Two parameters give [fldPalletID] =
                ' @fldPalletID AND [fldTransactionID] = @fldTransactionID.
                strSQL = strSQL & " WHERE " & Join(strWhereList.ToArray(), " AND ")
            End If

            Using sqlcomm As New SqlCommand(strSQL, scConnection)

                sqlcomm.CommandTimeout = 30

                ' The same SqlParameter objects that named the columns now supply the values, so
                ' every placeholder in the WHERE text has a matching parameter.
                sqlcomm.Parameters.AddRange(aspParams)

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Combines the name-driven equality filter with a checked ORDER BY, so the caller chooses both
    ''' the columns to match and the sort.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strWhereList As New List(Of String)
            Dim strSQL As String
            Dim sp As SqlParameter

            strSQL = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                strWhereList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If strWhereList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(strWhereList.ToArray(), " AND ")
            End If

            ' ORDER BY is appended after the optional WHERE because SQL requires it last. With no
            ' parameters the query is the plain SELECT followed by ORDER BY and the sort term.
            strSQL = strSQL & " ORDER BY " & ValidatedPalletDetailsOrderBy(strOrderBy)

            Using sqlcomm As New SqlCommand(strSQL, scConnection)

                sqlcomm.CommandTimeout = 30

                sqlcomm.Parameters.AddRange(aspParams)

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works like the name-driven Fill, but compares string-valued parameters with LIKE, so the
    ''' caller's value carries its own wildcards. A string value "12%" matches column values that
    ''' start with 12.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strWhereList As New List(Of String)
            Dim strSQL As String
            Dim sp As SqlParameter

            strSQL = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The choice follows the runtime type of Value, not the column's type. A numeric
                ' ID passed as a .NET string is compared with LIKE, while a Long or a DBNull value
                ' keeps the = comparison.
                If TypeOf sp.Value Is String Then
                    strWhereList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strWhereList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If strWhereList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(strWhereList.ToArray(), " AND ")
            End If

            Using sqlcomm As New SqlCommand(strSQL, scConnection)

                sqlcomm.CommandTimeout = 30

                ' Values are bound as parameters, so wildcard characters inside a string value are
                ' read by LIKE as patterns, not as literal text.
                sqlcomm.Parameters.AddRange(aspParams)

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Applies FillLike's LIKE-or-equality filter and then the checked sort order, over the
    ''' caller's connection.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strWhereList As New List(Of String)
            Dim strSQL As String
            Dim sp As SqlParameter

            strSQL = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' A Nothing Value is not a String, so such a parameter gets = rather than LIKE.
                If TypeOf sp.Value Is String Then
                    strWhereList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strWhereList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If strWhereList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(strWhereList.ToArray(), " AND ")
            End If

            ' The sort term follows the WHERE clause, or follows FROM [PalletDetails] directly
            ' when no parameters were passed.
            strSQL = strSQL & " ORDER BY " & ValidatedPalletDetailsOrderBy(strOrderBy)

            Using sqlcomm As New SqlCommand(strSQL, scConnection)

                sqlcomm.CommandTimeout = 30

                sqlcomm.Parameters.AddRange(aspParams)

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the rows for one pallet and transaction ID pair over the caller's connection. A pair
    ''' with no rows adds nothing to the DataSet and raises no error.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldPalletID As Long, _
            ByVal lngfldTransactionID As Long)

        Try

            Dim strSQL As String = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            Using sqlcomm As New SqlCommand(strSQL, scConnection)

                sqlcomm.CommandTimeout = 30

                ' These names must match the placeholders in strSQL exactly; otherwise the server
                ' reports a variable that was never declared.
                sqlcomm.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                sqlcomm.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Does the same ID-pair read as the Fill overload, with its results ordered by the checked
    ''' sort text, over the caller's connection.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldPalletID As Long, _
            ByVal lngfldTransactionID As Long)

        Try

            ' The sort check runs before the command is created, so a rejected expression never
            ' reaches the server.
            Dim strSQL As String = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID " & _
                "ORDER BY " & ValidatedPalletDetailsOrderBy(strOrderBy)

            Using sqlcomm As New SqlCommand(strSQL, scConnection)

                sqlcomm.CommandTimeout = 30

                sqlcomm.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                sqlcomm.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the whole table inside the caller's transaction, so it sees rows that transaction has
    ''' changed but not yet committed. The transaction must belong to scConnection, and that
    ''' connection must already be open.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            Dim strSQL As String = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails]"

            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command is given that transaction, so it is passed to the constructor
            ' here.
            Using sqlcomm As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlcomm.CommandTimeout = 30

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Reads the whole table inside the caller's transaction, ordered by the checked sort text.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            Dim strSQL As String = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails] ORDER BY " & ValidatedPalletDetailsOrderBy(strOrderBy)

            ' The transaction is bound to the command here; without it, the adapter's read fails
            ' on a connection with an open transaction.
            Using sqlcomm As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlcomm.CommandTimeout = 30

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the name-driven equality filter inside the caller's transaction. Each parameter name
    ''' minus '@' becomes the column it is matched against.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strWhereList As New List(Of String)
            Dim strSQL As String
            Dim sp As SqlParameter

            strSQL = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' For "@fldTransactionID" this adds [fldTransactionID] = @fldTransactionID, and
                ' the value itself is bound further down.
                strWhereList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If strWhereList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(strWhereList.ToArray(), " AND ")
            End If

            ' The command joins stTransaction, so it reads that transaction's uncommitted changes
            ' and waits on any locks it would otherwise conflict with.
            Using sqlcomm As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlcomm.CommandTimeout = 30

                sqlcomm.Parameters.AddRange(aspParams)

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the name-driven equality filter and the checked sort inside the caller's transaction.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strWhereList As New List(Of String)
            Dim strSQL As String
            Dim sp As SqlParameter

            strSQL = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                strWhereList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If strWhereList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(strWhereList.ToArray(), " AND ")
            End If

            ' The sort is appended last so that it follows any WHERE clause built above.
            strSQL = strSQL & " ORDER BY " & ValidatedPalletDetailsOrderBy(strOrderBy)

            Using sqlcomm As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlcomm.CommandTimeout = 30

                sqlcomm.Parameters.AddRange(aspParams)

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs FillLike's filter inside the caller's transaction: string values are matched with LIKE
    ''' and all other values with =.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strWhereList As New List(Of String)
            Dim strSQL As String
            Dim sp As SqlParameter

            strSQL = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only a value whose runtime type is String switches to LIKE, so the caller
                ' decides the comparison through the type it stores in Value.
                If TypeOf sp.Value Is String Then
                    strWhereList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strWhereList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If strWhereList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(strWhereList.ToArray(), " AND ")
            End If

            Using sqlcomm As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlcomm.CommandTimeout = 30

                sqlcomm.Parameters.AddRange(aspParams)

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Runs FillLike's filter and the checked sort inside the caller's transaction.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strWhereList As New List(Of String)
            Dim strSQL As String
            Dim sp As SqlParameter

            strSQL = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    strWhereList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strWhereList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If strWhereList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(strWhereList.ToArray(), " AND ")
            End If

            ' A bad sort text throws here, after the WHERE list is built but before any command is
            ' created.
            strSQL = strSQL & " ORDER BY " & ValidatedPalletDetailsOrderBy(strOrderBy)

            Using sqlcomm As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlcomm.CommandTimeout = 30

                sqlcomm.Parameters.AddRange(aspParams)

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the rows for one pallet and transaction ID pair inside the caller's transaction. That
    ''' lets a caller read back rows it has just written but not yet committed.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldPalletID As Long, _
            ByVal lngfldTransactionID As Long)

        Try

            Dim strSQL As String = _
                "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] " & _
                "FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            Using sqlcomm As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlcomm.CommandTimeout = 30

                ' The Long values are sent as bigint, matching the placeholders in strSQL by name.
                sqlcomm.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                sqlcomm.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                Using sdadapter As New SqlDataAdapter(sqlcomm)
                    sdadapter.Fill(dsDataSet, "PalletDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.Fill: " & _
                "Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ' This is the Delete method.
    Friend Overloads Shared Sub Delete(ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long)

        Try

            ' Removes every row that matches both IDs, over a connection of its own. The delete
            ' therefore commits by itself and cannot be rolled back with a caller's transaction.
            Dim strSQL As String = _
                "DELETE FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            Using sqlconn As New SqlConnection(Connection.PcsConnectionString)

                sqlconn.Open()

                Using sqlcomm As New SqlCommand(strSQL, sqlconn)

                    sqlcomm.CommandTimeout = 30

                    sqlcomm.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                    sqlcomm.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                    ' The affected-row count is discarded, so no matching row is not an error and
                    ' the caller cannot tell whether anything was deleted.
                    sqlcomm.ExecuteNonQuery()
                End Using
                sqlconn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Delete failures carry their own prefix, so they are told apart from read failures by
            ' the message alone.
            Throw New ApplicationException("clsDbPalletDetails.Delete: " & _
                "Error deleting data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

End Class
