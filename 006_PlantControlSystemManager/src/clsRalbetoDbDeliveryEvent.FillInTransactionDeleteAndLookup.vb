Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEvent

    '=========================================================================
    ' Methods
    '=========================================================================

#Region "SelectAll functions"

    '---------------------------------------------------------------------
    ' Fill
    '
    ' Description:
    '	Executes a query to retrieve all data rows into a DataSet.
    '
    ' Inputs:
    '	dsDataSet		- DataSet to hold the returned data.
    '	scConnection	- SqlConnection to use.
    '	stTransaction	- SqlTransaction to use or Nothing.
    ' 
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        ' Everything is wrapped so any failure reaches the caller as an ApplicationException whose
        ' message names the table and whose inner exception is the original.
        Try
            ' Columns are listed explicitly, so the loaded table carries exactly these sixteen
            ' columns; a column added to the database is not read until it is added to this list
            ' and to the other SELECT texts below.
            Const strSQL As String = _
                "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"

            ' Passing stTransaction lets the read take part in the caller's transaction; when it
            ' is Nothing the command runs outside any transaction, and SqlClient rejects that if
            ' the connection has a pending local transaction.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds, half the SqlCommand default of 30; a query running
                ' longer raises a SqlException that the handler below wraps.
                cmd.CommandTimeout = 15

                Using da As New SqlDataAdapter(cmd)
                    ' The adapter opens scConnection if it is closed and closes it again
                    ' afterwards, but leaves an already open connection open, as a transaction
                    ' needs. Rows load into the table named "DeliveryEvent", so repeated calls on
                    ' the same DataSet fill that existing table rather than a fresh one.
                    da.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' Caught before the general handler so a thread abort propagates unchanged instead of
            ' being wrapped; swapping the two Catch blocks would wrap it.
            Throw
        Catch Ex As Exception
            ' Ex.Message is appended and Ex kept as the inner exception, so callers still see the
            ' server's text and the original stack.
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    '---------------------------------------------------------------------
    ' FillSort
    '
    ' Description:
    '	Executes a sorted query to retrieve all data rows into a DataSet.
    '
    ' Inputs:
    '	dsDataSet		- DataSet to hold the returned data.
    '	strOrderBy		- Sort clause, not including "ORDER BY".
    '	scConnection	- SQLConnection to use.
    '	stTransaction	- SQLTransaction to use or Nothing.
    '
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        Try
            ' This base text already ends with ORDER BY and a trailing space, so whatever
            ' OrderByTerm returns follows it directly.
            Const strSQLbase As String = _
                "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] ORDER BY "
            ' The sort clause is appended exactly as given and must be a valid column list; an
            ' empty one leaves the rows unsorted.
            Dim strSQL As String = strSQLbase & OrderByTerm(strOrderBy)

            ' The sort clause reaches the command text through OrderByTerm rather than as a
            ' parameter, because SQL Server cannot bind an ORDER BY column list to a parameter.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15

                Using da As New SqlDataAdapter(cmd)
                    ' Loading works as in Fill; the rows enter the table in the order the server
                    ' returns them.
                    da.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    '---------------------------------------------------------------------
    ' Fill
    '
    ' Description:
    '	Executes a parameterized query to retrieve data rows into a
    '   DataSet.
    '
    ' Inputs:
    '	dsDataSet		- DataSet to hold the returned data.
    '	scConnection	- SqlConnection to use.
    '	stTransaction	- SqlTransaction to use or Nothing.
    '   aspParams       - SqlParameter list.
    ' 
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' One condition string per parameter is collected here and later joined with AND, so
            ' every extra parameter narrows the result.
            Dim aconditions As New System.Collections.Generic.List(Of String)
            ' With no parameters the loop does nothing and the query reads the whole table, the
            ' same as the parameterless Fill.
            For Each p As SqlParameter In aspParams
                ' The '@' prefix is required because the name doubles as the column name once
                ' stripped; a name without it could not be bound in the command text.
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' Trim removes '@' from both ends, so "@DeliveryID" yields [DeliveryID] =
                ' @DeliveryID. The parameter name must therefore match a column of DeliveryEvent
                ' exactly, or the server rejects the query.
                aconditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            Dim strSQL As String = _
                "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            ' WHERE is added only when there is at least one condition, since a bare WHERE would
            ' be a syntax error.
            If aconditions.Count > 0 Then
                ' Example: parameters @DeliveryID=42 and @OrderID=7 give WHERE [DeliveryID] =
                ' @DeliveryID AND [OrderID] = @OrderID, and the values travel separately as bound
                ' parameters.
                strSQL &= " WHERE " & Join(aconditions.ToArray(), " AND ")
            End If

            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command; ADO.NET lets a
                ' parameter belong to only one collection, so each call needs freshly created
                ' parameters, such as those from the Param factories at the end.
                cmd.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    '---------------------------------------------------------------------
    ' FillSort
    '
    ' Description:
    '	Executes a parameterized, sorted query to retrieve all data 
    '   rows into a DataSet.
    '
    ' Inputs:
    '	dsDataSet		- DataSet to hold the returned data.
    '	strOrderBy		- Sort clause, not including "ORDER BY".
    '	scConnection	- SqlConnection to use.
    '	stTransaction	- SqlTransaction to use or Nothing.
    '   aspParams       - SqlParameter list.
    ' 
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Conditions are built exactly as in the parameterized Fill; the sort clause is
            ' appended only after the WHERE clause so the statement stays valid.
            Dim aconditions As New System.Collections.Generic.List(Of String)
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                aconditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            Dim strSQLbase As String = _
                "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            If aconditions.Count > 0 Then
                ' Example: one parameter @OrderID gives SELECT ... WHERE [OrderID] = @OrderID, and
                ' ORDER BY with OrderByTerm's output follows next.
                strSQLbase &= " WHERE " & Join(aconditions.ToArray(), " AND ")
            End If
            ' The sort clause is appended as given after any WHERE clause.
            Dim strSQL As String = strSQLbase & " ORDER BY " & OrderByTerm(strOrderBy)
            
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                ' Fresh parameter objects are needed here for the same reason as in the
                ' parameterized Fill.
                cmd.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    '---------------------------------------------------------------------
    ' FillLike
    '
    ' Description:
    '	Executes a parameterized lookup query to retrieve all matching 
    '   data rows into a DataSet.
    '
    ' Inputs:
    '	dsDataSet		- DataSet to hold the returned data.
    '	scConnection	- SqlConnection to use.
    '	stTransaction	- SqlTransaction to use or Nothing.
    '   aspParams       - SqlParameter list.
    ' 
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Same collection of AND-joined conditions as in Fill, except that the operator
            ' depends on each value.
            Dim aconditions As New System.Collections.Generic.List(Of String)
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' The choice follows the runtime type of Value, not its SqlDbType: a String uses
                ' LIKE so the caller can embed SQL wildcards, e.g. "A%" matches every
                ' DeliveryAcceptPerson starting with A, while a string without wildcards acts as
                ' an equality test.
                If TypeOf p.Value Is String Then
                    aconditions.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    ' Every non-string value, including a Value of Nothing, keeps the exact =
                    ' comparison.
                    aconditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            Dim strSQL As String = _
                "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            If aconditions.Count > 0 Then
                ' Example: @DeliveryAcceptPerson="A%" and @OrderID=7 give WHERE
                ' [DeliveryAcceptPerson] LIKE @DeliveryAcceptPerson AND [OrderID] = @OrderID.
                strSQL &= " WHERE " & Join(aconditions.ToArray(), " AND ")
            End If

            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                ' Parameters are bound as given, so any wildcards stay part of the value rather
                ' than the command text.
                cmd.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    '---------------------------------------------------------------------
    ' FillLikeSort
    '
    ' Description:
    '	Executes a parameterized, sorted lookup query to retrieve all 
    '   matching data rows into a DataSet.
    '
    ' Inputs:
    '	dsDataSet		- DataSet to hold the returned data.
    '	strOrderBy		- Sort clause, not including "ORDER BY".
    '	scConnection	- SqlConnection to use.
    '	stTransaction	- SqlTransaction to use or Nothing.
    '   aspParams       - SqlParameter list.
    ' 
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Conditions are built exactly as in FillLike; the sort clause comes after them.
            Dim aconditions As New System.Collections.Generic.List(Of String)
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' String values again select LIKE and everything else selects =, decided per
                ' parameter.
                If TypeOf p.Value Is String Then
                    aconditions.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    aconditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next
            Dim strSQLbase As String = _
                "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            If aconditions.Count > 0 Then
                ' WHERE appears only when at least one parameter was passed, keeping ORDER BY
                ' directly after FROM otherwise.
                strSQLbase &= " WHERE " & Join(aconditions.ToArray(), " AND ")
            End If
            ' The sort clause is appended as given after any WHERE clause.
            Dim strSQL As String = strSQLbase & " ORDER BY " & OrderByTerm(strOrderBy)
            
            ' As in the other Fill variants, the transaction argument may be Nothing only if the
            ' connection has no pending local transaction.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

