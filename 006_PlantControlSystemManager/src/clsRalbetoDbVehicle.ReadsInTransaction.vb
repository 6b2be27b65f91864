Imports System.Data.SqlClient

Friend Partial NotInheritable Class clsRalbetoDbVehicle

#Region " Table specific methods "
#End Region


#Region " Typed methods "
    ''' <summary>
    ''' Gets a typed clsRalbetoDrVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed clsRalbetoDrVehicle object. If no record is found, this method returns NOTHING.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intVehicleID As Integer) As clsRalbetoDrVehicle
        ' This stays Nothing when no row matches, which is the "not found" result. A failed
        ' query throws instead of returning Nothing.
        Dim drVehicle As clsRalbetoDrVehicle = Nothing

        Try
            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] WHERE [VehicleID] = @VehicleID"

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds is half the SqlCommand default of 30. A query that runs
                ' longer ends in a SqlException, which the catch below wraps.
                oCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer, so the ID is sent as an
                ' int parameter.
                oCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    ' The table is disposed when this block ends, but the returned row still
                    ' refers to it. DataTable.Dispose does not remove rows, so drVehicle.Table
                    ' stays readable.
                    Using dtVehicle As New clsRalbetoDtVehicle
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards; an already open connection is left open. When the
                        ' connection has a pending transaction, stTransaction must be that
                        ' transaction or the command is rejected.
                        oDataAdapter.Fill(dtVehicle)

                        If dtVehicle.Rows.Count > 0 Then
                            ' The cast holds because the typed table creates its rows as
                            ' clsRalbetoDrVehicle. Only the first row is taken, and any further
                            ' rows for the same ID are dropped.
                            drVehicle = DirectCast(dtVehicle.Rows(0), clsRalbetoDrVehicle)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped into an
            ' ApplicationException like other errors.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException, and the message adds the
            ' method and table name to its text.
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataRow: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return drVehicle
    End Function

    ''' <summary>
    ''' Gets a typed clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtVehicle
        Dim dtVehicle As clsRalbetoDtVehicle

        Try
            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    ' The table is created inside the Try block, so a failed Fill leaves the
                    ' method through the wrapped exception instead of returning a partly
                    ' filled table.
                    dtVehicle = New clsRalbetoDtVehicle()

                    oDataAdapter.Fill(dtVehicle)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dtVehicle
    End Function

    ''' <summary>
    ''' Gets a typed clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtVehicle
        Dim dtVehicle As clsRalbetoDtVehicle

        Try
            ' strOrderBy is inserted unchanged and must be a complete ORDER BY list, e.g.
            ' "[VehicleModel], [CarPlate]". An empty string leaves the rows unsorted.
            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] ORDER BY " & OrderByTerm(strOrderBy)

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dtVehicle = New clsRalbetoDtVehicle()

                    oDataAdapter.Fill(dtVehicle)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dtVehicle
    End Function

    ''' <summary>
    ''' Gets a typed clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtVehicle
        Dim dtVehicle As clsRalbetoDtVehicle

        Try
            ' This holds one condition string per parameter, in the order the parameters were
            ' passed.
            Dim aslConditions As New List(Of String)
            Dim oParam As SqlParameter

            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            For Each oParam In aspParams
                ' This check runs before any SQL is built, because each name is both the
                ' placeholder and the source of the column. The exception thrown here is
                ' caught below and wrapped again, so callers find it nested inside the "Error
                ' retrieving data" message.
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                ' The parameter name doubles as the column name, so "@CarPlate" yields
                ' "[CarPlate] = @CarPlate". Trim strips "@" from both ends, so "@Note@"
                ' compares column [Note] with parameter @Note@.
                aslConditions.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            ' Conditions are joined with AND, so every parameter narrows the result. With an
            ' empty ParamArray no WHERE clause is added and the whole table comes back.
            If aslConditions.Count > 0 Then strSQL &= " WHERE " & Join(aslConditions.ToArray(), " AND ")

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                ' The caller's own SqlParameter instances are attached here. A SqlParameter
                ' can belong to only one SqlParameterCollection, and disposing the command
                ' does not clear its Parameters. Passing the same instance to a later call
                ' therefore raises an ArgumentException.
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dtVehicle = New clsRalbetoDtVehicle()

                    oDataAdapter.Fill(dtVehicle)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dtVehicle
    End Function

    ''' <summary>
    ''' Gets a typed clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtVehicle
        Dim dtVehicle As clsRalbetoDtVehicle

        Try
            Dim aslConditions As New List(Of String)
            Dim oParam As SqlParameter

            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                ' Columns come from parameter names the same way as in GetDataTable, so names
                ' must match columns of [Vehicle].
                aslConditions.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            ' The WHERE clause is added only when at least one parameter was passed. With no
            ' parameters, the method sorts the whole table.
            If aslConditions.Count > 0 Then strSQL &= " WHERE " & Join(aslConditions.ToArray(), " AND ")

            ' The sort clause is appended after the WHERE clause so the statement keeps the
            ' order SELECT, WHERE, ORDER BY. strOrderBy is inserted unchanged and must be a
            ' complete ORDER BY list, e.g. "[CarPlate] DESC, [VehicleID]".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dtVehicle = New clsRalbetoDtVehicle()

                    oDataAdapter.Fill(dtVehicle)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dtVehicle
    End Function

    ''' <summary>
    ''' Gets a typed clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtVehicle
        Dim dtVehicle As clsRalbetoDtVehicle

        Try
            Dim aslConditions As New List(Of String)
            Dim oParam As SqlParameter

            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)

                ' Only a value of CLR type String switches the condition to LIKE, so any
                ' wildcards must be in the value itself. For example, "AB%" matches every
                ' plate starting with AB. Numbers, Booleans, DBNull and SqlString values fall
                ' through to the exact comparison below.
                If TypeOf oParam.Value Is String Then
                    ' A string value is used as a LIKE pattern, so "%" and "_" in it act as
                    ' wildcards and an exact plate must not contain them.
                    aslConditions.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    ' Non-string values keep an exact match, so one call can mix kinds. For
                    ' example, @VehicleInactive = False together with @CarPlate LIKE "AB%"
                    ' gives "[VehicleInactive] = @VehicleInactive AND [CarPlate] LIKE
                    ' @CarPlate".
                    aslConditions.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next
            ' With no parameters, the whole table is returned.
            If aslConditions.Count > 0 Then strSQL &= " WHERE " & Join(aslConditions.ToArray(), " AND ")

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                ' The caller's parameter instances are attached, so each instance can be used
                ' in one call only.
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dtVehicle = New clsRalbetoDtVehicle()

                    oDataAdapter.Fill(dtVehicle)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dtVehicle
    End Function

    ''' <summary>
    ''' Gets a typed clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtVehicle
        Dim dtVehicle As clsRalbetoDtVehicle

        Try
            Dim aslConditions As New List(Of String)
            Dim oParam As SqlParameter

            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)

                If TypeOf oParam.Value Is String Then
                    ' A string value becomes a LIKE pattern, while the sort order comes from
                    ' strOrderBy after the WHERE clause.
                    aslConditions.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    aslConditions.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next
            If aslConditions.Count > 0 Then strSQL &= " WHERE " & Join(aslConditions.ToArray(), " AND ")

            ' The sort clause must come after the WHERE clause, and strOrderBy must be a valid
            ' ORDER BY list.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dtVehicle = New clsRalbetoDtVehicle()

                    oDataAdapter.Fill(dtVehicle)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dtVehicle
    End Function

    ''' <summary>
    ''' Gets a typed clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intVehicleID As Integer) As clsRalbetoDtVehicle
        Dim dtVehicle As clsRalbetoDtVehicle

        Try
            ' This returns a table instead of a single row, so a missing ID gives an empty
            ' table rather than Nothing.
            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] WHERE [VehicleID] = @VehicleID"

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                oCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dtVehicle = New clsRalbetoDtVehicle()

                    oDataAdapter.Fill(dtVehicle)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dtVehicle
    End Function

    ''' <summary>
    ''' Gets a typed clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intVehicleID As Integer) As clsRalbetoDtVehicle
        Dim dtVehicle As clsRalbetoDtVehicle

        Try
            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] WHERE [VehicleID] = @VehicleID ORDER BY " & OrderByTerm(strOrderBy)

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                oCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dtVehicle = New clsRalbetoDtVehicle()

                    oDataAdapter.Fill(dtVehicle)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataTable: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dtVehicle
    End Function

    ''' <summary>
    ''' Gets a typed datset containing a clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed datset containing a clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsVehicle
        Dim dsVehicle As clsRalbetoDsVehicle

        Try
            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dsVehicle = New clsRalbetoDsVehicle

                    ' The name "Vehicle" maps the result onto the typed data set's table of
                    ' that name. Any other name would make Fill add a separate untyped table
                    ' and leave the typed one empty.
                    oDataAdapter.Fill(dsVehicle, "Vehicle")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dsVehicle
    End Function

    ''' <summary>
    ''' Gets a typed datset containing a clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed datset containing a clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsVehicle
        Dim dsVehicle As clsRalbetoDsVehicle

        Try
            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] ORDER BY " & OrderByTerm(strOrderBy)

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dsVehicle = New clsRalbetoDsVehicle

                    ' Rows land in the typed "Vehicle" table in the order given by strOrderBy.
                    ' An invalid sort list fails here and is wrapped below.
                    oDataAdapter.Fill(dsVehicle, "Vehicle")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dsVehicle
    End Function

    ''' <summary>
    ''' Gets a typed datset containing a clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed datset containing a clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsVehicle
        Dim dsVehicle As clsRalbetoDsVehicle

        Try
            Dim aslConditions As New List(Of String)
            Dim oParam As SqlParameter

            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                aslConditions.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            If aslConditions.Count > 0 Then strSQL &= " WHERE " & Join(aslConditions.ToArray(), " AND ")

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dsVehicle = New clsRalbetoDsVehicle

                    ' Rows go into the typed "Vehicle" table, which stays empty when the
                    ' conditions match nothing.
                    oDataAdapter.Fill(dsVehicle, "Vehicle")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dsVehicle
    End Function

    ''' <summary>
    ''' Gets a typed datset containing a clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed datset containing a clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsVehicle
        Dim dsVehicle As clsRalbetoDsVehicle

        Try
            Dim aslConditions As New List(Of String)
            Dim oParam As SqlParameter

            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                aslConditions.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
            Next
            If aslConditions.Count > 0 Then strSQL &= " WHERE " & Join(aslConditions.ToArray(), " AND ")

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                ' The caller's parameter instances are attached here and cannot be reused in
                ' another call.
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dsVehicle = New clsRalbetoDsVehicle

                    oDataAdapter.Fill(dsVehicle, "Vehicle")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dsVehicle
    End Function

    ''' <summary>
    ''' Gets a typed datset containing a clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed datset containing a clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsVehicle
        Dim dsVehicle As clsRalbetoDsVehicle

        Try
            Dim aslConditions As New List(Of String)
            Dim oParam As SqlParameter

            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)

                If TypeOf oParam.Value Is String Then
                    ' A string value switches the condition to LIKE, as in GetDataTableLike.
                    aslConditions.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    aslConditions.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next
            If aslConditions.Count > 0 Then strSQL &= " WHERE " & Join(aslConditions.ToArray(), " AND ")

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dsVehicle = New clsRalbetoDsVehicle

                    ' The same table mapping as in GetDataSet applies, so a LIKE pattern that
                    ' matches nothing leaves the "Vehicle" table empty.
                    oDataAdapter.Fill(dsVehicle, "Vehicle")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dsVehicle
    End Function

    ''' <summary>
    ''' Gets a typed datset containing a clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed datset containing a clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsVehicle
        Dim dsVehicle As clsRalbetoDsVehicle

        Try
            Dim aslConditions As New List(Of String)
            Dim oParam As SqlParameter

            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle]"
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)

                If TypeOf oParam.Value Is String Then
                    aslConditions.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & oParam.ParameterName)
                Else
                    aslConditions.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & oParam.ParameterName)
                End If
            Next
            If aslConditions.Count > 0 Then strSQL &= " WHERE " & Join(aslConditions.ToArray(), " AND ")

            ' The sort clause follows the WHERE clause, and an empty strOrderBy leaves the rows
            ' unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                ' The caller's parameter instances are attached here, and LIKE applies only to
                ' String values.
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dsVehicle = New clsRalbetoDsVehicle

                    oDataAdapter.Fill(dsVehicle, "Vehicle")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dsVehicle
    End Function

    ''' <summary>
    ''' Gets a typed datset containing a clsRalbetoDtVehicle object.
    ''' </summary>
    ''' <returns>
    ''' Returns a typed datset containing a clsRalbetoDtVehicle object. If no record is found, the DataTable will be empty.
    ''' </returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intVehicleID As Integer) As clsRalbetoDsVehicle
        Dim dsVehicle As clsRalbetoDsVehicle

        Try
            Dim strSQL As String = "SELECT [VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified] FROM [Vehicle] WHERE [VehicleID] = @VehicleID"

            Using oCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                oCommand.CommandTimeout = 15
                ' The ID is sent as an int parameter, and a missing ID leaves the "Vehicle"
                ' table empty.
                oCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    dsVehicle = New clsRalbetoDsVehicle

                    oDataAdapter.Fill(dsVehicle, "Vehicle")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetDataSet: Error retrieving data from table ""Vehicle"": " & ex.Message, ex)

        End Try

        Return dsVehicle
    End Function

#End Region

End Class
