Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsRalbetoDbDeliveryEvent

    ''' <summary>
    ''' Checks that an ORDER BY clause only holds column names, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Order by column names separated by commas</param>
    ''' <returns>The unchanged clause</returns>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' The pattern accepts one or more comma-separated column names, each made of word
        ' characters with optional square brackets and an optional ASC or DESC in any case. For
        ' example "PaymentAmount DESC, [DeliveryID]" passes, while "PaymentAmount + 1" or any text
        ' with a quote, semicolon or parenthesis is rejected, because the clause is pasted into
        ' the SQL text rather than sent as a parameter.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            ' This is thrown before any connection is opened. Since every caller invokes this
            ' inside its Try, the exception comes back wrapped in the caller's own
            ' ApplicationException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' Null or empty skips the check and leaves the rows unsorted. Non-empty text is only
        ' returned when the whole string matched.
        Return OrderByTerm(strOrderBy)
    End Function

#Region "Get - DataTable"

    ''' <summary>
    ''' Retrieves all data from table [DeliveryEvent] and places it into a data table.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>This is the function to use when calling
    ''' from distributed applications. Data is returned as a data table instead of 
    ''' a dataset, since the columns of data for a specific table is known before 
    ''' it is retrieved. If your application requires modification of the data, use 
    ''' GetDataSet() instead, so changes can be reflected back to the database.
    ''' </remarks>
    Friend Shared Function GetDataTable() As clsRalbetoDtDeliveryEvent

        ' Every failure except a thread abort leaves this method as an ApplicationException whose
        ' inner exception is the original error, so callers handle one exception type.
        Try

            ' The column list is spelled out rather than using *, so a column added to
            ' [DeliveryEvent] does not change what Fill receives.
            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"

            ' Each call opens its own connection. The Using blocks dispose the adapter, command
            ' and connection even when Open or Fill throws.
            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()

                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    ' This is 15 seconds instead of the 30-second ADO.NET default. A slower query
                    ' ends in a SqlException, which is wrapped below.
                    SqlCmd.CommandTimeout = 15

                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        GetDataTable = New clsRalbetoDtDeliveryEvent
                        ' When no rows exist, the result is an empty table, not Nothing.
                        SqlDa.Fill(GetDataTable)
                    End Using
                End Using

                ' Disposal at End Using closes the connection as well, so this line only runs on
                ' the success path and is not what releases the connection on failure.
                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          ' This is rethrown unchanged so an aborting thread is not reported as a data error. It
          ' is caught ahead of the general handler only to keep it out of the wrapping below.
          Throw
        Catch ex As Exception

            ' The inner message is repeated in the text so a caller that shows only the outer
            ' message still sees the cause.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Retrieves all data from table [DeliveryEvent] and places it into a data table.
    ''' </summary>
    ''' <param name="strOrderBy">Order by column names separated by commas</param>
    ''' <returns></returns>
    ''' <remarks>This is the function to use when calling
    ''' from distributed applications. Data is returned as a data table instead of 
    ''' a dataset, since the columns of data for a specific table is known before 
    ''' it is retrieved.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtDeliveryEvent

        Try

            ' The caller's text becomes part of the SQL, so it goes through CheckOrderBy before
            ' being joined.
            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] ORDER BY " & CheckOrderBy(strOrderBy)

            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()

                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    SqlCmd.CommandTimeout = 15

                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        GetDataTableSort = New clsRalbetoDtDeliveryEvent
                        SqlDa.Fill(GetDataTableSort)
                    End Using
                End Using

                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          Throw
        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Retrieves all data from table [DeliveryEvent] and places it into a data table with a specified where clause.
    ''' </summary>
    ''' <param name="aspParams">Params array of user defined parameters for the Where clause</param>
    ''' <returns></returns>
    ''' <remarks>This is the function to use when calling
    ''' from distributed applications. Data is returned as a data table instead of 
    ''' a dataset, since the columns of data for a specific table is known before 
    ''' it is retrieved.</remarks>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtDeliveryEvent

        Try
            ' This holds one condition per parameter, joined with AND below.
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"

            ' Called with no arguments, the ParamArray is empty and the loop does nothing. No
            ' WHERE clause is added and every row is returned, as in the parameterless overload.
            For Each p As System.Data.SqlClient.SqlParameter In aspParams
                ' The name does double duty: without "@" it is not a SQL Server parameter marker,
                ' and the column name below is taken from it.
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' The column is the parameter name without its "@", so "@OrderID" gives "[OrderID]
                ' = @OrderID". The name must match a column of [DeliveryEvent] or the server
                ' rejects the query.
                alstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next p

            If alstWhere.Count > 0 Then
                ' For example, parameters @DeliveryID and @OrderID give " WHERE [DeliveryID] =
                ' @DeliveryID AND [OrderID] = @OrderID".
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If

            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()

                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    SqlCmd.CommandTimeout = 15
                    ' These are the same SqlParameter objects whose names were written into the
                    ' WHERE text, so the values travel as parameters and never appear in the SQL
                    ' string.
                    SqlCmd.Parameters.AddRange(aspParams)

                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        GetDataTable = New clsRalbetoDtDeliveryEvent
                        SqlDa.Fill(GetDataTable)
                    End Using
                End Using

                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          Throw
        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Retrieves all data from table [DeliveryEvent] and places it into a data table with a specified where clause.
    ''' </summary>
    ''' <param name="strOrderBy">Order by column names separated by commas</param>
    ''' <param name="aspParams">Params array of user defined parameters for the Where clause</param>
    ''' <returns></returns>
    ''' <remarks>This is the function to use when calling
    ''' from distributed applications. Data is returned as a data table instead of 
    ''' a dataset, since the columns of data for a specific table is known before 
    ''' it is retrieved.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtDeliveryEvent

        Try
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"

            For Each p As System.Data.SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' Each parameter becomes an equality test on the column of the same name, exactly
                ' as in the unsorted overload.
                alstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next p

            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If

            ' ORDER BY must come after WHERE in SQL Server, so it is appended only once the WHERE
            ' clause is complete.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()

                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    SqlCmd.CommandTimeout = 15
                    SqlCmd.Parameters.AddRange(aspParams)

                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        GetDataTableSort = New clsRalbetoDtDeliveryEvent
                        SqlDa.Fill(GetDataTableSort)
                    End Using
                End Using

                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          Throw
        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Retrieves all data from table [DeliveryEvent] and places it into a data table with a specified where clause.
    ''' </summary>
    ''' <param name="aspParams">Params array of user defined parameters for the Where clause</param>
    ''' <returns></returns>
    ''' <remarks>This is the function to use when calling
    ''' from distributed applications. Data is returned as a data table instead of 
    ''' a dataset, since the columns of data for a specific table is known before 
    ''' it is retrieved.</remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtDeliveryEvent

        Try
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"

            For Each p As System.Data.SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' Only String values get LIKE, so the caller puts % or _ wildcards in the value
                ' itself. For example "Smi%" on @DeliveryAcceptPerson matches names starting with
                ' "Smi", and a string without wildcards matches the whole value.
                If TypeOf p.Value Is String Then
                    alstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    ' Numbers, dates and DBNull.Value fall through to equality. Under SQL Server's
                    ' default ANSI_NULLS setting, a comparison with NULL matches no row.
                    alstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next p

            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If

            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()

                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    SqlCmd.CommandTimeout = 15
                    SqlCmd.Parameters.AddRange(aspParams)

                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        GetDataTableLike = New clsRalbetoDtDeliveryEvent
                        SqlDa.Fill(GetDataTableLike)
                    End Using
                End Using

                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          Throw
        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Retrieves all data from table [DeliveryEvent] and places it into a data table with a specified where clause.
    ''' </summary>
    ''' <param name="strOrderBy">Order by column names separated by commas</param>
    ''' <param name="aspParams">Params array of user defined parameters for the Where clause</param>
    ''' <returns></returns>
    ''' <remarks>This is the function to use when calling
    ''' from distributed applications. Data is returned as a data table instead of 
    ''' a dataset, since the columns of data for a specific table is known before 
    ''' it is retrieved.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtDeliveryEvent

        Try
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"

            For Each p As System.Data.SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' The same rule applies here: String values use LIKE with caller-supplied
                ' wildcards, and every other type uses equality.
                If TypeOf p.Value Is String Then
                    alstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    alstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next p

            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If

            ' The ORDER BY is appended after the WHERE clause and is checked by CheckOrderBy
            ' first.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()

                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    SqlCmd.CommandTimeout = 15
                    SqlCmd.Parameters.AddRange(aspParams)

                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        GetDataTableLikeSort = New clsRalbetoDtDeliveryEvent
                        SqlDa.Fill(GetDataTableLikeSort)
                    End Using
                End Using

                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          Throw
        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Retrieves specific columns of data from table [DeliveryEvent] and places it into a data table.
    ''' </summary>
    ''' <param name="intDeliveryEventID">Where clause parameter [DeliveryEventID] (of type System.Int32)</param>
    ''' <returns></returns>
    ''' <remarks>This is the function to use when calling
    ''' from distributed applications. Data is returned as a data table instead of 
    ''' a dataset, since the columns of data for a specific table is known before 
    ''' it is retrieved.</remarks>
    Friend Shared Function GetDataTable(ByVal intDeliveryEventID As System.Int32) As clsRalbetoDtDeliveryEvent

        Try

            ' The id is bound as @DeliveryEventID, not concatenated into the text. An id with no
            ' matching row gives an empty table.
            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID"

            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()

                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    SqlCmd.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Int32 argument, which matches the
                    ' integer parameter the query compares against.
                    SqlCmd.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)

                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        GetDataTable = New clsRalbetoDtDeliveryEvent
                        SqlDa.Fill(GetDataTable)
                    End Using
                End Using

                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          Throw
        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Retrieves specific columns of data from table [DeliveryEvent] and places it into a data table.
    ''' </summary>
    ''' <param name="strOrderBy">Order by column names separated by commas</param>
    ''' <param name="intDeliveryEventID">Where clause parameter [DeliveryEventID] (of type System.Int32)</param>
    ''' <returns></returns>
    ''' <remarks>This is the function to use when calling
    ''' from distributed applications. Data is returned as a data table instead of 
    ''' a dataset, since the columns of data for a specific table is known before 
    ''' it is retrieved.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intDeliveryEventID As System.Int32) As clsRalbetoDtDeliveryEvent

        Try

            ' The id is bound as a parameter, while the sort text is checked by CheckOrderBy
            ' before it is joined.
            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID ORDER BY " & CheckOrderBy(strOrderBy)

            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()

                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    SqlCmd.CommandTimeout = 15
                    SqlCmd.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)

                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        GetDataTableSort = New clsRalbetoDtDeliveryEvent
                        SqlDa.Fill(GetDataTableSort)
                    End Using
                End Using

                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          Throw
        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function
