' Reads rows of the DeliveryEvent table into typed DataTable or DataSet objects over a
' SqlConnection that the caller supplies. Every query selects the same sixteen columns and runs
' through a SqlDataAdapter with a 15-second command timeout. Filters come either from a single
' integer key or from SqlParameter arrays, whose names become equality or LIKE conditions joined
' with AND. Each sort order passes through ValidateSelectOrderBy before it is appended. Any
' failure other than a thread abort is rewrapped in an ApplicationException that names the table.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEvent

#Region " Public Shared Functions "

    ' ****************************************************************
    ' *
    ' *	Function:		GetDataTableSort
    ' *
    ' *	Description:	Gets a DeliveryEvent in a DataTable, 
    ' *					sorted by the given SortOrder.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtDeliveryEvent
        ' The Try also covers building the SQL, so an ArgumentException from ValidateSelectOrderBy
        ' or from a parameter name without '@' reaches the caller wrapped by the generic Catch
        ' below.
        Try
            Dim list As New List(Of String)
            Dim strPkWhere As String
            ' Fill maps the sixteen columns listed here by name into the returned typed table, so
            ' any column added to this list has to be mirrored in each of the other SELECT strings
            ' in this class.
            strPkWhere = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            For Each p As SqlParameter In aspParams
                ' The column name is derived from the parameter name, so the leading '@' is
                ' checked first to keep the derived condition and the placeholder consistent.
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' Trim strips '@' from both ends of the name, so "@OrderID" yields "[OrderID] =
                ' @OrderID". The parameter name must therefore equal a DeliveryEvent column name,
                ' or SQL Server rejects the query.
                list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next p
            ' An empty ParamArray adds no WHERE clause, and the query then returns every row of
            ' the table in the requested order.
            If list.Count > 0 Then
                ' Join puts " AND " between the conditions. Two parameters, @OrderID and
                ' @DeviceID, give "WHERE [OrderID] = @OrderID AND [DeviceID] = @DeviceID", so a
                ' row must match all of them.
                strPkWhere &= " WHERE " & Join(list.ToArray, " AND ")
            End If
            ' The ORDER BY text is spliced into the SQL rather than passed as a parameter, so it
            ' is checked by ValidateSelectOrderBy first. An invalid order throws here, before any
            ' command is created.
            strPkWhere &= " ORDER BY " & ValidateSelectOrderBy(strOrderBy)

            ' The connection belongs to the caller and is not disposed here. SqlDataAdapter.Fill
            ' opens a closed connection and closes it again afterwards, but it leaves an already
            ' open connection open.
            Using cmdSelect As SqlCommand = New SqlCommand(strPkWhere, scConnection)
                ' 15 seconds is the limit for this query. If it is exceeded, a SqlException
                ' occurs, and the Catch below wraps it.
                cmdSelect.CommandTimeout = 15
                ' The caller's SqlParameter objects become members of this command's collection.
                ' ADO.NET rejects a parameter object that already belongs to another command's
                ' collection, so callers should pass fresh parameter instances for each call.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsRalbetoDtDeliveryEvent
                    ' Fill adds one row per result row to the new typed table. When nothing
                    ' matches, the returned table is empty rather than Nothing.
                    daSelect.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrowing the ThreadAbortException unchanged keeps a thread abort from being
            ' reported as an ApplicationException by the general handler below.
            Throw
        Catch ex As Exception
            ' Every other failure, whether from SQL Server, a timeout or validation, is rethrown
            ' as an ApplicationException that keeps the original exception as InnerException.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetDataTableLike
    ' *
    ' *	Description:	Gets a DeliveryEvent in a DataTable, 
    ' *                   LIKE condition used for character columns
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtDeliveryEvent
        ' This is the same filter building as GetDataTableSort, but string values are matched with
        ' LIKE and no ORDER BY is added, so the row order is whatever the server returns.
        Try
            Dim list As New List(Of String)
            Dim strPkWhere As String
            strPkWhere = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' The type of the runtime Value decides the operator, not the column type or the
                ' SqlDbType. Only a value that is a .NET String gets LIKE, so the caller places
                ' any wildcards in the value: "@DeliveryAcceptPerson" with "Sm%" matches names
                ' starting with "Sm".
                If TypeOf p.Value Is String Then
                    list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    ' Non-string values, including DBNull.Value, compare with '='. Under SQL NULL
                    ' rules, a condition such as "[HooksUsed] = NULL" matches no row.
                    list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next p
            If list.Count > 0 Then
                ' The LIKE and '=' conditions are combined with AND, so a string pattern and an
                ' exact number must both hold for a row to be returned.
                strPkWhere &= " WHERE " & Join(list.ToArray, " AND ")
            End If

            Using cmdSelect As SqlCommand = New SqlCommand(strPkWhere, scConnection)
                ' This is the same 15-second limit used by every query in this class.
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsRalbetoDtDeliveryEvent
                    ' An empty typed table is returned when no row satisfies the conditions.
                    daSelect.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetDataTableLikeSort
    ' *
    ' *	Description:	Gets a DeliveryEvent in a DataTable, 
    ' *                   LIKE condition used for character columns,
    ' *					sorted by the given SortOrder.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtDeliveryEvent
        ' This combines GetDataTableLike's filtering with the validated ORDER BY of
        ' GetDataTableSort.
        Try
            Dim list As New List(Of String)
            Dim strPkWhere As String
            strPkWhere = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' For example, @PaymentType = "C%" and @OrderID = 42 give "[PaymentType] LIKE
                ' @PaymentType AND [OrderID] = @OrderID".
                If TypeOf p.Value Is String Then
                    list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next p
            If list.Count > 0 Then
                strPkWhere &= " WHERE " & Join(list.ToArray, " AND ")
            End If
            ' The sort is appended after the WHERE clause, or directly after FROM when no
            ' parameters were given.
            strPkWhere &= " ORDER BY " & ValidateSelectOrderBy(strOrderBy)

            Using cmdSelect As SqlCommand = New SqlCommand(strPkWhere, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The same parameter objects whose names produced the conditions are bound here,
                ' so every placeholder in the SQL has a value.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsRalbetoDtDeliveryEvent
                    daSelect.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetDataTable
    ' *
    ' *	Description:	Gets a DeliveryEvent in a DataTable, 
    ' *					given its primary key.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataTable( _
                        ByVal scConnection As SqlConnection, _
                        ByVal intDeliveryEventID As Integer) As clsRalbetoDtDeliveryEvent
        ' This is a key lookup on DeliveryEventID. Because the value is bound as a parameter, no
        ' name checks are needed.
        Try
            Dim strPkWhere As String
            strPkWhere = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID"
            Using cmdSelect As SqlCommand = New SqlCommand(strPkWhere, scConnection)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                cmdSelect.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsRalbetoDtDeliveryEvent
                    ' The table holds the matching row, or no rows when the key does not exist.
                    daSelect.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetDataTableSort
    ' *
    ' *	Description:	Gets a DeliveryEvent in a DataTable, 
    ' *					given its primary key,
    ' *					sorted by the given SortOrder.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataTableSort( _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlConnection, _
                        ByVal intDeliveryEventID As Integer) As clsRalbetoDtDeliveryEvent
        ' The key lookup with an ORDER BY. The sort still has to pass validation even though the
        ' key filter limits the result.
        Try
            Dim strPkWhere As String
            ' ValidateSelectOrderBy runs while the string is being built, inside the Try, so a bad
            ' sort throws before the command exists and arrives wrapped in an
            ' ApplicationException.
            strPkWhere = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID ORDER BY " & ValidateSelectOrderBy(strOrderBy)
            Using cmdSelect As SqlCommand = New SqlCommand(strPkWhere, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The key is bound as an integer parameter, just as in GetDataTable.
                cmdSelect.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsRalbetoDtDeliveryEvent
                    daSelect.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetDataSet
    ' *
    ' *	Description:	Gets all rows from table DeliveryEvent,
    ' *					in a DataSet.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsDeliveryEvent
        ' This returns the whole table with no filter and no ORDER BY, inside the typed DataSet
        ' instead of a bare table.
        Try
            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsDeliveryEvent
                    ' The second argument makes Fill load the rows into the DataSet table named
                    ' "DeliveryEvent". If no table has that name, Fill creates one with that name.
                    daSelect.Fill(ds, "DeliveryEvent")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' The same thread-abort passthrough is used here as in the table-returning methods.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetDataSetSort
    ' *
    ' *	Description:	Gets all rows from table DeliveryEvent,
    ' *					in a DataSet,
    ' *					sorted by the given SortOrder.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsDeliveryEvent
        Try
            Dim strSelect As String
            ' Only the sort differs from GetDataSet. The order string is validated before the
            ' command is created.
            strSelect = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] ORDER BY " & ValidateSelectOrderBy(strOrderBy)
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsDeliveryEvent
                    ' The rows are sorted before Fill stores them, so the DataSet table keeps the
                    ' server's order.
                    daSelect.Fill(ds, "DeliveryEvent")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetDataSet
    ' *
    ' *	Description:	Gets all rows from table DeliveryEvent,
    ' *					given the specified parameter conditions
    ' *					in a DataSet.  All parameters are assumed
    ' *					to come from the DeliveryEvent table.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                        ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsDeliveryEvent
        ' This overload is chosen when parameters follow the connection. A call with the
        ' connection alone binds to the unfiltered GetDataSet, because Visual Basic prefers the
        ' overload without the ParamArray.
        Try
            Dim list As New List(Of String)
            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            For Each p As SqlParameter In aspParams
                ' The '@' check runs before any SQL is built, so a bad name throws before the
                ' connection is touched.
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' Every parameter becomes an exact '=' match, including strings.
                ' "@DeliveryAcceptPerson" = "Sm%" only matches that literal text.
                list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next p
            If list.Count > 0 Then
                ' An empty ParamArray leaves the query unfiltered, which gives the same result as
                ' GetDataSet(scConnection).
                strSelect &= " WHERE " & Join(list.ToArray, " AND ")
            End If
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The parameters are attached after the text is final, and their names match the
                ' placeholders that the loop produced.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsDeliveryEvent
                    daSelect.Fill(ds, "DeliveryEvent")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetDataSetSort
    ' *
    ' *	Description:	Gets all rows from table DeliveryEvent,
    ' *					given the specified parameter conditions
    ' *					in a DataSet, and sorted by the specified
    ' *					sort order string.   All parameters are assumed
    ' *					to come from the DeliveryEvent table.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                        ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsDeliveryEvent
        ' This is the exact-match filter of GetDataSet with a validated ORDER BY added.
        Try
            Dim list As New List(Of String)
            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next p
            If list.Count > 0 Then
                strSelect &= " WHERE " & Join(list.ToArray, " AND ")
            End If
            ' The ORDER BY goes after the optional WHERE clause. For example, "[PaymentAmount]
            ' DESC" sorts matching rows by descending amount.
            strSelect &= " ORDER BY " & ValidateSelectOrderBy(strOrderBy)

            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsDeliveryEvent
                    daSelect.Fill(ds, "DeliveryEvent")
                    ' The DataSet is returned after the Using blocks dispose the adapter and the
                    ' command. The filled rows stay in the DataSet.
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetDataSetLike
    ' *
    ' *	Description:	Gets all rows from table DeliveryEvent,
    ' *					given the specified parameter conditions
    ' *					in a DataSet.  LIKE condition used for 
    ' *                  character columns.   All parameters are assumed
    ' *					to come from the DeliveryEvent table.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                        ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsDeliveryEvent
        ' This is the DataSet form of GetDataTableLike: String values use LIKE, other values use
        ' '=', and no sort is added.
        Try
            Dim list As New List(Of String)
            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' Only a .NET String selects LIKE. A Char or a numeric value holding text digits
                ' still compares with '='.
                If TypeOf p.Value Is String Then
                    list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next p
            If list.Count > 0 Then
                ' For example, @DeliveryAcceptPerson = "%son" and @DeviceID = 7 give "WHERE
                ' [DeliveryAcceptPerson] LIKE @DeliveryAcceptPerson AND [DeviceID] = @DeviceID".
                strSelect &= " WHERE " & Join(list.ToArray, " AND ")
            End If
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsDeliveryEvent
                    daSelect.Fill(ds, "DeliveryEvent")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message is the same as in the other DataSet readers. InnerException holds the
            ' original error.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetDataSetLikeSort
    ' *
    ' *	Description:	Gets all rows from table DeliveryEvent,
    ' *					given the specified parameter conditions
    ' *					in a DataSet.  LIKE condition used for 
    ' *                  character columns.  All parameters are assumed
    ' *					to come from the DeliveryEvent table.
    ' *                  The data is sorted according to the specified
    ' *                  sort order.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                        ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsDeliveryEvent
        ' This is the DataSet form of GetDataTableLikeSort: LIKE for String values and a validated
        ' ORDER BY.
        Try
            Dim list As New List(Of String)
            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' The same per-value choice of LIKE or '=' is made here as in GetDataSetLike.
                If TypeOf p.Value Is String Then
                    list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    list.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next p
            If list.Count > 0 Then
                strSelect &= " WHERE " & Join(list.ToArray, " AND ")
            End If
            ' Validation happens after the WHERE clause is assembled but before the command is
            ' created, so an invalid sort still executes no query.
            strSelect &= " ORDER BY " & ValidateSelectOrderBy(strOrderBy)
            Using cmdSelect As SqlCommand = New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsDeliveryEvent
                    daSelect.Fill(ds, "DeliveryEvent")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetDataSet
    ' *
    ' *	Description:	Gets a DeliveryEvent in a DataSet,
    ' *					given its primary key.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataSet( _
                        ByVal scConnection As SqlConnection, _
                        ByVal intDeliveryEventID As Integer) As clsRalbetoDsDeliveryEvent
        ' This is the DataSet form of the key lookup. The table holds zero rows when the key is
        ' not found.
        Try
            Dim strPkWhere As String
            strPkWhere = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID"
            Using cmdSelect As SqlCommand = New SqlCommand(strPkWhere, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The key is bound as an integer parameter, so no string conversion takes place.
                cmdSelect.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsDeliveryEvent
                    daSelect.Fill(ds, "DeliveryEvent")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetDataSetSort
    ' *
    ' *	Description:	Gets a DeliveryEvent in a DataSet,
    ' *					given its primary key,
    ' *					sorted by the given SortOrder.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetDataSetSort( _
                        ByVal strOrderBy As String, _
                        ByVal scConnection As SqlConnection, _
                        ByVal intDeliveryEventID As Integer) As clsRalbetoDsDeliveryEvent
        ' This is a key lookup into a DataSet, with the sort validated like the other Sort
        ' overloads.
        Try
            Dim strPkWhere As String
            ' An invalid strOrderBy throws from this line, and the exception is wrapped by the
            ' Catch below.
            strPkWhere = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID ORDER BY " & ValidateSelectOrderBy(strOrderBy)
            Using cmdSelect As SqlCommand = New SqlCommand(strPkWhere, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsDeliveryEvent
                    daSelect.Fill(ds, "DeliveryEvent")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function


    ' ****************************************************************
    ' *
    ' *	Function:		GetRecord
    ' *
    ' *	Description:	Gets a DeliveryEvent in a DataSet,
    ' *					given its primary key.
    ' *
    ' ****************************************************************/
    Friend Shared Function GetRecord( _
                        ByVal scConnection As SqlConnection, _
                        ByVal intDeliveryEventID As Integer) As clsRalbetoDsDeliveryEvent
        ' This runs the same query, with the same binding, as GetDataSet(scConnection,
        ' intDeliveryEventID). It differs only in the method name in its error message.
        Try
            Dim strPkWhere As String
            strPkWhere = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID"
            Using cmdSelect As SqlCommand = New SqlCommand(strPkWhere, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                Using daSelect As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
                    Dim ds As New clsRalbetoDsDeliveryEvent
                    ' Callers read the row from the "DeliveryEvent" table of the DataSet and check
                    ' for zero rows when the key is absent.
                    daSelect.Fill(ds, "DeliveryEvent")
                    Return ds
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The GetRecord label in the message tells this path apart from the other key lookups.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetRecord: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Private Shared Functions "

    ' ****************************************************************
    ' *
    ' *	Function:		ValidateSelectOrderBy
    ' *
    ' *	Description:	Accepts only a list of column names, each
    ' *					optionally followed by ASC or DESC.
    ' *
    ' ****************************************************************/
    Private Shared Function ValidateSelectOrderBy(ByVal strOrderBy As String) As String
        ' A Nothing argument becomes "", which splits into one empty item. That item fails the
        ' pattern, so a missing sort order throws instead of producing a bare ORDER BY. Splitting
        ' on commas makes each sort key be checked separately.
        For Each strItem As String In If(strOrderBy, "").Split(","c)
            ' Each item must be one name, either bracketed with no inner brackets or made of word
            ' characters, optionally dotted into further such names and followed by ASC or DESC.
            ' "DeliveryAcceptTimestamp desc" and " [OrderID]" pass. "OrderID + 1" and "OrderID
            ' DESC, " fail, because the empty trailing item has no name.
            If Not Regex.IsMatch(strItem, "^\s*(\[[^\[\]]+\]|\w+)(\.(\[[^\[\]]+\]|\w+))*(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                ' The message quotes the whole order string, not just the item that failed.
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The original string is returned unchanged once every comma-separated item has matched,
        ' and it is appended to the SQL exactly as the caller wrote it.
        Return strOrderBy
    End Function

#End Region

End Class
