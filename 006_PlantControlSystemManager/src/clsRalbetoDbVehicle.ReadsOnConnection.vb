Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbVehicle

#Region "Get... -> Load"

#Region "GetDataTable"

    ''' <summary>
    ''' Gets a data table of  Vehicle data
    ''' </summary>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="intVehicleID">VehicleID</param>
    ''' <returns>clsRalbetoDtVehicle = DataTable provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDtVehicle is a DataTable that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, _
                                        intVehicleID As Int32) _
                                            As clsRalbetoDtVehicle
        Try
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] " & _
                                   "WHERE [VehicleID] = @VehicleID"

            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Fifteen seconds, half of the SqlCommand default of 30.
                scCommand.CommandTimeout = 15
                ' The ID is passed as a parameter, so its value never becomes part of the SQL
                ' text.
                scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The result is created just before Fill. If Fill throws, the caller gets the
                    ' wrapped exception and never a partly filled table.
                    GetDataTable = New clsRalbetoDtVehicle
                    ' Fill opens the connection if it is closed and closes it again afterwards. An
                    ' already open connection is left open.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged, so an aborting thread is not reported as
            ' a data error wrapped in ApplicationException.
            Throw
        Catch excError As Exception
            ' The message names the method and table, and the inner exception keeps the original
            ' error with its details.
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Gets a data table of  Vehicle data
    ''' </summary>
    ''' <param name="strOrderBy">The order you want the data returned in</param>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="intVehicleID">VehicleID</param>
    ''' <returns>clsRalbetoDtVehicle = DataTable provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDtVehicle is a DataTable that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetDataTableSort(strOrderBy As String, _
                                        scConnection As SqlConnection, _
                                        intVehicleID As Int32) _
                                            As clsRalbetoDtVehicle
        Try
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] " & _
                                   "WHERE [VehicleID] = @VehicleID ORDER BY " & CheckVehicleOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsRalbetoDtVehicle
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Gets a data set of  Vehicle data
    ''' </summary>
    ''' <param name="scConnection">A database connection</param>
    ''' <returns>clsRalbetoDsVehicle = DataSet provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDsVehicle is a DataSet that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetDataSet(scConnection As SqlConnection) As clsRalbetoDsVehicle
        Try
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsRalbetoDsVehicle
                    ' Rows go into the data set's table named "Vehicle". Fill adds a new table of
                    ' that name if the data set has none.
                    daAdapter.Fill(GetDataSet, "Vehicle")
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Gets a data set of  Vehicle data
    ''' </summary>
    ''' <param name="strOrderBy">The order you want the data returned in</param>
    ''' <param name="scConnection">A database connection</param>
    ''' <returns>clsRalbetoDsVehicle = DataSet provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDsVehicle is a DataSet that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection) As clsRalbetoDsVehicle
        Try
            ' The sort order goes into the SQL text, so it is checked first. A term the check
            ' rejects stops the call before any command is built.
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] ORDER BY " & CheckVehicleOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsRalbetoDsVehicle
                    daAdapter.Fill(GetDataSetSort, "Vehicle")
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Gets a data set of Vehicle data
    ''' </summary>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="aspParams">Parameters to include in the WHERE clause</param>
    ''' <returns>clsRalbetoDsVehicle = DataSet provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDsVehicle is a DataSet that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, _
                                      ParamArray aspParams() As SqlParameter) As clsRalbetoDsVehicle
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            Dim spParam As SqlParameter

            '--- Create the WHERE clause
            For Each spParam In aspParams
                ' The "@" is required because the same name serves as the SQL placeholder and,
                ' without the "@", as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is taken from the parameter name, so each parameter must be
                ' named after a Vehicle column: "@CarPlate" becomes "[CarPlate] = @CarPlate". Trim
                ' removes "@" from both ends of the name.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' The conditions are joined with AND, so a row must match every parameter. With no
                ' parameters there is no WHERE clause and every vehicle is returned. For example,
                ' "@CarPlate" and "@VehicleInactive" give "WHERE [CarPlate] = @CarPlate AND
                ' [VehicleInactive] = @VehicleInactive".
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' A SqlParameter can belong to only one command's parameter collection, so callers
                ' pass newly created parameters on each call.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsRalbetoDsVehicle
                    daAdapter.Fill(GetDataSet, "Vehicle")
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Gets a data set of Vehicle data
    ''' </summary>
    ''' <param name="strOrderBy">The order you want the data returned in</param>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="aspParams">Parameters to include in the WHERE clause</param>
    ''' <returns>clsRalbetoDsVehicle = DataSet provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDsVehicle is a DataSet that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetDataSetSort(strOrderBy As String, _
                                              scConnection As SqlConnection, _
                                              ParamArray aspParams() As SqlParameter) As clsRalbetoDsVehicle
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            Dim spParam As SqlParameter

            '--- Create the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter name is used as a column name, as in GetDataSet, and a row must
                ' match every parameter.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended only after the conditions
            ' are built.
            strSql &= " ORDER BY " & CheckVehicleOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsRalbetoDsVehicle
                    daAdapter.Fill(GetDataSetSort, "Vehicle")
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Gets a data set of Vehicle data
    ''' </summary>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="aspParams">Parameters to include in the WHERE clause</param>
    ''' <returns>clsRalbetoDsVehicle = DataSet provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDsVehicle is a DataSet that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, _
                                      ParamArray aspParams() As SqlParameter) As clsRalbetoDsVehicle
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            Dim spParam As SqlParameter

            '--- Create the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values are matched with LIKE, so the caller supplies the wildcards.
                ' For example, "AB%" finds plates starting with AB, while "AB" without a wildcard
                ' matches only the whole value. Values of every other type, such as numbers and
                ' booleans, are compared with =.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsRalbetoDsVehicle
                    daAdapter.Fill(GetDataSetLike, "Vehicle")
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Gets a data set of Vehicle data
    ''' </summary>
    ''' <param name="strOrderBy">The order you want the data returned in</param>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="aspParams">Parameters to include in the WHERE clause</param>
    ''' <returns>clsRalbetoDsVehicle = DataSet provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDsVehicle is a DataSet that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, _
                                              scConnection As SqlConnection, _
                                              ParamArray aspParams() As SqlParameter) As clsRalbetoDsVehicle
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            Dim spParam As SqlParameter

            '--- Create the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataSetLike, only String values use LIKE and carry their own wildcards.
                ' All other values use =.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended only after the conditions
            ' are built.
            strSql &= " ORDER BY " & CheckVehicleOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsRalbetoDsVehicle
                    daAdapter.Fill(GetDataSetLikeSort, "Vehicle")
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