#End Region

#Region "SelectOne functions"

    '---------------------------------------------------------------------
    ' Fill
    '
    ' Description:
    '	Executes a query to retrieve one data row into a DataSet.
    '
    ' Inputs:
    '	dsDataSet		- DataSet to hold the returned data.
    '	scConnection	- SqlConnection to use.
    '	stTransaction	- SqlTransaction to use or Nothing.
    '	intDeliveryEventID		- Key field of row to return.
    ' 
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intDeliveryEventID As Integer)

        Try
            ' The key is always bound as @DeliveryEventID and never concatenated, so the statement
            ' text is the same for every key.
            Const strSQL As String = _
                "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE " & _
                "[DeliveryEventID] = @DeliveryEventID"

            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                cmd.Parameters.AddWithValue("@DeliveryEventID", _
                    intDeliveryEventID)

                Using da As New SqlDataAdapter(cmd)
                    ' When no row has this key the table receives no rows, so callers must check
                    ' the row count rather than assume one row arrived.
                    da.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

#End Region

#Region "Delete functions"

    '---------------------------------------------------------------------
    ' Delete
    '
    ' Description:
    '	Deletes one data row.
    '
    ' Inputs:
    '	intDeliveryEventID		- Key field of row to delete.
    ' 
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal intDeliveryEventID As Integer)

        Try
            ' The key is bound as a parameter, as in the single-row Fill.
            Const strSQL As String = _
                "DELETE FROM [DeliveryEvent] WHERE " & _
                "[DeliveryEventID] = @DeliveryEventID"

            ' This overload opens its own connection from Connection.RalbetoConnectionString, so
            ' the delete commits on its own and cannot join a transaction held elsewhere; the
            ' overloads taking a transaction exist for that.
            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15
                    cmd.Parameters.AddWithValue("@DeliveryEventID", _
                        intDeliveryEventID)

                    ' The affected row count is discarded, so deleting a key that does not exist
                    ' completes without error.
                    cmd.ExecuteNonQuery()
                End Using

                cnn.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Delete: Error deleting data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    '---------------------------------------------------------------------
    ' Delete
    '
    ' Description:
    '	Deletes matching data rows.
    '
    ' Inputs:
    '   aspParams       - SqlParameter list.
    ' 
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub Delete( _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim aconditions As New System.Collections.Generic.List(Of String)
            ' With no parameters no WHERE is added and the statement deletes every row in the
            ' table.
            Dim strSQL As String = _
                "DELETE FROM [DeliveryEvent]"

            ' The connection is opened before the parameter names are checked; a name without '@'
            ' throws inside the Using block, which still closes the connection.
            Using cnn As New SqlConnection(Connection.RalbetoConnectionString)
                cnn.Open()

                For Each p As SqlParameter In aspParams
                    If Not p.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                    End If
                    ' As in Fill, the name minus '@' becomes the bracketed column name, e.g.
                    ' "@OrderID" gives [OrderID] = @OrderID.
                    aconditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                Next
                If aconditions.Count > 0 Then
                    ' Several parameters must all match for a row to be deleted, because the
                    ' conditions are joined with AND.
                    strSQL &= " WHERE " & Join(aconditions.ToArray(), " AND ")
                End If

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 15
                    ' These parameter objects become owned by this command's collection and cannot
                    ' be reused in another command.
                    cmd.Parameters.AddRange(aspParams)

                    ' The number of deleted rows is not reported back, so zero matches is
                    ' indistinguishable from success.
                    cmd.ExecuteNonQuery()
                End Using

                cnn.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Delete: Error deleting data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    '---------------------------------------------------------------------
    ' Delete
    '
    ' Description:
    '	Deletes one data row.
    '
    ' Inputs:
    '	scConnection	- SqlConnection to use.
    '	intDeliveryEventID		- Key field of row to delete.
    ' 
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal intDeliveryEventID As Integer)

        Try
            ' Same single-key statement as the self-connecting overload, but run on the caller's
            ' connection.
            Const strSQL As String = _
                "DELETE FROM [DeliveryEvent] WHERE " & _
                "[DeliveryEventID] = @DeliveryEventID"

            ' No transaction is passed, so scConnection must already be open and must not have a
            ' pending local transaction, or ExecuteNonQuery throws InvalidOperationException.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@DeliveryEventID", _
                    intDeliveryEventID)

                ' The connection stays open afterwards; the caller that supplied it closes it.
                cmd.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Delete: Error deleting data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    '---------------------------------------------------------------------
    ' Delete
    '
    ' Description:
    '	Deletes matching data rows.
    '
    ' Inputs:
    '	scConnection	- SqlConnection to use.
    '   aspParams       - SqlParameter list.
    ' 
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim aconditions As New System.Collections.Generic.List(Of String)
            ' Parameter names are validated before any SQL runs, so a bad name throws without
            ' touching the database.
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                aconditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            Dim strSQL As String = _
                "DELETE FROM [DeliveryEvent]"
            ' Without parameters there is no WHERE, and every row of the table is removed.
            If aconditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aconditions.ToArray(), " AND ")
            End If

            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 15
                ' Each parameter must be newly created for this call, since it is attached to this
                ' command.
                cmd.Parameters.AddRange(aspParams)

                ' As with the key overload, scConnection must be open and free of a pending local
                ' transaction.
                cmd.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Delete: Error deleting data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    '---------------------------------------------------------------------
    ' Delete
    '
    ' Description:
    '	Deletes one data row.
    '
    ' Inputs:
    '	scConnection	- SqlConnection to use.
    '	stTransaction	- SqlTransaction to use or Nothing.
    '	intDeliveryEventID		- Key field of row to delete.
    ' 
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intDeliveryEventID As Integer)

        Try
            Const strSQL As String = _
                "DELETE FROM [DeliveryEvent] WHERE " & _
                "[DeliveryEventID] = @DeliveryEventID"

            ' The caller owns both the connection and the transaction; the deletion becomes
            ' permanent only when the caller commits stTransaction, and a rollback restores the
            ' row.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.AddWithValue("@DeliveryEventID", _
                    intDeliveryEventID)

                ' No row count is returned, so a missing key completes without error.
                cmd.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Delete: Error deleting data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    '---------------------------------------------------------------------
    ' Delete
    '
    ' Description:
    '	Deletes matching data rows.
    '
    ' Inputs:
    '	scConnection	- SqlConnection to use.
    '	stTransaction	- SqlTransaction to use or Nothing.
    '   aspParams       - SqlParameter list.
    ' 
    ' Return Value: None.
    '---------------------------------------------------------------------
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim aconditions As New System.Collections.Generic.List(Of String)
            ' Names are checked and conditions built before the command exists, so an invalid name
            ' throws without touching the database.
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                aconditions.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next
            Dim strSQL As String = _
                "DELETE FROM [DeliveryEvent]"
            ' An empty parameter list deletes every row, though still inside stTransaction, so a
            ' rollback can undo it.
            If aconditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aconditions.ToArray(), " AND ")
            End If

            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                ' The supplied parameters are attached here and cannot then be added to another
                ' command.
                cmd.Parameters.AddRange(aspParams)

                ' The statement runs inside stTransaction, so its effect depends on the caller's
                ' later commit or rollback.
                cmd.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.Delete: Error deleting data from table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

