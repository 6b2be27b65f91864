' Reads, deletes and filters rows of the OrdersLocation table. Fill loads the row for one ID into
' a data set through the caller's connection and transaction. The Delete overloads remove rows
' either by ID or by equality conditions built from SqlParameter names, and they run on a fresh
' connection, on the caller's connection, or on the caller's connection and transaction. The two
' lookup functions filter a typed table that is already loaded, in memory. The parameter helpers
' build SqlParameter objects whose names, a column name with a leading '@', are what Delete and
' the lookups turn into conditions.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

''' <summary>
'''     Helper class for the table [OrdersLocation].
''' </summary>
Partial Friend NotInheritable Class clsRalbetoDbOrdersLocation

    ''' <summary>
    '''     Fills a data set with one table of data from the database.
    ''' </summary>
    ''' <param name="dsDataSet">Data set to fill data from</param>
    ''' <param name="scConnection">Database connection to use to fill the table</param>
    ''' <param name="stTransaction">Database transaction to use to fill the table</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet,
                           ByVal scConnection As SqlConnection,
                           ByVal stTransaction As SqlTransaction,
                           intOrdersLocationID As Integer)

        ' Each method wraps any failure in an ApplicationException that holds the method name, the
        ' table name and the original message, and keeps the original as the inner exception.
        Try

            Const strSource As String =
                          "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] WHERE [OrdersLocationID] = @OrdersLocationID"

            ' The transaction passed in must belong to scConnection, or the command fails when it
            ' runs; a Nothing transaction runs the select outside any transaction.
            Using scCommand As New SqlCommand(strSource, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@OrdersLocationID",
                                                  intOrdersLocationID)

                ' The data adapter opens a closed connection for the fill and closes it again
                ' afterwards, so Fill works whether or not the caller opened scConnection first.
                Using sdAdapter As New SqlDataAdapter(scCommand)

                    ' Rows go into the data set table named "OrdersLocation", and the adapter
                    ' creates that table if the data set lacks it; an ID with no match adds no
                    ' rows and raises no error.
                    sdAdapter.Fill(dsDataSet,
                                   "OrdersLocation")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            ' ThreadAbortException is rethrown as it is, so it is not wrapped in the
            ' ApplicationException below.
            Throw

        Catch ex As Exception

            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Fill: " & _
                "Error retrieving data from table ""OrdersLocation"": " & _
                ex.Message,
                ex)

        End Try

    End Sub

    ''' <summary>
    '''     Delete a record from the the table
    ''' </summary>
    Friend Shared Sub Delete(ByVal intOrdersLocationID As Integer)

        ' This overload owns its whole connection, which is opened and disposed here, and it runs
        ' without a transaction, so the delete commits at once.
        Try

            Const strSource As String =
                          "DELETE FROM [OrdersLocation] WHERE [OrdersLocationID] = @OrdersLocationID"

            Using scConnection As New SqlConnection(
                Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(
                    strSource,
                    scConnection)

                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.AddWithValue("@OrdersLocationID",
                                                      intOrdersLocationID)

                    ' The count of affected rows is ignored, so an ID that is not in the table
                    ' deletes nothing and reports no error.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Leaving the Using block would also close the connection; the explicit Close does
                ' the same thing on the normal path.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Delete: " & _
                "Error deleting data from table ""OrdersLocation"": " & _
                ex.Message,
                ex)

        End Try

    End Sub

    ''' <summary>
    '''     Delete record(s) from the the table
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        ' The parameter names become the column names of the WHERE clause, and every condition is
        ' an equality joined with AND.
        Try

            Dim strSql As String
            Dim spParam As SqlParameter

            Dim aList As New List(Of String)

            strSql = "DELETE FROM [OrdersLocation]"

            Using scConnection As New SqlConnection(
                Connection.RalbetoConnectionString)

                ' The connection is opened before the names are checked, so a bad name throws
                ' while it is open; the Using block still disposes it.
                scConnection.Open()

                For Each spParam In aspParams

                    ' A name without a leading '@' would produce a condition whose right side is
                    ' not a parameter reference, so it is rejected before any SQL runs.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException(
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If

                    ' For ParamOrdersLocationActive(True) this adds "[OrdersLocationActive] =
                    ' @OrdersLocationActive". Trim removes '@' from both ends of the name, not
                    ' just the first character.
                    aList.Add(
                        "[" & spParam.ParameterName.Trim(CChar("@"c)) & "] = " & spParam.ParameterName)

                Next

                ' With an empty ParamArray no WHERE is appended, and the statement deletes every
                ' row of the table. Two parameters give "... WHERE [OrdersLocationID] =
                ' @OrdersLocationID AND [OrdersLocationActive] = @OrdersLocationActive".
                If aList.Count > 0 Then
                    strSql &= " WHERE " & Join(aList.ToArray, " AND ")
                End If

                Using scCommand As New SqlCommand(
                    strSql,
                    scConnection)

                    scCommand.CommandTimeout = 15

                    ' The caller's SqlParameter objects are added to this command's collection,
                    ' and SqlClient does not let one parameter instance belong to two collections,
                    ' so build new parameters for each call.
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Delete: " & _
                "Error deleting data from table ""OrdersLocation"": " & _
                ex.Message,
                ex)

        End Try

    End Sub

    ''' <summary>
    '''     Delete a record from the table
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
                             ByVal intOrdersLocationID As Integer)

        ' The caller owns scConnection, which must already be open; it is neither opened nor
        ' closed here.
        Try

            Const strSource As String =
                          "DELETE FROM [OrdersLocation] WHERE [OrdersLocationID] = @OrdersLocationID"

            Using scCommand As New SqlCommand(
                strSource,
                scConnection)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@OrdersLocationID",
                                                  intOrdersLocationID)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Delete: " & _
                "Error deleting data from table ""OrdersLocation"": " & _
                ex.Message,
                ex)

        End Try

    End Sub
    ''' <summary>
    ''' Works like the ParamArray overload that opens its own connection, but runs on the caller's
    ''' open connection and leaves it open; an empty ParamArray again deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
                             ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim spParam As SqlParameter

            Dim aList As New List(Of String)

            strSql = "DELETE FROM [OrdersLocation]"

            ' Here the names are checked before any command is created, so a bad name throws
            ' without touching the database.
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aList.Add(
                    "[" & spParam.ParameterName.Trim(CChar("@"c)) & "] = " & spParam.ParameterName)

            Next

            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(
                strSql,
                scConnection)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Delete: " & _
                "Error deleting data from table ""OrdersLocation"": " & _
                ex.Message,
                ex)

        End Try

    End Sub

    ''' <summary>
    '''     Delete a record from the table
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
                             ByVal stTransaction As SqlTransaction,
                             ByVal intOrdersLocationID As Integer)

        ' The delete joins the caller's transaction, so it takes effect only if that transaction
        ' commits and is undone if it rolls back.
        Try

            Const strSource As String =
                          "DELETE FROM [OrdersLocation] WHERE [OrdersLocationID] = @OrdersLocationID"

            Using scCommand As New SqlCommand(
                strSource,
                scConnection,
                stTransaction)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@OrdersLocationID",
                                                  intOrdersLocationID)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Delete: " & _
                "Error deleting data from table ""OrdersLocation"": " & _
                ex.Message,
                ex)

        End Try

    End Sub
    ''' <summary>
    ''' Builds the same equality WHERE clause as the other ParamArray overloads and runs it inside
    ''' the caller's transaction; an empty ParamArray deletes every row in that transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
                             ByVal stTransaction As SqlTransaction,
                             ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim spParam As SqlParameter

            Dim aList As New List(Of String)

            strSql = "DELETE FROM [OrdersLocation]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aList.Add(
                    "[" & spParam.ParameterName.Trim(CChar("@"c)) & "] = " & spParam.ParameterName)

            Next

            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(
                strSql,
                scConnection,
                stTransaction)

                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Delete: " & _
                "Error deleting data from table ""OrdersLocation"": " & _
                ex.Message,
                ex)

        End Try

    End Sub

    ''' <summary>
    ''' Filters rows already in dtTable without any database access, and returns the first match or
    ''' Nothing. The conditions use DataTable.Select expression syntax, not SQL.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtOrdersLocation,
                                                  ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersLocation

        Dim aList As New List(Of String)

        Try

            For Each spParam In aspParams

                ' Substring(1) below drops only the first character of the name, so the '@' must
                ' be that character and the rest must be the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String is tested before IsNumeric, so a string such as "12" is compared as
                ' quoted text and not as a number. Quotes are doubled, so "O'Neil" gives
                ' "OrdersLocationDescription = 'O''Neil'".
                If TypeOf spParam.Value Is String Then
                    aList.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' The Boolean is concatenated as True or False, which the Select expression
                    ' syntax reads as a Boolean literal.
                    aList.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates use the invariant culture inside # delimiters, so the filter does not
                    ' depend on the current culture; for example "OrdersLocationActiveDate =
                    ' #03/04/2021 14:05:00.0000000#" for 4 March.
                    aList.Add(
                        String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat,
                                      spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#",
                                      spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant number format keeps '.' as the decimal separator, so 1.5 is
                    ' written as "1.5" even under a culture that uses a comma.
                    aList.Add(
                        String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat,
                                      spParam.ParameterName.Substring(1) & " = {0}",
                                      spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    aList.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value type, including DBNull, ends up here, and the message names
                    ' the type and the field.
                    Throw New ApplicationException(
                        "Cannot select by data type '" & spParam.Value.GetType.ToString &
                        "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If

            Next

            ' With no parameters the filter is an empty string, and Select then returns every row,
            ' so the first row of the table comes back.
            Dim adrRows As clsRalbetoDrOrdersLocation() =
                    CType(
                        dtTable.Select(
                            String.Join(" AND ", aList.ToArray)), clsRalbetoDrOrdersLocation())

            ' Several matches are possible; only the first in the order Select returns them is
            ' used.
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                LookupDataRowFromTable = Nothing
            Else
                LookupDataRowFromTable = adrRows(0)
            End If

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.LookupDataRowFromTable: " & _
                "Error filtering data in table ""OrdersLocation"": " & _
                ex.Message,
                ex)

        End Try

    End Function

    ''' <summary>
    ''' Uses the same filter building as LookupDataRowFromTable, but returns all matches copied into
    ''' a new table instead of the first row.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtOrdersLocation,
                                                    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersLocation

        Dim aList As New List(Of String)

        Try

            ' The result is a separate table, so adding or removing rows in it does not change
            ' dtTable.
            Dim dtNewTable As New clsRalbetoDtOrdersLocation

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Same type dispatch as in LookupDataRowFromTable: strings are quoted with doubled
                ' quotes, dates go in invariant # literals, and unsupported types throw.
                If TypeOf spParam.Value Is String Then
                    aList.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    aList.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is Date Then
                    aList.Add(
                        String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat,
                                      spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#",
                                      spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    aList.Add(
                        String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat,
                                      spParam.ParameterName.Substring(1) & " = {0}",
                                      spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    aList.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException(
                        "Cannot select by data type '" & spParam.Value.GetType.ToString &
                        "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If

            Next

            Dim adrRows As clsRalbetoDrOrdersLocation() =
                    CType(
                        dtTable.Select(
                            String.Join(" AND ", aList.ToArray)), clsRalbetoDrOrdersLocation())

            ' ImportRow copies each row's values and row state into dtNewTable; when nothing
            ' matches, an empty table of the same type is returned.
            If adrRows IsNot Nothing Then
                For Each drTable In adrRows
                    dtNewTable.ImportRow(drTable)
                Next
            End If

            LookupDataTableFromTable = dtNewTable

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.LookupDataTableFromTable: " & _
                "Error filtering data in table ""OrdersLocation"": " & _
                ex.Message,
                ex)

        End Try

    End Function


#Region "Parameter Helper Functions"

    Friend Shared Function ParamOrdersLocationID(ByVal intOrdersLocationID As Integer) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@OrdersLocationID", _
                                      .SqlDbType = SqlDbType.Int, _
                                      .Value = intOrdersLocationID}

    End Function

    Friend Shared Function ParamOrdersLocationDescription(ByVal strOrdersLocationDescription As String) As SqlParameter

        ' A Nothing description still produces a parameter; the lookups then reject it in their
        ' type checks.
        Return New SqlParameter With {.ParameterName = "@OrdersLocationDescription", _
                                      .SqlDbType = SqlDbType.VarChar, _
                                      .Value = strOrdersLocationDescription}

    End Function

    Friend Shared Function LikeParamOrdersLocationDescription(ByVal strOrdersLocationDescription As String) As SqlParameter

        ' The text is wrapped in % for a contains match, and each literal %, _ or [ becomes
        ' [%], [_] or [[] so it matches only itself: "50%" gives "%50[%]%".
        ' strOrdersLocationDescription must not be Nothing.
        Return New SqlParameter With {.ParameterName = "@OrdersLocationDescription", _
           .SqlDbType = SqlDbType.VarChar,
           .Value = "%" & EscapeLikeWildcards(strOrdersLocationDescription) & "%"}

    End Function

    ''' <summary>
    ''' SqlDbType.Bit matches a Boolean column, and in the lookups the Boolean branch handles this
    ''' parameter.
    ''' </summary>
    Friend Shared Function ParamOrdersLocationActive(ByVal blnOrdersLocationActive As Boolean) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@OrdersLocationActive", _
                                      .SqlDbType = SqlDbType.Bit, _
                                      .Value = blnOrdersLocationActive}

    End Function

#End Region


End Class
