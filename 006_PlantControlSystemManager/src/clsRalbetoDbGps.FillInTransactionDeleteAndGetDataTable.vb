' Reads, filters and deletes rows of the [Gps] table (GpsID, device name, employee, UTC time
' stamp, latitude and longitude), either through parameterized SQL or by filtering a
' clsRalbetoDtGps already in memory. Several methods build their WHERE clause or filter from the
' parameters themselves: each SqlParameter's name, minus its '@', is taken as the column name, and
' the ParamXxx factories at the end produce parameters named that way. Methods that receive a
' connection use it as given and leave opening, closing and any transaction to the caller. Methods
' without one open and dispose their own connection from
' modGlobals.Connection.RalbetoConnectionString. Every database and lookup method rewraps failures
' other than a thread abort as an ApplicationException naming the table, with the original kept as
' the inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbGps

    ''' <summary>
    ''' Loads the rows of [Gps] that match all given parameters by equality into the DataSet table
    ''' named "Gps", sorted by strOrderBy, on the caller's connection and transaction. With no
    ''' parameters every row is loaded.
    ''' </summary>
    Friend Shared Sub FillSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim objParam As SqlParameter
            Dim astrConditions As New List(Of String)

            Dim strSQL As String = _
              "SELECT " & _
                "[GpsID], " & _
                "[DeviceName], " & _
                "[EmployeeID], " & _
                "[TimeStampUTC], " & _
                "[Latitude], " & _
                "[Longitude] " & _
              "FROM [Gps]"

            ' Each parameter becomes one equality term named after itself, so "@EmployeeID" yields
            ' "[EmployeeID] = @EmployeeID". Trim strips '@' from both ends of the name, while the
            ' check only demands one at the start.
            For Each objParam In aspParams
                ' A name without the leading '@' would not match its placeholder in the SQL, so it
                ' is rejected before anything runs. The throw lands in the Catch below and reaches
                ' the caller wrapped.
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                astrConditions.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next

            If astrConditions.Count > 0 Then
                ' Terms are joined with AND, so @EmployeeID and @DeviceName give "WHERE
                ' [EmployeeID] = @EmployeeID AND [DeviceName] = @DeviceName". Only the values
                ' travel to the server as parameters.
                strSQL &= " WHERE " & Join(astrConditions.ToArray(), " AND ")
            End If

            ' strOrderBy is appended as written, for example "[TimeStampUTC] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Passing the transaction keeps the command inside the caller's transaction. SqlClient
            ' refuses to run a command without it when the connection has a pending local
            ' transaction, and Nothing is accepted when there is none.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' A SqlParameter can sit in only one SqlParameterCollection, so each call needs
                ' freshly built parameter objects, such as the ones the ParamXxx factories return.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Fill opens a closed connection only for its own work and closes it again,
                    ' but leaves an open one open. Rows go into the DataSet table "Gps", which is
                    ' created on first use, and are added to rows already there, or merged with
                    ' them where the table has a primary key.
                    sdaDataAdapter.Fill(dsDataSet, "Gps")
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort is not wrapped into an ApplicationException like
            ' the other errors.
            Throw
        Catch ex As Exception
            ' The inner exception keeps the original SqlException and its stack for the caller.
            Throw New ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works like FillSort but without a sort, and any parameter whose value is a String is
    ''' compared with LIKE. A pattern from LikeParamDeviceName therefore matches substrings. A
    ''' String from ParamDeviceName also goes through LIKE and matches exactly unless it contains
    ''' '%', '_' or '['.
    ''' </summary>
    Friend Shared Sub FillLike( _
      ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim objParam As SqlParameter
            Dim astrConditions As New List(Of String)

            Dim strSQL As String = _
              "SELECT " & _
                "[GpsID], " & _
                "[DeviceName], " & _
                "[EmployeeID], " & _
                "[TimeStampUTC], " & _
                "[Latitude], " & _
                "[Longitude] " & _
              "FROM [Gps]"

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' The test is on the runtime type of Value. An Integer from ParamEmployeeID takes
                ' the '=' branch, and so does a Nothing or DBNull value.
                If TypeOf (objParam.Value) Is String Then
                    astrConditions.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    astrConditions.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next

            If astrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(astrConditions.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Gps")
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Combines FillLike's filter, with LIKE for String values, and FillSort's ORDER BY. The three
    ''' Fill variants differ only in those two steps.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
      ByVal dsDataSet As DataSet, _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim objParam As SqlParameter
            Dim astrConditions As New List(Of String)

            Dim strSQL As String = _
              "SELECT " & _
                "[GpsID], " & _
                "[DeviceName], " & _
                "[EmployeeID], " & _
                "[TimeStampUTC], " & _
                "[Latitude], " & _
                "[Longitude] " & _
              "FROM [Gps]"

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                If TypeOf (objParam.Value) Is String Then
                    astrConditions.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    astrConditions.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next

            If astrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(astrConditions.ToArray(), " AND ")
            End If

            ' ORDER BY is appended even when no filter was built, so whatever OrderByTerm returns
            ' for strOrderBy must be a valid sort term on its own.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Gps")
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows whose GpsID equals intGpsID into the DataSet table "Gps", on the caller's
    ''' connection and transaction. An ID that does not exist adds nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGpsID As Integer)

        Try
            Dim strSQL As String = _
              "SELECT " & _
                "[GpsID], " & _
                "[DeviceName], " & _
                "[EmployeeID], " & _
                "[TimeStampUTC], " & _
                "[Latitude], " & _
                "[Longitude] " & _
              "FROM [Gps] " & _
              "WHERE [GpsID] = @GpsID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                scCommand.Parameters.AddWithValue("@GpsID", intGpsID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Gps")
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by GpsID on a connection of its own, so the delete cannot take part in a caller's
    ''' transaction. An ID that does not exist affects no rows and is not reported, because the row
    ''' count from ExecuteNonQuery is discarded.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intGpsID As Integer)

        Try
            Dim strSQL As String = _
              "DELETE FROM [Gps] " & _
              "WHERE [GpsID] = @GpsID"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' ExecuteNonQuery needs an open connection, unlike the adapter's Fill, so the
                ' connection is opened explicitly. The Using disposes it even if the command
                ' fails.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.AddWithValue("@GpsID", intGpsID)

                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Delete: Error deleting data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every row matching all the equality terms, on its own connection. With no parameters
    ''' no WHERE clause is built, and the statement removes every row of [Gps].
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim objParam As SqlParameter
            Dim astrConditions As New List(Of String)

            Dim strSQL As String = _
              "DELETE FROM [Gps]"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Terms are built exactly as in FillSort, with the same '@' check. A bad name
                ' throws after the connection is open, and the Using still disposes it.
                For Each objParam In aspParams
                    If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                    astrConditions.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                Next

                If astrConditions.Count > 0 Then
                    strSQL &= " WHERE " & Join(astrConditions.ToArray(), " AND ")
                End If

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Delete: Error deleting data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by GpsID on the caller's connection without a transaction, so the connection must
    ''' already be open. If that connection has a pending transaction, SqlClient rejects the
    ''' command, and the overload taking stTransaction must be used instead.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intGpsID As Integer)

        Try
            Dim strSQL As String = _
              "DELETE FROM [Gps] " & _
              "WHERE [GpsID] = @GpsID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@GpsID", intGpsID)

                ' The connection is not closed here, because it belongs to the caller.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Delete: Error deleting data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality-filtered delete on the caller's open connection, outside any transaction. As with
    ''' the other ParamArray delete, an empty parameter list deletes the whole table.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim objParam As SqlParameter
            Dim astrConditions As New List(Of String)

            Dim strSQL As String = _
              "DELETE FROM [Gps]"

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                astrConditions.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next

            If astrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(astrConditions.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Delete: Error deleting data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by GpsID as part of the caller's transaction, so the removal is undone if that
    ''' transaction is rolled back and is final only once the caller commits.
    ''' </summary>
    Friend Shared Sub Delete( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal intGpsID As Integer)

        Try
            Dim strSQL As String = _
              "DELETE FROM [Gps] " & _
              "WHERE [GpsID] = @GpsID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@GpsID", intGpsID)

                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Delete: Error deleting data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Transaction-bound form of the ParamArray delete. An empty parameter list again means no
    ''' WHERE clause, so every row is deleted within the transaction.
    ''' </summary>
    Friend Shared Sub Delete( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim objParam As SqlParameter
            Dim astrConditions As New List(Of String)

            Dim strSQL As String = _
              "DELETE FROM [Gps]"

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                astrConditions.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next

            If astrConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(astrConditions.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.Delete: Error deleting data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Sub

#Region " clsRalbetoDtGps "

    ''' <summary>
    ''' Searches a clsRalbetoDtGps held in memory with DataTable.Select rather than querying the
    ''' database. Each parameter becomes a filter-expression term with its value written as a
    ''' literal, and the method returns the first matching row or Nothing.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtGps, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrGps

        Dim astrConditions As New List(Of String)

        Try
            Dim objParam As SqlParameter

            For Each objParam In aspParams
                ' Substring(1) drops only the first character, so "@GpsID" becomes the bare column
                ' name GpsID in the expression.
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Strings are tested first, so a numeric-looking string such as "12" is quoted as
                ' '12' and never reaches the IsNumeric branch. Doubling apostrophes turns "Dock's"
                ' into 'Dock''s', which keeps the literal closed.
                If TypeOf (objParam.Value) Is String Then
                    astrConditions.Add(objParam.ParameterName.Substring(1) & " = '" & CStr(objParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (objParam.Value) Is Boolean Then
                    ' CStr of a Boolean gives True or False, which the filter syntax reads as
                    ' Boolean constants.
                    astrConditions.Add(objParam.ParameterName.Substring(1) & " = " & CStr(CBool(objParam.Value)))
                ElseIf TypeOf (objParam.Value) Is Date Then
                    ' Dates go between '#' in the invariant culture with all seven fractional digits,
                    ' so a stored value with milliseconds compares against the same literal.
                    astrConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, objParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", objParam.Value))
                ElseIf IsNumeric(objParam.Value) Then
                    ' Checked after Boolean, which VB's IsNumeric also accepts. InvariantCulture
                    ' writes a Double such as 47.5 with a period even where the local culture uses
                    ' a comma, and a comma would break the expression.
                    astrConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, objParam.ParameterName.Substring(1) & " = {0}", objParam.Value))
                ElseIf TypeOf (objParam.Value) Is System.Guid Then
                    ' A Guid is written in its quoted string form.
                    astrConditions.Add(objParam.ParameterName.Substring(1) & " = '" & objParam.Value.ToString() & "'")
                Else
                    ' Other types are refused. A Nothing value also ends up here, where GetType
                    ' throws, and the Catch wraps that error instead.
                    Throw New ApplicationException("Cannot select by data type '" & objParam.Value.GetType().ToString() & "' on field [" & objParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' The cast succeeds only if Select on this table returns a clsRalbetoDrGps array. With no
            ' parameters the filter is empty and every row matches.
            Dim adrFound() As clsRalbetoDrGps = DirectCast(dtTable.Select(String.Join(" AND ", astrConditions.ToArray())), clsRalbetoDrGps())

            ' An empty result and a Nothing result both give Nothing to the caller, so a miss is
            ' not treated as an error.
            If adrFound Is Nothing OrElse adrFound.Length = 0 Then
                Return Nothing
            End If

            ' When several rows match, only the first in the order Select returns them is given
            ' back.
            Return adrFound(0)

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.LookupDataRowFromTable: Error filtering data in table ""Gps"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters the in-memory table the same way as LookupDataRowFromTable but returns every match,
    ''' copied into a new clsRalbetoDtGps. That table is empty when nothing matches, and the source
    ''' table is not altered.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtGps, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGps

        Dim astrConditions As New List(Of String)

        Try
            Dim objParam As SqlParameter

            ' A fresh table of the same typed class, so ImportRow finds the same columns to copy
            ' into.
            Dim dtReturn As New clsRalbetoDtGps()

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                If TypeOf (objParam.Value) Is String Then
                    astrConditions.Add(objParam.ParameterName.Substring(1) & " = '" & CStr(objParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (objParam.Value) Is Boolean Then
                    astrConditions.Add(objParam.ParameterName.Substring(1) & " = " & CStr(CBool(objParam.Value)))
                ElseIf TypeOf (objParam.Value) Is Date Then
                    astrConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, objParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", objParam.Value))
                ElseIf IsNumeric(objParam.Value) Then
                    astrConditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, objParam.ParameterName.Substring(1) & " = {0}", objParam.Value))
                ElseIf TypeOf (objParam.Value) Is System.Guid Then
                    astrConditions.Add(objParam.ParameterName.Substring(1) & " = '" & objParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & objParam.Value.GetType().ToString() & "' on field [" & objParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim adrFound() As clsRalbetoDrGps = DirectCast(dtTable.Select(String.Join(" AND ", astrConditions.ToArray())), clsRalbetoDrGps())

            If Not adrFound Is Nothing Then
                For Each drFound As clsRalbetoDrGps In adrFound
                    ' ImportRow copies values and row state into dtReturn. The found rows stay in
                    ' dtTable, and edits to the copies do not reach it.
                    dtReturn.ImportRow(drFound)
                Next
            End If

            Return dtReturn

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.LookupDataTableFromTable: Error filtering data in table ""Gps"": " & ex.Message, ex)
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Each ParamXxx factory names its parameter after a [Gps] column with a leading '@' and sets
    ''' the SqlDbType explicitly. The result therefore works in the SQL overloads, which derive the
    ''' column from the name, and in the Lookup functions, which switch on the runtime type of
    ''' Value.
    ''' </summary>
    Friend Shared Function ParamGpsID(ByVal intGpsID As Integer) As SqlParameter
        Return New SqlClient.SqlParameter() With { _
          .ParameterName = "@GpsID", _
          .SqlDbType = SqlDbType.Int, _
          .Value = intGpsID}
    End Function

    ''' <summary>
    ''' Sent as VarChar. Under FillLike or FillLikeSort a String value is compared with LIKE even
    ''' when it comes from this factory.
    ''' </summary>
    Friend Shared Function ParamDeviceName(ByVal strDeviceName As String) As SqlParameter
        Return New SqlClient.SqlParameter() With { _
          .ParameterName = "@DeviceName", _
          .SqlDbType = SqlDbType.VarChar, _
          .Value = strDeviceName}
    End Function

    ''' <summary>
    ''' Builds a contains pattern: "North%1" becomes "%North[%]1%". '_' and '[' are
    ''' escaped the same way. A Nothing name throws here.
    ''' </summary>
    Friend Shared Function LikeParamDeviceName(ByVal strDeviceName As String) As SqlParameter
        ' Uses the same name as ParamDeviceName, so the LIKE filters turn it into "[DeviceName]
        ' LIKE @DeviceName".
        Return New SqlClient.SqlParameter() With { _
          .ParameterName = "@DeviceName", _
          .SqlDbType = SqlDbType.VarChar, _
          .Value = "%" & EscapeLikeWildcards(strDeviceName) & "%"}
    End Function

    Friend Shared Function ParamEmployeeID(ByVal intEmployeeID As Integer) As SqlParameter
        Return New SqlClient.SqlParameter() With { _
          .ParameterName = "@EmployeeID", _
          .SqlDbType = SqlDbType.Int, _
          .Value = intEmployeeID}
    End Function

    ''' <summary>
    ''' Unlike GetDataTableForDate, no conversion to UTC happens here: the Date goes out exactly as
    ''' given.
    ''' </summary>
    Friend Shared Function ParamTimeStampUTC(ByVal dtTimeStampUTC As Date) As SqlParameter
        Return New SqlClient.SqlParameter() With { _
          .ParameterName = "@TimeStampUTC", _
          .SqlDbType = SqlDbType.DateTime, _
          .Value = dtTimeStampUTC}
    End Function

    ''' <summary>
    ''' Float holds a Double without loss, so an equality term on a coordinate matches only the
    ''' exact stored value.
    ''' </summary>
    Friend Shared Function ParamLatitude(ByVal dblLatitude As Double) As SqlParameter
        Return New SqlClient.SqlParameter() With { _
          .ParameterName = "@Latitude", _
          .SqlDbType = SqlDbType.[Float], _
          .Value = dblLatitude}
    End Function

    Friend Shared Function ParamLongitude(ByVal dblLongitude As Double) As SqlParameter
        Return New SqlClient.SqlParameter() With { _
          .ParameterName = "@Longitude", _
          .SqlDbType = SqlDbType.[Float], _
          .Value = dblLongitude}
    End Function

#Region " Xtra Functions "

    ''' <summary>
    ''' Returns the window from dDate converted to UTC up to the same local time on the next day,
    ''' so a daylight-saving day keeps its own 23 or 25 hours. For example, local midnight at UTC+2
    ''' queries 22:00 UTC the day before up to 22:00 UTC, with the end excluded. A dDate of Kind Utc
    ''' is not shifted. Unspecified is treated as local.
    ''' </summary>
    Friend Shared Function GetDataTableForDate(ByVal dDate As Date) As clsRalbetoDtGps

        Try
            ' The window is half-open, so a point stamped exactly at the end instant belongs to
            ' the following day's query and is never counted twice.
            Dim strSQL As String = _
              "SELECT " & _
                "[GpsID], " & _
                "[DeviceName], " & _
                "[EmployeeID], " & _
                "[TimeStampUTC], " & _
                "[Latitude], " & _
                "[Longitude] " & _
              "FROM [Gps] " & _
              "WHERE [TimeStampUTC] >= @TimeStampUTC AND [TimeStampUTC] < @ToTimeStampUTC"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@TimeStampUTC", dDate.ToUniversalTime()) ' Date MUST be converted to UTC for TimeStampUTC lookup
                    ' Going back through ToLocalTime gives a Local-kind value, so AddDays counts
                    ' one day on the local clock before the final conversion to UTC fixes the end
                    ' of the window.
                    scCommand.Parameters.AddWithValue("@ToTimeStampUTC", dDate.ToUniversalTime().ToLocalTime().AddDays(1).ToUniversalTime())
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim dtGps As New clsRalbetoDtGps
                        ' The typed table is filled directly. Because the connection is already
                        ' open, the adapter leaves it open.
                        sdaDataAdapter.Fill(dtGps)
                        ' Returning inside the Using blocks disposes the adapter, the command and
                        ' the connection on the way out.
                        Return dtGps
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.GetDataTableForDate: Error retrieving data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same UTC window as GetDataTableForDate, narrowed to one EmployeeID. An unknown
    ''' employee gives an empty table, not an error.
    ''' </summary>
    Friend Shared Function GetDataTableForDateEmployee(ByVal dDate As Date, ByVal intEmployeeID As Integer) As clsRalbetoDtGps

        Try
            Dim strSQL As String = _
              "SELECT " & _
                "[GpsID], " & _
                "[DeviceName], " & _
                "[EmployeeID], " & _
                "[TimeStampUTC], " & _
                "[Latitude], " & _
                "[Longitude] " & _
              "FROM [Gps] " & _
              "WHERE [TimeStampUTC] >= @TimeStampUTC AND [TimeStampUTC] < @ToTimeStampUTC AND [EmployeeID] = @EmployeeID"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@TimeStampUTC", dDate.ToUniversalTime()) ' Date MUST be converted to UTC for TimeStampUTC lookup
                    scCommand.Parameters.AddWithValue("@ToTimeStampUTC", dDate.ToUniversalTime().ToLocalTime().AddDays(1).ToUniversalTime())
                    scCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim dtGps As New clsRalbetoDtGps
                        sdaDataAdapter.Fill(dtGps)
                        Return dtGps
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.GetDataTableForDateEmployee: Error retrieving data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same UTC window, narrowed to one DeviceName by exact equality rather than the LIKE
    ''' matching of FillLike. AddWithValue infers NVarChar from the String.
    ''' </summary>
    Friend Shared Function GetDataTableForDateDevice(ByVal dDate As Date, ByVal strDeviceName As String) As clsRalbetoDtGps

        Try
            Dim strSQL As String = _
              "SELECT " & _
                "[GpsID], " & _
                "[DeviceName], " & _
                "[EmployeeID], " & _
                "[TimeStampUTC], " & _
                "[Latitude], " & _
                "[Longitude] " & _
              "FROM [Gps] " & _
              "WHERE [TimeStampUTC] >= @TimeStampUTC AND [TimeStampUTC] < @ToTimeStampUTC AND DeviceName = @DeviceName"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@TimeStampUTC", dDate.ToUniversalTime()) ' Date MUST be converted to UTC for TimeStampUTC lookup
                    scCommand.Parameters.AddWithValue("@ToTimeStampUTC", dDate.ToUniversalTime().ToLocalTime().AddDays(1).ToUniversalTime())
                    ' A Nothing strDeviceName leaves the parameter with no value, which SQL Server
                    ' rejects as not supplied, and the error comes back wrapped.
                    scCommand.Parameters.AddWithValue("@DeviceName", strDeviceName)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim dtGps As New clsRalbetoDtGps
                        sdaDataAdapter.Fill(dtGps)
                        Return dtGps
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGps.GetDataTableForDate: Error retrieving data from table ""Gps"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