#End Region

#Region "LookupDataRow functions"

    '---------------------------------------------------------------------
    ' LookupDataRowFromTable
    '
    ' Description:
    '   Finds the first matching data row in a DataTable.
    '
    ' Inputs:
    '	dtTable	        - DataTable to search.
    '   aspParams      - SqlParameter list.
    ' 
    ' Return Value: Matching data row or Nothing.
    '---------------------------------------------------------------------
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent, _
    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent
        ' Conditions here are DataColumn filter expressions with the values written in as
        ' literals, not SQL, because DataTable.Select cannot bind parameters.
        Dim aconditions As New System.Collections.Generic.List(Of String)

        Try
            ' With no parameters the joined filter is empty, Select returns every row, and the
            ' first of them is returned.
            For Each p As SqlParameter In aspParams
                ' The '@' check is kept so the same parameter objects work with both the database
                ' methods and this in-memory lookup.
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' The branches are tested in this order; String comes first so a numeric-looking
                ' string such as "42" is still compared as quoted text.
                If TypeOf p.Value Is String Then
                    ' Substring(1) drops only the leading '@' and the column name is not
                    ' bracketed. Single quotes are doubled so the literal stays closed: O'Brien
                    ' becomes DeliveryAcceptPerson = 'O''Brien'.
                    aconditions.Add(p.ParameterName.Substring(1) & " = '" & CType(p.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf p.Value Is Boolean Then
                    ' Concatenating a Boolean writes True or False, which the filter syntax reads
                    ' as Boolean constants.
                    aconditions.Add(p.ParameterName.Substring(1) & " = " & CType(p.Value, Boolean))
                ElseIf TypeOf p.Value Is DateTime Then
                    ' The invariant culture writes month/day/year with 24-hour time and all seven
                    ' fractional digits, so a stored value that carries milliseconds still equals
                    ' the filter literal.
                    aconditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, p.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", p.Value))
                ElseIf IsNumeric(p.Value) Then
                    ' Invariant formatting keeps the decimal point a period whatever the thread
                    ' culture, so a Decimal 12.5 gives PaymentAmount = 12.5 even where the local
                    ' separator is a comma.
                    aconditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, p.ParameterName.Substring(1) & " = {0}", p.Value))
                ElseIf TypeOf p.Value Is Guid Then
                    ' A Guid is written as its hyphenated string inside quotes.
                    aconditions.Add(p.ParameterName.Substring(1) & " = '" & p.Value.ToString & "'")
                Else
                    ' Any other type lands here, including DBNull.Value; a Value of Nothing makes
                    ' GetType throw instead, and the handler below wraps that too.
                    Throw New ApplicationException("Cannot select by data type '" & p.Value.GetType.ToString & "' on field [" & p.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Every condition must hold at once because they are joined with AND.
            Dim foundRows() As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent = CType(dtTable.Select(Join(aconditions.ToArray(), " AND ")), clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent())

            ' With no match the function returns Nothing rather than throwing, so callers must
            ' test the result.
            If foundRows Is Nothing OrElse foundRows.Length = 0 Then
                Return Nothing
            Else
                ' With several matches only the first in Select's result order is returned, so
                ' callers wanting one specific row should filter on DeliveryEventID.
                Return CType(foundRows(0), clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent)
            End If

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.LookupDataRowFromTable: Error filtering data in table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Function

#End Region

#Region "LookupDataTable functions"

    '---------------------------------------------------------------------
    ' LookupDataTableFromTable
    '
    ' Description:
    '   Finds all matching data rows in a DataTable.
    '
    ' Inputs:
    '	dtTable	        - DataTable to search.
    '   aspParams       - SqlParameter List.
    ' 
    ' Return Value: Data table holding the matching rows.
    '---------------------------------------------------------------------
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        ' Holds DataColumn filter expressions, built as in LookupDataRowFromTable.
        Dim aconditions As New System.Collections.Generic.List(Of String)

        Try
            ' A new, empty typed table receives copies of the matches, so the returned table is
            ' separate from dtTable and edits to it do not reach dtTable's rows.
            Dim dtResult As New clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
            ' Filter building repeats LookupDataRowFromTable branch for branch; a change to one
            ' should be made in both so the two lookups keep agreeing on what matches.
            For Each p As SqlParameter In aspParams            
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                If TypeOf p.Value Is String Then
                    ' Quotes are doubled as in the single-row lookup, so a value containing an
                    ' apostrophe still forms a valid literal.
                    aconditions.Add(p.ParameterName.Substring(1) & " = '" & CType(p.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf p.Value Is Boolean Then
                    aconditions.Add(p.ParameterName.Substring(1) & " = " & CType(p.Value, Boolean))
                ElseIf TypeOf p.Value Is DateTime Then
                    ' The fractional seconds are written too, so values carrying milliseconds
                    ' still match.
                    aconditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, p.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", p.Value))
                ElseIf IsNumeric(p.Value) Then
                    ' Numbers are formatted with the invariant culture for the same reason as in
                    ' LookupDataRowFromTable.
                    aconditions.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, p.ParameterName.Substring(1) & " = {0}", p.Value))
                ElseIf TypeOf p.Value Is Guid Then
                    aconditions.Add(p.ParameterName.Substring(1) & " = '" & p.Value.ToString & "'")
                Else
                    ' Unsupported types, DBNull included, stop the whole lookup instead of
                    ' silently skipping the condition.
                    Throw New ApplicationException("Cannot select by data type '" & p.Value.GetType.ToString & "' on field [" & p.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Select with an empty filter returns every row, so calling with no parameters copies
            ' the whole table.
            Dim foundRows() As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent = CType(dtTable.Select(Join(aconditions.ToArray(), " AND ")), clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent())
            If Not foundRows Is Nothing Then
                For Each drRow As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent In foundRows
                    ' ImportRow copies the values together with each row's RowState, so a row
                    ' still pending insertion or modification keeps that state in the copy.
                    dtResult.ImportRow(drRow)
                Next
            End If

            ' When nothing matches, the empty table is returned, not Nothing.
            Return dtResult
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryEvent.LookupDataTableFromTable: Error filtering data in table ""DeliveryEvent"": " & _
                Ex.Message, Ex)
        End Try
    End Function

#End Region

#Region "SqlParameter functions"

    '---------------------------------------------------------------------
    ' SqlParameter functions
    '
    ' Description:
    '	Creates a typed SqlParameter object.
    '
    ' Inputs:
    '   Value - Value to assign to the parameter.
    '
    ' Return Value: New SqlParameter object.
    '---------------------------------------------------------------------
    Friend Shared Function ParamDeliveryEventID(ByVal intDeliveryEventID As Integer) As SqlParameter

        ' Create the Parameter.
        Dim prmParameter As New SqlParameter()
        ' The name must be the column name prefixed with '@', because the Fill, Delete and lookup
        ' methods derive the column from it.
        prmParameter.ParameterName = "@DeliveryEventID"
        ' Setting SqlDbType explicitly fixes the type sent to the server instead of leaving it to
        ' be inferred from the value.
        prmParameter.SqlDbType = SqlDbType.Int

        ' Assign the value.
        prmParameter.Value = intDeliveryEventID

        ' Each call returns a new object, so it can be attached to a command without clashing with
        ' a collection that already holds an earlier parameter.
        Return prmParameter
    End Function

    '---------------------------------------------------------------------
    ' SqlParameter functions
    '
    ' Description:
    '	Creates a typed SqlParameter object.
    '
    ' Inputs:
    '   Value - Value to assign to the parameter.
    '
    ' Return Value: New SqlParameter object.
    '---------------------------------------------------------------------
    Friend Shared Function ParamDeliveryID(ByVal intDeliveryID As Integer) As SqlParameter

        ' Create the Parameter.
        Dim prmParameter As New SqlParameter()
        ' This name yields [DeliveryID] = @DeliveryID in the SQL methods, or DeliveryID = 42 for a
        ' value of 42 in the lookups.
        prmParameter.ParameterName = "@DeliveryID"
        ' As with the key parameter, the Int type is fixed here rather than inferred.
        prmParameter.SqlDbType = SqlDbType.Int

        ' Assign the value.
        prmParameter.Value = intDeliveryID

        ' A fresh parameter is returned each time for the same reason as in ParamDeliveryEventID.
        Return prmParameter
    End Function
#End Region

End Class