#End Region

#Region "GetDataSet - Instance Specific"

    ''' <summary>
    ''' Gets a data set of Vehicle data
    ''' </summary>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="intVehicleID">VehicleID</param>
    ''' <returns>clsRalbetoDsVehicle = DataSet provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDsVehicle is a DataSet that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, _
                                      intVehicleID As Int32) As clsRalbetoDsVehicle
        Try
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] " & _
                                   "WHERE [VehicleID] = @VehicleID"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsRalbetoDsVehicle
                    daAdapter.Fill(GetDataSet, "Vehicle")
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Gets a data set of Vehicle data
    ''' </summary>
    ''' <param name="strOrderBy">The order you want the data returned in</param>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="intVehicleID">VehicleID</param>
    ''' <returns>clsRalbetoDsVehicle = DataSet provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDsVehicle is a DataSet that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetDataSetSort(strOrderBy As String, _
                                      scConnection As SqlConnection, _
                                      intVehicleID As Int32) As clsRalbetoDsVehicle
        ' The sort order is checked before the statement is built, so an invalid order throws
        ' before the server is contacted.
        Try
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] " & _
                                   "WHERE [VehicleID] = @VehicleID ORDER BY " & CheckVehicleOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsRalbetoDsVehicle
                    daAdapter.Fill(GetDataSetSort, "Vehicle")
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

#End Region

#Region "GetRecord"

    ''' <summary>
    ''' Gets a data set of Vehicle data
    ''' </summary>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="intVehicleID">VehicleID</param>
    ''' <returns>clsRalbetoDsVehicle = DataSet provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDsVehicle is a DataSet that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetRecord(scConnection As SqlConnection, _
                                     intVehicleID As Int32) As clsRalbetoDsVehicle
        Try
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] " & _
                                   "WHERE [VehicleID] = @VehicleID"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Every row with this ID is loaded, so the data set is empty when the ID does
                    ' not exist.
                    GetRecord = New clsRalbetoDsVehicle
                    daAdapter.Fill(GetRecord, "Vehicle")
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetRecord: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Gets a data set of Vehicle data
    ''' </summary>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="aspParams">Parameters to include in the WHERE clause</param>
    ''' <returns>clsRalbetoDsVehicle = DataSet provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDsVehicle is a DataSet that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetRecord(scConnection As SqlConnection, _
                                     ParamArray aspParams() As SqlParameter) As clsRalbetoDsVehicle
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            Dim spParam As SqlParameter

            '--- Create the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter name is used as a column name, as in GetDataSet. Every matching
                ' row is returned, so the result is not limited to one record.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetRecord = New clsRalbetoDsVehicle
                    daAdapter.Fill(GetRecord, "Vehicle")
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetRecord: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Gets a data set of Vehicle data
    ''' </summary>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="aspParams">Parameters to include in the WHERE clause</param>
    ''' <returns>clsRalbetoDsVehicle = DataSet provided by TableBuilder</returns>
    ''' <remarks>
    ''' clsRalbetoDsVehicle is a DataSet that was built using the TableBuilder
    ''' </remarks>
    Friend Shared Function GetRecordLike(scConnection As SqlConnection, _
                                         ParamArray aspParams() As SqlParameter) As clsRalbetoDsVehicle
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            Dim spParam As SqlParameter

            '--- Create the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataSetLike, only String values use LIKE and carry their own wildcards.
                ' All other values use =.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetRecordLike = New clsRalbetoDsVehicle
                    daAdapter.Fill(GetRecordLike, "Vehicle")
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetRecord: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

