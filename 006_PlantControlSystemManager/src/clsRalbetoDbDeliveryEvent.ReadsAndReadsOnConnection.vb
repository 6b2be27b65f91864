' Reads rows of the DeliveryEvent table into typed ADO.NET containers: a typed dataset, a typed
' table, or a single typed row. Every method builds one SELECT over the same sixteen columns, runs
' it through a SqlDataAdapter with a 15-second timeout, and returns the filled result. The dataset
' methods open and close their own connection from Connection.RalbetoConnectionString. The row and
' table methods run on a connection the caller supplies and never open or close it themselves.
' Filters come either from a fixed DeliveryEventID parameter or from SqlParameter lists whose
' names double as column names, and sort text is checked against SortListPattern before it joins
' the SQL. Any failure other than a thread abort reaches the caller as an ApplicationException
' that keeps the original as its inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports PlantControlSystemManager.clsRalbetoDbDeliveryEvent

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEvent


    'Returns a dataset

    '''<summary>Executes "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE " + aspParams + " ORDER BY " + strOrderBy</summary>
    '''<returns>A clsRalbetoDsDeliveryEvent object filled with data</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryEvent

        ' Combines the LIKE-style filter of GetRecordLike with a validated ORDER BY. For example,
        ' strOrderBy "[OrderID] DESC" with parameters @DeliveryAcceptPerson = "A%" and @DeliveryID
        ' = 3 yields "... FROM [DeliveryEvent] WHERE [DeliveryAcceptPerson] LIKE
        ' @DeliveryAcceptPerson AND [DeliveryID] = @DeliveryID ORDER BY [OrderID] DESC".
        Dim clsDs As clsRalbetoDsDeliveryEvent
        Try
            Dim strbSQL As StringBuilder
            Dim lstrWHERE As List(Of String)
            Dim aspParam As SqlParameter

            ' Each parameter adds one condition to this list, in the order the parameters were
            ' passed.
            lstrWHERE = New List(Of String)
            ' The columns are listed by name, so the query always fetches these sixteen columns in
            ' this order, whatever else the table holds.
            strbSQL = New StringBuilder("SELECT [DeliveryEventID], [DeliveryID], [OrderID], " + _
                                                "[DeliveryAcceptPerson], [DeliveryAcceptSignature], " + _
                                                "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], " + _
                                                "[DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], " + _
                                                "[HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " + _
                                         "FROM [DeliveryEvent]")
            'Append WHERE clause
            For Each aspParam In aspParams
                ' The name serves as both the column name and the placeholder. It must carry the
                ' '@', and once the '@' is stripped it must match a DeliveryEvent column. This
                ' throw is inside the Try, so the caller receives it wrapped in the outer
                ' ApplicationException.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & aspParam.ParameterName)
                End If
                ' String values are compared with LIKE, so the caller supplies any % or _
                ' wildcards, and a string with none behaves much like equality. Every other value,
                ' including DBNull.Value, takes the = branch. Under the default ANSI_NULLS ON
                ' setting, = against NULL matches no rows.
                If TypeOf aspParam.Value Is String Then
                    ' Trim removes every '@' from both ends, so "@DeliveryAcceptPerson" becomes
                    ' "[DeliveryAcceptPerson] LIKE @DeliveryAcceptPerson".
                    lstrWHERE.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWHERE.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & aspParam.ParameterName)
                End If
            Next
            ' With no parameters the list stays empty and no WHERE is added, so every row is
            ' returned, sorted. Because the conditions are joined with AND, each added parameter
            ' narrows the result.
            If lstrWHERE.Count > 0 Then
                strbSQL.Append(" WHERE " & Join(lstrWHERE.ToArray, " AND "))
            End If
            ' ORDER BY cannot be sent as a parameter, so it is pasted into the SQL text. This
            ' pattern limits it to column names, each with an optional ASC or DESC. "[OrderID]
            ' DESC, [DeliveryID]" passes. Quotes, semicolons, dashes and parentheses fail, and
            ' so does an empty string. The check runs before any connection is opened.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If
            ' The text is appended verbatim after the check, so the names in it must be real
            ' DeliveryEvent columns or SQL Server rejects the query when Fill runs.
            strbSQL.Append(" ORDER BY " & strOrderBy)

            'Create and fill the dataset
            Using cnnDbConn As New SqlConnection(Connection.RalbetoConnectionString)
                ' This connection belongs to the method. It is opened here and released when the
                ' Using block ends, so the returned dataset holds disconnected data.
                cnnDbConn.Open()
                Using cmdDbCommand As New SqlCommand(strbSQL.ToString, cnnDbConn)
                    ' CommandTimeout is in seconds. A value of 15 is half of the SqlClient default
                    ' of 30, so a slow query fails sooner and reaches the caller as the wrapped
                    ' ApplicationException.
                    cmdDbCommand.CommandTimeout = 15
                    ' The caller's own SqlParameter instances are attached. SqlClient rejects a
                    ' parameter that already belongs to another command's collection, so a
                    ' parameter object still held by another command cannot be passed here.
                    cmdDbCommand.Parameters.AddRange(aspParams)
                    Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                        clsDs = New clsRalbetoDsDeliveryEvent
                        ' Fill maps the result set to the source table name DeliveryEvent. If the
                        ' typed dataset defines a table with that name, the rows go into it and
                        ' not into a generic "Table".
                        sdaDbAdapter.Fill(clsDs, "DeliveryEvent")
                    End Using
                End Using
                ' Dispose at End Using also closes the connection, so a path that leaves by
                ' exception still releases it.
                cnnDbConn.Close()
            End Using
        Catch ex As ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged before the general handler below can
            ' wrap it, so code higher up sees the abort itself and not an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException, including the '@' and ORDER BY
            ' checks above. Its Message joins this prefix with the original message, and its
            ' InnerException keeps the original.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & _
                                           ex.Message, ex)
        End Try

        ' clsDs is assigned only on the success path, and every failing path leaves through a
        ' Throw. The value returned here is therefore a filled dataset, possibly one with no rows.
        Return clsDs
    End Function
    '''<summary>Executes "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID"</summary>
    '''<param>intDeliveryEventID As Integer</param>
    '''<returns>A clsRalbetoDsDeliveryEvent object filled with data</returns>
    Friend Shared Function GetDataSet(ByVal intDeliveryEventID As Integer) As clsRalbetoDsDeliveryEvent

        ' Fetches the rows whose DeliveryEventID equals the argument into a new typed dataset.
        ' When nothing matches, the dataset comes back with an empty DeliveryEvent table and not
        ' Nothing.
        Dim clsDs As clsRalbetoDsDeliveryEvent
        Try
            Dim strSQL As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID"

            'Create and fill the dataset
            Using cnnDbConn As New SqlConnection(Connection.RalbetoConnectionString)
                cnnDbConn.Open()
                Using cmdDbCommand As New SqlCommand(strSQL, cnnDbConn)
                    cmdDbCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer argument, so the key is
                    ' sent as an int parameter.
                    cmdDbCommand.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                    Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                        clsDs = New clsRalbetoDsDeliveryEvent
                        sdaDbAdapter.Fill(clsDs, "DeliveryEvent")
                    End Using
                End Using
                cnnDbConn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & _
                                           ex.Message, ex)
        End Try

        Return clsDs
    End Function

    '''<summary>Executes "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID ORDER BY " + strOrderBy</summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intDeliveryEventID As Integer) As clsRalbetoDsDeliveryEvent

        ' Runs the same key lookup as GetDataSet(Integer) but appends strOrderBy after the WHERE.
        ' The sort changes the result only when more than one row shares the ID.
        Dim clsDs As clsRalbetoDsDeliveryEvent
        Try
            ' The sort text is checked before any SQL is built or any connection is opened. On
            ' failure, the Catch below rethrows an ApplicationException whose inner exception
            ' reads "Invalid ORDER BY clause.".
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If
            ' Example: strOrderBy "[DeliveryAcceptTimestamp] DESC" with ID 8 gives "... WHERE
            ' [DeliveryEventID] = @DeliveryEventID ORDER BY [DeliveryAcceptTimestamp] DESC", and 8
            ' is sent as the parameter value.
            Dim strSQL As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID ORDER BY " + strOrderBy

            'Create and fill the dataset
            Using cnnDbConn As New SqlConnection(Connection.RalbetoConnectionString)
                cnnDbConn.Open()
                Using cmdDbCommand As New SqlCommand(strSQL, cnnDbConn)
                    cmdDbCommand.CommandTimeout = 15
                    cmdDbCommand.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                    Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                        clsDs = New clsRalbetoDsDeliveryEvent
                        sdaDbAdapter.Fill(clsDs, "DeliveryEvent")
                    End Using
                End Using
                cnnDbConn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & _
                                           ex.Message, ex)
        End Try

        Return clsDs
    End Function

    '''<summary>Executes "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID"</summary>
    '''<returns>A clsRalbetoDsDeliveryEvent object filled with data</returns>
    Friend Shared Function GetRecord(intDeliveryEventID As Integer) As clsRalbetoDsDeliveryEvent

        ' Runs the same SQL as GetDataSet(Integer) and returns the same kind of dataset. Only the
        ' method name in the failure message differs.
        Dim clsDs As clsRalbetoDsDeliveryEvent
        Try
            Dim strSQL As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID"

            'Create and fill the dataset
            Using cnnDbConn As New SqlConnection(Connection.RalbetoConnectionString)
                cnnDbConn.Open()
                Using cmdDbCommand As New SqlCommand(strSQL, cnnDbConn)
                    cmdDbCommand.CommandTimeout = 15
                    cmdDbCommand.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                    Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                        clsDs = New clsRalbetoDsDeliveryEvent
                        sdaDbAdapter.Fill(clsDs, "DeliveryEvent")
                    End Using
                End Using
                cnnDbConn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetRecord: Error retrieving data from table ""DeliveryEvent"": " & _
                                           ex.Message, ex)
        End Try

        Return clsDs
    End Function

    '''<param>aspParams As SqlParameter(), list of sql parameters(Eg: {New SqlParameter("@DeliveryEventID", 8), New SqlParameter("@DeliveryID", 3)}</param>
    '''<returns>A clsRalbetoDsDeliveryEvent object filled with data</returns>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryEvent

        ' Builds an equality-only filter in which each parameter name, minus its '@', is the
        ' column, and the conditions are joined with AND. For example, {@DeliveryEventID = 8,
        ' @DeliveryID = 3} gives "WHERE [DeliveryEventID] = @DeliveryEventID AND [DeliveryID] =
        ' @DeliveryID".
        Dim clsDs As clsRalbetoDsDeliveryEvent
        Try
            Dim strbSQL As StringBuilder
            Dim lstrWHERE As List(Of String)
            Dim aspParam As SqlParameter

            lstrWHERE = New List(Of String)
            strbSQL = New StringBuilder("SELECT [DeliveryEventID], [DeliveryID], [OrderID], " + _
                                                "[DeliveryAcceptPerson], [DeliveryAcceptSignature], " + _
                                                "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], " + _
                                                "[DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], " + _
                                                "[HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " + _
                                         "FROM [DeliveryEvent]")
            'Append WHERE clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & aspParam.ParameterName)
                End If
                ' Every parameter gets =, string or not, so a % inside a string value is matched
                ' literally and not as a wildcard, unlike in GetRecordLike.
                lstrWHERE.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                              "] = " & aspParam.ParameterName)
            Next
            ' Called with no parameters, the query has no WHERE and the dataset receives the whole
            ' table.
            If lstrWHERE.Count > 0 Then
                strbSQL.Append(" WHERE " & Join(lstrWHERE.ToArray, " AND "))
            End If

            'Create and fill the dataset
            Using cnnDbConn As New SqlConnection(Connection.RalbetoConnectionString)
                cnnDbConn.Open()
                Using cmdDbCommand As New SqlCommand(strbSQL.ToString, cnnDbConn)
                    cmdDbCommand.CommandTimeout = 15
                    ' The placeholders in the WHERE text were built from these same names, so each
                    ' attached parameter has exactly one matching placeholder.
                    cmdDbCommand.Parameters.AddRange(aspParams)
                    Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                        clsDs = New clsRalbetoDsDeliveryEvent
                        sdaDbAdapter.Fill(clsDs, "DeliveryEvent")
                    End Using
                End Using
                cnnDbConn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetRecord: Error retrieving data from table ""DeliveryEvent"": " & _
                                           ex.Message, ex)
        End Try

        Return clsDs
    End Function
    '''<summary>Executes "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE " + aspParams</summary>
    '''<returns>A clsRalbetoDsDeliveryEvent object filled with data</returns>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryEvent

        ' Works like GetDataSetLikeSort without the ORDER BY. String values use LIKE, other values
        ' use =, and rows arrive in whatever order the server returns them.
        Dim clsDs As clsRalbetoDsDeliveryEvent
        Try
            Dim strbSQL As StringBuilder
            Dim lstrWHERE As List(Of String)
            Dim aspParam As SqlParameter

            lstrWHERE = New List(Of String)
            strbSQL = New StringBuilder("SELECT [DeliveryEventID], [DeliveryID], [OrderID], " + _
                                                "[DeliveryAcceptPerson], [DeliveryAcceptSignature], " + _
                                                "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], " + _
                                                "[DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], " + _
                                                "[HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " + _
                                         "FROM [DeliveryEvent]")
            'Append WHERE clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & aspParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value and not on the parameter's
                ' SqlDbType. A string-typed parameter whose Value is DBNull therefore still gets
                ' =.
                If TypeOf aspParam.Value Is String Then
                    lstrWHERE.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWHERE.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWHERE.Count > 0 Then
                strbSQL.Append(" WHERE " & Join(lstrWHERE.ToArray, " AND "))
            End If

            'Create and fill the dataset
            Using cnnDbConn As New SqlConnection(Connection.RalbetoConnectionString)
                cnnDbConn.Open()
                Using cmdDbCommand As New SqlCommand(strbSQL.ToString, cnnDbConn)
                    cmdDbCommand.CommandTimeout = 15
                    cmdDbCommand.Parameters.AddRange(aspParams)
                    Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                        clsDs = New clsRalbetoDsDeliveryEvent
                        sdaDbAdapter.Fill(clsDs, "DeliveryEvent")
                    End Using
                End Using
                cnnDbConn.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetRecord: Error retrieving data from table ""DeliveryEvent"": " & _
                                           ex.Message, ex)
        End Try

        Return clsDs
    End Function
    ''' <summary>
    ''' Returns the first row of an unfiltered, unsorted SELECT run on the caller's connection, or
    ''' Nothing when DeliveryEvent is empty. Without an ORDER BY, SQL Server decides which row comes
    ''' first. The command sets no Transaction, so SqlClient refuses it if the connection has a
    ''' pending local transaction.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) _
            As clsRalbetoDrDeliveryEvent

        ' Starts as Nothing so that the empty-table case returns Nothing.
        Dim clsDr As clsRalbetoDrDeliveryEvent = Nothing
        Try
            Dim strSQL As String

            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]" 'Create and fill the datatable
            ' scConnection is used as given. If it is closed, Fill opens it for the query and
            ' closes it again; if it is already open, it stays open afterwards.
            Using cmdDbCommand As New SqlCommand(strSQL, scConnection)
                cmdDbCommand.CommandTimeout = 15
                Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                    ' The typed table is a local buffer disposed at End Using. All matching rows
                    ' are read from the server even though only the first one is kept.
                    Using clsDt As New clsRalbetoDtDeliveryEvent
                        sdaDbAdapter.Fill(clsDt)
                        ' Zero rows leave clsDr at Nothing, so callers must test the result before
                        ' using it.
                        If clsDt.Rows.Count > 0 Then
                            ' The cast assumes the typed table creates clsRalbetoDrDeliveryEvent rows.
                            ' If not, the InvalidCastException arrives wrapped in an
                            ' ApplicationException.
                            clsDr = CType(clsDt.Rows(0), clsRalbetoDrDeliveryEvent)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataRow: Error retrieving data from " & _
                                           "table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
        ' Nothing here means that no row exists; errors always arrive as exceptions.
        Return clsDr
    End Function

    ''' <summary>
    ''' Applies the equality filter of GetRecord(ParamArray) on the caller's connection and returns
    ''' the first matching row, or Nothing when none match. Any further matches are discarded, and
    ''' with no parameters the first row of the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrDeliveryEvent

        Dim clsDr As clsRalbetoDrDeliveryEvent = Nothing
        Try
            Dim strbSQL As StringBuilder
            Dim lstrWHERE As List(Of String)
            Dim aspParam As SqlParameter

            lstrWHERE = New List(Of String)
            strbSQL = New StringBuilder("SELECT [DeliveryEventID], [DeliveryID], [OrderID], " + _
                                                "[DeliveryAcceptPerson], [DeliveryAcceptSignature], " + _
                                                "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], " + _
                                                "[DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], " + _
                                                "[HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " + _
                                         "FROM [DeliveryEvent]")
            'Append WHERE clause
            For Each aspParam In aspParams
                ' A name without the leading '@' stops the method before the command is created,
                ' so nothing is sent to the server.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & aspParam.ParameterName)
                End If
                lstrWHERE.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                              "] = " & aspParam.ParameterName)
            Next
            If lstrWHERE.Count > 0 Then
                strbSQL.Append(" WHERE " & Join(lstrWHERE.ToArray, " AND "))
            End If

            'Create and fill the datatable
            Using cmdDbCommand As New SqlCommand(strbSQL.ToString, scConnection)
                cmdDbCommand.CommandTimeout = 15
                cmdDbCommand.Parameters.AddRange(aspParams)
                Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                    Using clsDt As New clsRalbetoDtDeliveryEvent
                        sdaDbAdapter.Fill(clsDt)
                        If clsDt.Rows.Count > 0 Then
                            ' Rows(0) exists here because Count > 0 was checked. As in
                            ' GetDataRow(SqlConnection), the cast relies on the typed table
                            ' producing clsRalbetoDrDeliveryEvent rows.
                            clsDr = CType(clsDt.Rows(0), clsRalbetoDrDeliveryEvent)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataRow: Error retrieving data from " & _
                                           "table ""DeliveryEvent"": " & ex.Message, ex)
        End Try

        Return clsDr
    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrDeliveryEvent

        Dim clsDr As clsRalbetoDrDeliveryEvent = Nothing
        Try
            Dim strbSQL As StringBuilder
            Dim lstrWHERE As List(Of String)
            Dim aspParam As SqlParameter

            lstrWHERE = New List(Of String)
            strbSQL = New StringBuilder("SELECT [DeliveryEventID], [DeliveryID], [OrderID], " + _
                                                "[DeliveryAcceptPerson], [DeliveryAcceptSignature], " + _
                                                "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], " + _
                                                "[DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], " + _
                                                "[HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " + _
                                         "FROM [DeliveryEvent]")
            'Append WHERE clause
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & aspParam.ParameterName)
                End If
                ' As in GetRecordLike, only values whose runtime type is String get LIKE.
                If TypeOf aspParam.Value Is String Then
                    lstrWHERE.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWHERE.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                  "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWHERE.Count > 0 Then
                strbSQL.Append(" WHERE " & Join(lstrWHERE.ToArray, " AND "))
            End If

            'Create and fill the datatable
            Using cmdDbCommand As New SqlCommand(strbSQL.ToString, scConnection)
                cmdDbCommand.CommandTimeout = 15
                cmdDbCommand.Parameters.AddRange(aspParams)
                Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                    Using clsDt As New clsRalbetoDtDeliveryEvent
                        sdaDbAdapter.Fill(clsDt)
                        If clsDt.Rows.Count > 0 Then
                            clsDr = CType(clsDt.Rows(0), clsRalbetoDrDeliveryEvent)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataRow: Error retrieving data from " & _
                                           "table ""DeliveryEvent"": " & ex.Message, ex)
        End Try

        Return clsDr
    End Function
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                ByVal intDeliveryEventID As Integer) As clsRalbetoDrDeliveryEvent

        Dim clsDr As clsRalbetoDrDeliveryEvent = Nothing
        Try
            Dim strSQL As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID"


            'Create and fill the datatable
            Using cmdDbCommand As New SqlCommand(strSQL, scConnection)
                cmdDbCommand.CommandTimeout = 15
                cmdDbCommand.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                    Using clsDt As New clsRalbetoDtDeliveryEvent
                        sdaDbAdapter.Fill(clsDt)
                        If clsDt.Rows.Count > 0 Then
                            clsDr = CType(clsDt.Rows(0), clsRalbetoDrDeliveryEvent)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataRow: Error retrieving data from " & _
                                           "table ""DeliveryEvent"": " & ex.Message, ex)
        End Try

        Return clsDr
    End Function

    ''' <summary>
    ''' Returns every DeliveryEvent row in a new typed table. The table is empty, but not Nothing,
    ''' when DeliveryEvent has no rows. The caller owns both the connection and the returned table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtDeliveryEvent

        Dim clsDt As clsRalbetoDtDeliveryEvent
        Try
            Dim strSQL As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            'Create and fill the datatable
            Using cmdDbCommand As New SqlCommand(strSQL, scConnection)
                cmdDbCommand.CommandTimeout = 15
                Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                    ' The table is created inside the Using blocks but not disposed by them,
                    ' because it is the return value. Only the command and the adapter are
                    ' disposed.
                    clsDt = New clsRalbetoDtDeliveryEvent
                    sdaDbAdapter.Fill(clsDt)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from " & _
                                           "table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
        Return clsDt
    End Function

    ''' <summary>
    ''' Reads the whole table like GetDataTable(SqlConnection), adding a validated ORDER BY. Its
    ''' parameter list puts strOrderBy first, unlike the connection-first order of the other
    ''' connection-based methods.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtDeliveryEvent

        Dim clsDt As clsRalbetoDtDeliveryEvent
        Try
            ' Validation happens before the command exists, so an invalid sort string never
            ' reaches the server, and the Catch wraps the failure like any other.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If
            ' Example: "[DeliveredCartonCount] DESC, [DeliveryEventID]" yields "... ORDER BY
            ' [DeliveredCartonCount] DESC, [DeliveryEventID]". The largest carton counts come
            ' first, and ties are ordered by ascending ID.
            Dim strSQL As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] ORDER BY " + strOrderBy

            'Create and fill the datatable
            Using cmdDbCommand As New SqlCommand(strSQL, scConnection)
                cmdDbCommand.CommandTimeout = 15
                Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                    clsDt = New clsRalbetoDtDeliveryEvent
                    sdaDbAdapter.Fill(clsDt)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from " & _
                                           "table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
        Return clsDt
    End Function

    '''<exception cref="System.ApplicationException">Parameter name missing leading '@'</exception>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeliveryEvent

        ' Runs an equality-filtered read on the caller's connection and returns all matching rows,
        ' where GetDataRow(SqlConnection, SqlParameter()) keeps only the first. For example,
        ' {@DeliveryID = 3} returns every row with DeliveryID 3, and no parameters return the
        ' whole table.
        Dim clsDt As clsRalbetoDtDeliveryEvent
        Try
            Dim strbSQL As StringBuilder
            Dim lstrWHERE As List(Of String)
            Dim aspParam As SqlParameter

            lstrWHERE = New List(Of String)
            strbSQL = New StringBuilder("SELECT [DeliveryEventID], [DeliveryID], [OrderID], " + _
                                                "[DeliveryAcceptPerson], [DeliveryAcceptSignature], " + _
                                                "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], " + _
                                                "[DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], " + _
                                                "[HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " + _
                                         "FROM [DeliveryEvent]")
            'Append WHERE clause
            For Each aspParam In aspParams
                ' A name such as "DeliveryID" without the '@' throws here, before the command is
                ' created.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                                   "Parameter: " & aspParam.ParameterName)
                End If
                lstrWHERE.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                              "] = " & aspParam.ParameterName)
            Next
            ' The WHERE is added only when at least one condition exists, because a bare " WHERE "
            ' would be invalid SQL.
            If lstrWHERE.Count > 0 Then
                strbSQL.Append(" WHERE " & Join(lstrWHERE.ToArray, " AND "))
            End If

            'Create and fill the datatable
            Using cmdDbCommand As New SqlCommand(strbSQL.ToString, scConnection)
                cmdDbCommand.CommandTimeout = 15
                cmdDbCommand.Parameters.AddRange(aspParams)
                Using sdaDbAdapter As New SqlDataAdapter(cmdDbCommand)
                    clsDt = New clsRalbetoDtDeliveryEvent
                    sdaDbAdapter.Fill(clsDt)
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from " & _
                                           "table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
        ' Reached only on success; every failure leaves through the Throw above.
        Return clsDt
    End Function
End Class
