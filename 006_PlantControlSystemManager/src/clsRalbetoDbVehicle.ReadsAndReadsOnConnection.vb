' Reads rows of the Vehicle table into typed vehicle data sets, tables and rows through a family
' of shared query methods that all select the same seven columns. Methods without a connection
' argument open and dispose their own connection from Connection.RalbetoConnectionString and
' return a data set. Methods that take a SqlConnection run on the caller's connection and return a
' table or a single row. Filters come either as a vehicle ID or as SqlParameter objects whose
' names become column names; the Like variants switch String values to LIKE, and the Sort variants
' append a checked ORDER BY list. Every method rethrows ThreadAbortException unchanged and wraps
' any other failure in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbVehicle
    ''' <summary>
    ''' Loads the vehicle whose ID equals intVehicleID into a new data set, on a connection opened
    ''' and disposed within the call. An ID with no matching row gives a data set whose Vehicle
    ''' table is empty rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intVehicleID As Integer) As clsRalbetoDsVehicle
        Try
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle] " & _
                "WHERE [VehicleID] = @VehicleID"

            ' Each call opens a fresh connection from the shared connection string, so nothing is
            ' held between calls.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' The command gives up after fifteen seconds; a timeout surfaces as a
                    ' SqlException and is wrapped by the catch below.
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the parameter type from the Integer argument, so the ID
                    ' reaches the server as an int value and never as SQL text.
                    scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim ds As New clsRalbetoDsVehicle
                        ' Fill puts the rows into the data set's table named Vehicle, matching
                        ' result columns to that table's columns by name.
                        sdaAdapter.Fill(ds, "Vehicle")
                        ' Return leaves through the three Using blocks, disposing the adapter, the
                        ' command and the connection on the way out.
                        Return ds
                    End Using
                End Using 'scCommand
                scConnection.Close()
            End Using 'scConnection
        Catch Ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so an abort is not hidden inside an
            ' ApplicationException.
            Throw
        Catch Ex As Exception
            ' Any other failure, including a failed Open or a timeout, becomes an
            ' ApplicationException whose message names the method and table and whose
            ' InnerException keeps the original.
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataSet

    ''' <summary>
    ''' Runs the same single-ID query as GetDataSet with an ORDER BY list appended from strOrderBy.
    ''' Because only rows with that one ID come back, the sort has an effect only if several rows
    ''' share the ID.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intVehicleID As Integer) As clsRalbetoDsVehicle
        Try
            ' ORDER BY cannot take a parameter, so the sort text is joined straight into the SQL.
            ' The check limits it to column names, each with an optional ASC or DESC. "[CarPlate]
            ' DESC, VehicleID" passes, while a quote, semicolon, parenthesis or empty string
            ' fails. The ArgumentException is raised inside the Try, so callers receive it wrapped
            ' in an ApplicationException.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            ' The sort text comes last, after the WHERE clause, because SQL requires ORDER BY to
            ' follow it.
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle] " & _
                "WHERE [VehicleID] = @VehicleID " & _
                "ORDER BY " & strOrderBy

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim ds As New clsRalbetoDsVehicle
                        sdaAdapter.Fill(ds, "Vehicle")
                        Return ds
                    End Using
                End Using 'scCommand
                scConnection.Close()
            End Using 'scConnection
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataSetSort

    ''' <summary>
    ''' Runs the same query as GetDataSet and returns its data set the same way; the two differ only
    ''' in the method name in the error message.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intVehicleID As Integer) As clsRalbetoDsVehicle
        Try
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle] " & _
                "WHERE [VehicleID] = @VehicleID"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim ds As New clsRalbetoDsVehicle
                        sdaAdapter.Fill(ds, "Vehicle")
                        Return ds
                    End Using
                End Using 'scCommand
                scConnection.Close()
            End Using 'scConnection
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetRecord: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
    End Function 'GetRecord

    ''' <summary>
    ''' Builds an equality filter from the supplied parameters, taking each parameter's name without
    ''' its @ as the column to compare. Passing no parameters leaves the WHERE clause off, so the
    ''' whole Vehicle table is returned.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsVehicle
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A name without the leading @ is rejected before any connection is opened. This
                ' ApplicationException is raised inside the Try, so the caller receives it wrapped
                ' once more by the catch below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes @ from both ends of the name, and the untrimmed name stays as the
                ' placeholder. For @CarPlate this adds "[CarPlate] = @CarPlate"; the bracketed
                ' name has to be a real Vehicle column or the server rejects the query.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND, so a row must match every parameter. With @CarPlate
            ' and @VehicleInactive the text becomes "... FROM [Vehicle] WHERE [CarPlate] =
            ' @CarPlate AND [VehicleInactive] = @VehicleInactive".
            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The caller's own parameter objects are added, so their values and types go
                    ' to the server as given. AddRange rejects a parameter that already belongs to
                    ' another command's collection.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim ds As New clsRalbetoDsVehicle
                        sdaAdapter.Fill(ds, "Vehicle")
                        Return ds
                    End Using
                End Using 'scCommand
                scConnection.Close()
            End Using 'scConnection
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetRecord: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
    End Function 'GetRecord

    ''' <summary>
    ''' Works like GetRecord with parameters, except that a parameter holding a String value is
    ''' compared with LIKE, so the caller puts any wildcards into the value itself.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsVehicle
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value: a String gets LIKE, while
                ' numbers, booleans, dates, Nothing and DBNull get equality. For @CarPlate = "AB%"
                ' and @VehicleInactive = False, the filter reads "[CarPlate] LIKE @CarPlate AND
                ' [VehicleInactive] = @VehicleInactive" and matches plates starting with AB.
                If TypeOf spParam.Value Is String Then
                    ' A string without wildcard characters behaves as an equality test under LIKE.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim ds As New clsRalbetoDsVehicle
                        sdaAdapter.Fill(ds, "Vehicle")
                        Return ds
                    End Using
                End Using 'scCommand
                scConnection.Close()
            End Using 'scConnection
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetRecord: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
    End Function 'GetRecordLike

    ''' <summary>
    ''' Runs on the caller's connection and returns the first row of the whole Vehicle table, or
    ''' Nothing when the table is empty. With no WHERE or ORDER BY, the server decides which row
    ''' comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrVehicle
        ' Starts as Nothing so that an empty result falls through to the final Return with no row.
        Dim dr As clsRalbetoDrVehicle = Nothing
        Try
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle]"

            ' The connection is neither opened nor closed here. Fill opens a closed connection and
            ' closes it again afterwards, while an open one is left open for the caller.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The table is a typed vehicle table, so the rows it creates are vehicle rows
                    ' and the cast below holds.
                    Using dt As New clsRalbetoDtVehicle()
                        sdaAdapter.Fill(dt)
                        ' When several rows come back, only the first is kept and the rest are
                        ' dropped.
                        If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsRalbetoDrVehicle)
                    End Using
                End Using
            End Using 'scCommand
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataRow: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
        ' This line is reached both when a row was found and when none was, returning Nothing in
        ' the second case.
        Return dr
    End Function 'GetDataRow

    ''' <summary>
    ''' Builds the equality filter from parameters as GetRecord does, runs it on the caller's
    ''' connection and keeps only the first matching row.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrVehicle
        Dim dr As clsRalbetoDrVehicle = Nothing
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dt As New clsRalbetoDtVehicle()
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsRalbetoDrVehicle)
                    End Using
                End Using
            End Using 'scCommand
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataRow: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
        Return dr
    End Function 'GetDataRow

    ''' <summary>
    ''' LIKE version of the parameter row lookup: String values are matched with LIKE and others
    ''' with equality, and the first matching row is returned, or Nothing if none matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrVehicle
        Dim dr As clsRalbetoDrVehicle = Nothing
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dt As New clsRalbetoDtVehicle()
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsRalbetoDrVehicle)
                    End Using
                End Using
            End Using 'scCommand
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataRow: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
        Return dr
    End Function 'GetDataRowLike

    ''' <summary>
    ''' Looks up one vehicle by ID on the caller's connection and returns its row, or Nothing when
    ''' no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intVehicleID As Integer) As clsRalbetoDrVehicle
        Dim dr As clsRalbetoDrVehicle = Nothing
        Try
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle] " & _
                "WHERE [VehicleID] = @VehicleID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The placeholder in the SQL and the parameter name must agree exactly; here both
                ' are @VehicleID.
                scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dt As New clsRalbetoDtVehicle()
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsRalbetoDrVehicle)
                    End Using
                End Using
            End Using 'scCommand
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataRow: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
        Return dr
    End Function 'GetDataRow

    ''' <summary>
    ''' Returns every row of the Vehicle table as a typed table, unfiltered and unsorted, using the
    ''' caller's connection.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtVehicle
        Try
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle]"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The table is not in a Using block because it is handed to the caller, who
                    ' then owns it.
                    Dim dt As New clsRalbetoDtVehicle()
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using 'scCommand
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataTable

    ''' <summary>
    ''' Returns the whole table ordered by strOrderBy, checked with the same pattern before it is
    ''' joined into the SQL. A null strOrderBy makes Regex.IsMatch throw ArgumentNullException,
    ''' which is wrapped like any other failure.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtVehicle
        Try
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle] " & _
                "ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dt As New clsRalbetoDtVehicle()
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using 'scCommand
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataTableSort

    ''' <summary>
    ''' Parameter-filtered version of GetDataTable: each parameter adds an equality condition joined
    ''' with AND, and an empty parameter list returns every row.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtVehicle
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dt As New clsRalbetoDtVehicle()
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using 'scCommand
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataTable

    ''' <summary>
    ''' Combines the equality filter built from the parameters with a checked sort list and returns
    ''' all matching rows in that order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtVehicle
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Parameter names are checked before the sort text, so when both are wrong the error
            ' reported is about the parameter. The WHERE clause is already in place when ORDER BY
            ' is appended; for @VehicleInactive = False and "[CarPlate] DESC" the query ends
            ' "WHERE [VehicleInactive] = @VehicleInactive ORDER BY [CarPlate] DESC".
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            strSql += " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dt As New clsRalbetoDtVehicle()
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using 'scCommand
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataTableSort

    ''' <summary>
    ''' Returns all matching rows as a typed table, comparing String-valued parameters with LIKE and
    ''' the others with equality.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtVehicle
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dt As New clsRalbetoDtVehicle()
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using 'scCommand
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataTableLike

    ''' <summary>
    ''' Applies the same filter as GetDataTableLike, then appends a checked ORDER BY list.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtVehicle
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], " & _
                "[VehicleInactive], [VehicleCapacity], [Modified] " & _
                "FROM [Vehicle]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql += " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The sort text is validated only after every parameter name has passed its check, and
            ' it is appended after the WHERE clause so the clause order stays valid.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            strSql += " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dt As New clsRalbetoDtVehicle()
                    sdaAdapter.Fill(dt)
                    ' Return hands the filled table to the caller; the command and adapter are
                    ' disposed, but the caller's connection is not.
                    Return dt
                End Using
            End Using 'scCommand
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataTableLikeSort

End Class 'clsRalbetoDbVehicle