#End Region

#Region "GetDataRow"

    ''' <summary>
    ''' Gets the first row of Vehicle data
    ''' </summary>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="stTransaction">A database transaction</param>
    ''' <returns>
    ''' A row of data or Nothing if no row exists which meet the provided selection criteria
    ''' </returns>
    ''' <remarks>
    ''' A database transaction is required for this command to properly work
    ''' </remarks>
    Friend Shared Function GetDataRow(scConnection As SqlConnection, _
                                      stTransaction As SqlTransaction) As clsRalbetoDbVehicle.clsRalbetoDrVehicle
        ' The result stays Nothing when no row is found.
        GetDataRow = Nothing
        Try
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"

            ' The command is enlisted in stTransaction because SqlClient will not run a command on
            ' a connection with a pending local transaction unless the command carries that
            ' transaction.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsRalbetoDbVehicle.clsRalbetoDtVehicle
                        daAdapter.Fill(dtTable)
                        ' Rows of the typed table are created as clsRalbetoDrVehicle, so the cast
                        ' holds. There is no ORDER BY, so when several rows exist the server
                        ' decides which one comes first.
                        If dtTable.Rows.Count > 0 Then GetDataRow = CType(dtTable.Rows(0), clsRalbetoDbVehicle.clsRalbetoDrVehicle)
                    End Using
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataRow: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Gets all data for a particular Vehicle by that Vehicle's ID
    ''' </summary>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="stTransaction">A database transaction</param>
    ''' <param name="aspParams">Parameters to include in the WHERE clause</param>
    ''' <returns>
    ''' A row of data or Nothing if no row exists which meet the provided selection criteria
    ''' </returns>
    ''' <remarks>
    ''' 1) When passing a lot of parameters, try not to. If a large number of parameters is needed, consider
    '''    making it a dynamic SQL statement instead of using stored procedure with an even larger (in number
    '''    and/or length) parameter list
    ''' 2) A database transaction is required for this command to properly work
    ''' </remarks>
    Friend Shared Function GetDataRow(scConnection As SqlConnection, _
                                      stTransaction As SqlTransaction, _
                                      ParamArray aspParams() As SqlParameter) As clsRalbetoDbVehicle.clsRalbetoDrVehicle
        ' The result stays Nothing when no row matches the parameters.
        GetDataRow = Nothing
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            Dim spParam As SqlParameter

            '--- Create the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter name is used as a column name, as in GetDataSet, and a row must
                ' match every parameter.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Enlisted in stTransaction for the same reason as in the parameterless GetDataRow.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsRalbetoDbVehicle.clsRalbetoDtVehicle
                        daAdapter.Fill(dtTable)
                        ' Without ORDER BY the server decides which matching row comes first, so
                        ' with several matches any one of them may be returned.
                        If dtTable.Rows.Count > 0 Then GetDataRow = CType(dtTable.Rows(0), clsRalbetoDbVehicle.clsRalbetoDrVehicle)
                    End Using
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataRow: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Gets all data for a particular Vehicle by that Vehicle's ID
    ''' </summary>
    ''' <param name="scConnection">A database connection</param>
    ''' <param name="stTransaction">A database transaction</param>
    ''' <param name="aspParams">Parameters to include in the WHERE clause</param>
    ''' <returns>
    ''' A row of data or Nothing if no row exists which meet the provided selection criteria
    ''' </returns>
    ''' <remarks>
    ''' 1) When passing a lot of parameters, try not to. If a large number of parameters is needed, consider
    '''    making it a dynamic SQL statement instead of using stored procedure with an even larger (in number
    '''    and/or length) parameter list
    ''' 2) A database transaction is required for this command to properly work
    ''' </remarks>
    Friend Shared Function GetDataRowLike(scConnection As SqlConnection, _
                                          stTransaction As SqlTransaction, _
                                          ParamArray aspParams() As SqlParameter) As clsRalbetoDbVehicle.clsRalbetoDrVehicle
        ' The result stays Nothing when no row matches the parameters.
        GetDataRowLike = Nothing
        Try
            Dim lstWhere As New List(Of String)
            Dim strSql As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            Dim spParam As SqlParameter

            '--- Create the WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataSetLike, only String values use LIKE and carry their own wildcards.
                ' All other values use =.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Enlisted in stTransaction for the same reason as in the parameterless GetDataRow.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsRalbetoDbVehicle.clsRalbetoDtVehicle
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then GetDataRowLike = CType(dtTable.Rows(0), clsRalbetoDbVehicle.clsRalbetoDrVehicle)
                    End Using
                End Using
            End Using
        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataRow: Error retrieving data from table ""Vehicle"": " & excError.Message, excError)
        End Try
    End Function

#End Region

#End Region

    ''' <summary>
    ''' Checks that an ORDER BY list only holds column names with an optional ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy">The order you want the data returned in</param>
    ''' <returns>The ORDER BY list as passed in, or (SELECT NULL) for Nothing</returns>
    Private Shared Function CheckVehicleOrderBy(strOrderBy As String) As String
        Dim strTerm As String

        If strOrderBy Is Nothing Then Return "(SELECT NULL)"
        ' An empty string splits into one empty term, which the pattern rejects, so an empty sort
        ' order throws here instead of being sent to the server.
        For Each strTerm In strOrderBy.Split(","c)
            ' Each comma-separated term must be one column name, optionally in brackets and
            ' optionally prefixed by one table name, followed by an optional ASC or DESC in any
            ' case. For example "CarPlate DESC, [Vehicle].[VehicleID]" passes. "LEN(CarPlate)" and
            ' "CarPlate DESC NULLS" are rejected, and the error names the whole list.
            If Not Regex.IsMatch(strTerm, "^\s*\[?[A-Za-z_][A-Za-z0-9_]*\]?(\.\[?[A-Za-z_][A-Za-z0-9_]*\]?)?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next
        ' The text is returned unchanged, so the caller's spacing and brackets go into the SQL
        ' exactly as given.
        Return strOrderBy
    End Function

End Class