#End Region

#Region "Get - DataSet"

    ''' <summary>
    ''' Retrieves all data from table [DeliveryEvent] and places it into a data set.
    ''' </summary>
    ''' <returns></returns>
    Friend Shared Function GetDataSet() As clsRalbetoDsDeliveryEvent

        Try

            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"
            '
            ' Create a new instance of the DataSet class to populate.
            '
            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()
                '
                ' Create a new instance of the command object.
                '
                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    SqlCmd.CommandTimeout = 15
                    '
                    ' Create a new instance of the data adapter class
                    ' to execute the command.
                    '
                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        '
                        ' Create a new instance of the typed dataset to hold
                        ' the data returned from the data adapter.
                        '
                        GetDataSet = New clsRalbetoDsDeliveryEvent
                        ' The table name maps the result into the dataset's "DeliveryEvent" table.
                        ' Without it, Fill would put the rows into a table named "Table".
                        SqlDa.Fill(GetDataSet, "DeliveryEvent")
                    End Using
                End Using

                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          Throw
        Catch ex As Exception

            ' The method name in the text tells dataset failures apart from data table failures;
            ' the original error stays available as the inner exception.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Retrieves all data from table [DeliveryEvent] and places it into a data set.
    ''' </summary>
    ''' <param name="strOrderBy">Order by column names separated by commas</param>
    ''' <returns></returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsDeliveryEvent

        Try

            ' The sort text is checked by CheckOrderBy before it becomes part of the SQL.
            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent] ORDER BY " & CheckOrderBy(strOrderBy)
            '
            ' Create a new instance of the DataSet class to populate.
            '
            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()
                '
                ' Create a new instance of the command object.
                '
                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    SqlCmd.CommandTimeout = 15
                    '
                    ' Create a new instance of the data adapter class
                    ' to execute the command.
                    '
                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        '
                        ' Create a new instance of the typed dataset to hold
                        ' the data returned from the data adapter.
                        '
                        GetDataSetSort = New clsRalbetoDsDeliveryEvent
                        ' The rows must go into the "DeliveryEvent" table of the typed dataset, so
                        ' the name is passed here as in GetDataSet.
                        SqlDa.Fill(GetDataSetSort, "DeliveryEvent")
                    End Using
                End Using

                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          Throw
        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Retrieves all data from table [DeliveryEvent] and places it into a data set.
    ''' </summary>
    ''' <param name="aspParams">Params array of user defined parameters for the Where clause</param>
    ''' <returns></returns>
    ''' <remarks>This function returns a dataset with a defined WHERE clause.
    ''' Since the parameter aspParams must be defined before it can be used, all 
    ''' values within the array are checked for validity. If any of the values 
    ''' within the array are invalid, an exception is thrown and the function aborts.</remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDeliveryEvent

        Try
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"

            For Each p As System.Data.SqlClient.SqlParameter In aspParams
                ' The leading "@" is the only check made on each parameter. A name that does not
                ' match a column fails at the server and is wrapped like any other error.
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' The column name comes from the parameter name, so "@DeviceID" gives "[DeviceID]
                ' = @DeviceID".
                alstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next p

            If alstWhere.Count > 0 Then
                ' With an empty ParamArray no WHERE is added and the whole table is returned.
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If
            '
            ' Create a new instance of the DataSet class to populate.
            '
            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()
                '
                ' Create a new instance of the command object.
                '
                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    SqlCmd.CommandTimeout = 15
                    ' The parameters are bound by the names already written into the WHERE text,
                    ' so a name and its value always travel together.
                    SqlCmd.Parameters.AddRange(aspParams)
                    '
                    ' Create a new instance of the data adapter class
                    ' to execute the command.
                    '
                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        '
                        ' Create a new instance of the typed dataset to hold
                        ' the data returned from the data adapter.
                        '
                        GetDataSet = New clsRalbetoDsDeliveryEvent
                        SqlDa.Fill(GetDataSet, "DeliveryEvent")
                    End Using
                End Using

                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          Throw
        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Retrieves all data from table [DeliveryEvent] and places it into a data set.
    ''' </summary>
    ''' <param name="strOrderBy">Order by column names separated by commas</param>
    ''' <param name="aspParams">Params array of user defined parameters for the Where clause</param>
    ''' <returns></returns>
    ''' <remarks>This function returns a dataset with a defined WHERE clause.
    ''' Since the parameter aspParams must be defined before it can be used, all 
    ''' values within the array are checked for validity. If any of the values 
    ''' within the array are invalid, an exception is thrown and the function aborts.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDeliveryEvent

        Try
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"

            For Each p As System.Data.SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                alstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
            Next p

            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If

            ' This is appended after the optional WHERE clause, since SQL Server requires ORDER BY
            ' last.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)
            '
            ' Create a new instance of the DataSet class to populate.
            '
            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()
                '
                ' Create a new instance of the command object.
                '
                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    SqlCmd.CommandTimeout = 15
                    SqlCmd.Parameters.AddRange(aspParams)
                    '
                    ' Create a new instance of the data adapter class
                    ' to execute the command.
                    '
                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        '
                        ' Create a new instance of the typed dataset to hold
                        ' the data returned from the data adapter.
                        '
                        GetDataSetSort = New clsRalbetoDsDeliveryEvent
                        SqlDa.Fill(GetDataSetSort, "DeliveryEvent")
                    End Using
                End Using

                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          Throw
        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function

    ''' <summary>
    ''' Retrieves all data from table [DeliveryEvent] and places it into a data set where like clauses are used.
    ''' </summary>
    ''' <param name="aspParams">Params array of user defined parameters for the Where clause</param>
    ''' <returns></returns>
    ''' <remarks>This function returns a dataset with a defined WHERE clause.
    ''' Since the parameter aspParams must be defined before it can be used, all 
    ''' values within the array are checked for validity. If any of the values 
    ''' within the array are invalid, an exception is thrown and the function aborts.</remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDeliveryEvent

        Try
            Dim alstWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], [PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], [DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] FROM [DeliveryEvent]"

            For Each p As System.Data.SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' String values use LIKE, so wildcards in the value decide the match. Other types,
                ' including DBNull.Value, use equality.
                If TypeOf p.Value Is String Then
                    alstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] LIKE " & p.ParameterName)
                Else
                    alstWhere.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
                End If
            Next p

            If alstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
            End If
            '
            ' Create a new instance of the DataSet class to populate.
            '
            Using SqlConn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                SqlConn.Open()
                '
                ' Create a new instance of the command object.
                '
                Using SqlCmd As New SqlClient.SqlCommand(strSql, SqlConn)
                    SqlCmd.CommandTimeout = 15
                    SqlCmd.Parameters.AddRange(aspParams)
                    '
                    ' Create a new instance of the data adapter class
                    ' to execute the command.
                    '
                    Using SqlDa As New SqlClient.SqlDataAdapter(SqlCmd)
                        '
                        ' Create a new instance of the typed dataset to hold
                        ' the data returned from the data adapter.
                        '
                        GetDataSetLike = New clsRalbetoDsDeliveryEvent
                        ' The rows are filled into the "DeliveryEvent" table of the typed dataset
                        ' rather than a default "Table".
                        SqlDa.Fill(GetDataSetLike, "DeliveryEvent")
                    End Using
                End Using

                SqlConn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
          Throw
        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataSet: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Function

#End Region

End Class
