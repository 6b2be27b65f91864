' Reads rows of the Vehicle table, always the same seven columns, into ADO.NET DataSets for the
' rest of the program. GetRecord and GetRecordLike run on a connection and optional transaction
' that the caller owns, and they return a fresh clsRalbetoDsVehicle. The Fill family loads rows
' into a DataSet that the caller supplies. It uses either a connection it opens itself from
' Connection.RalbetoConnectionString or one that is passed in. Overloads that take SqlParameter
' arrays turn each parameter name into a column test joined with AND, and the Like variants use
' LIKE for string values. The Sort variants append an ORDER BY built by OrderByTerm. Every member
' rethrows ThreadAbortException unchanged and wraps any other failure in an ApplicationException
' whose InnerException is the original.
Partial Friend NotInheritable Class clsRalbetoDbVehicle

    ''' <summary>
    ''' Reads the vehicle with the given VehicleID into a new clsRalbetoDsVehicle, on the caller's
    ''' connection and, where one is open, the caller's transaction.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intVehicleID As Integer) As clsRalbetoDsVehicle
        Try
            Dim strSql As String
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle] WHERE [VehicleID] = @VehicleID"
            ' Passing stTransaction binds the command to the caller's transaction. SqlClient will
            ' not run a command on a connection with a pending local transaction unless the
            ' command carries that transaction, and Nothing is accepted when none is open. The
            ' connection is used as given and is never opened or disposed here.
            Using sccCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Fifteen seconds, half the SqlClient default of 30. After that a slow query fails
                ' and is wrapped by the handler below like any other error.
                sccCommand.CommandTimeout = 15
                ' An ID that matches no row gives an empty Vehicle table in the returned dataset,
                ' not an error.
                sccCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                    ' A new dataset is created on every call, so the result never holds rows from
                    ' an earlier query. The function value is assigned before Fill so that the
                    ' filled instance is the one returned.
                    GetRecord = New clsRalbetoDsVehicle
                    ' Rows land in the table named Vehicle, which the adapter creates if the
                    ' dataset lacks it. A closed connection is opened by Fill for this call and
                    ' closed again; an open one is left open.
                    sdaAdapter.Fill(GetRecord, "Vehicle")
                End Using
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            ' A thread abort is passed on untouched so that it is not disguised as a data error.
            Throw
        Catch Ex2 As Exception
            ' Every other failure, from the connection, the SQL or the fill, is rewrapped with the
            ' method and table name. Callers can then catch one exception type and still reach Ex2
            ' through InnerException.
            Throw New ApplicationException("clsRalbetoDbVehicle.GetRecord: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Filters on any combination of columns. Each parameter name, without its '@', is taken as a
    ''' column and compared with =, and all tests are joined by AND. Calling with no parameters
    ''' gives an empty ParamArray, no WHERE clause and the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsVehicle
        Try
            Dim strSql As String
            Dim aparParameters As SqlClient.SqlParameter
            Dim astrSql As New Generic.List(Of String)
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle]"
            For Each aparParameters In aspParams
                ' A name without '@' is rejected before any SQL runs. The exception thrown here is
                ' caught by the Catch below and wrapped again, so callers see it as the
                ' InnerException of the usual retrieval error.
                If Not aparParameters.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & aparParameters.ParameterName)
                ' Trim removes '@' from both ends, so the name becomes the bracketed column and
                ' also stays the placeholder; for example, @CarPlate gives "[CarPlate] =
                ' @CarPlate". A name that is not a Vehicle column reaches the server unchanged and
                ' fails there.
                astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] = " & aparParameters.ParameterName)
            Next aparParameters
            If astrSql.Count > 0 Then
                ' Example: @VehicleInactive and @VehicleCapacity give " WHERE [VehicleInactive] =
                ' @VehicleInactive AND [VehicleCapacity] = @VehicleCapacity". Skipping this when
                ' the list is empty keeps the statement free of a dangling WHERE.
                strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
            End If
            Using sccCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sccCommand.CommandTimeout = 15
                ' The same parameter objects whose names built the WHERE text supply the values,
                ' so every placeholder has a matching parameter. A SqlParameter that already
                ' belongs to another command's collection is rejected by AddRange.
                sccCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                    GetRecord = New clsRalbetoDsVehicle
                    sdaAdapter.Fill(GetRecord, "Vehicle")
                End Using
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetRecord: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Works like the parameter overload of GetRecord, except that parameters holding a String are
    ''' matched with LIKE. The caller puts any wildcards in the value, and every other value type
    ''' keeps =.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsVehicle
        Try
            Dim strSql As String
            Dim aparParameters As SqlClient.SqlParameter
            Dim astrSql As New Generic.List(Of String)
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle]"
            For Each aparParameters In aspParams
                If Not aparParameters.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & aparParameters.ParameterName)
                ' Example: @CarPlate = "AB%" becomes "[CarPlate] LIKE @CarPlate" and matches
                ' plates starting with AB, while @VehicleCapacity = 20 stays "[VehicleCapacity] =
                ' @VehicleCapacity". A string with no wildcard makes LIKE behave much like
                ' equality.
                If TypeOf aparParameters.Value Is String Then
                    astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aparParameters.ParameterName)
                Else
                    ' DBNull, Nothing and all non-string values land here. Under the server's
                    ' default ANSI_NULLS setting, an = comparison with a NULL value matches no
                    ' rows.
                    astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] = " & aparParameters.ParameterName)
                End If
            Next aparParameters
            If astrSql.Count > 0 Then
                strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
            End If
            Using sccCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sccCommand.CommandTimeout = 15
                sccCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                    GetRecordLike = New clsRalbetoDsVehicle
                    sdaAdapter.Fill(GetRecordLike, "Vehicle")
                End Using
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.GetRecord: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole Vehicle table into the caller's DataSet over a connection of its own, so any
    ''' transaction the caller holds elsewhere plays no part.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSql As String
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle]"
            Using sccConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Opening explicitly means the adapter finds the connection open and leaves it for
                ' the Close below, instead of opening and closing it itself.
                sccConnection.Open()
                Using sccCommand As New SqlClient.SqlCommand(strSql, sccConnection)
                    sccCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                        ' Rows are appended to the DataSet's Vehicle table, which is created if
                        ' missing. If that table has a primary key, rows with a matching key are
                        ' refreshed; otherwise filling the same DataSet twice lists each vehicle
                        ' twice.
                        sdaAdapter.Fill(dsDataSet, "Vehicle")
                    End Using
                End Using
                ' The Close is explicit, but the enclosing Using still closes and disposes the
                ' connection when Open, the query or the fill throws.
                sccConnection.Close()
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole table, ordered by whatever OrderByTerm returns for strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSql As String
            ' strOrderBy goes into the SQL as written and must be a valid ordering list, for
            ' example "[VehicleCapacity] DESC, [CarPlate]".
            strSql = _
                    "SELECT " & _
                        "[VehicleID], " & _
                        "[CarPlate], " & _
                        "[VehicleModel], " & _
                        "[VehicleNote], " & _
                        "[VehicleInactive], " & _
                        "[VehicleCapacity], " & _
                        "[Modified] " & _
                    "FROM [Vehicle]" & _
                    " ORDER BY " & OrderByTerm(strOrderBy)
            Using sccConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sccConnection.Open()
                Using sccCommand As New SqlClient.SqlCommand(strSql, sccConnection)
                    sccCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                        ' ORDER BY only orders the rows as they are added. Rows already in the
                        ' DataTable keep their places, so the result is fully in that order only
                        ' when the table starts empty.
                        sdaAdapter.Fill(dsDataSet, "Vehicle")
                    End Using
                End Using
                sccConnection.Close()
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

    ''' <summary>
    ''' Filtered counterpart of Fill on its own connection. The parameters build an AND of = tests
    ''' exactly as in GetRecord, and passing none loads every row.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim aparParameters As SqlClient.SqlParameter
            Dim astrSql As New Generic.List(Of String)
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle]"
            For Each aparParameters In aspParams
                If Not aparParameters.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & aparParameters.ParameterName)
                astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] = " & aparParameters.ParameterName)
            Next aparParameters
            If astrSql.Count > 0 Then
                strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
            End If
            Using sccConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sccConnection.Open()
                Using sccCommand As New SqlClient.SqlCommand(strSql, sccConnection)
                    sccCommand.CommandTimeout = 15
                    ' Parameters are added only after the WHERE text is complete. They are the
                    ' same objects whose names were written there, which lets SQL Server bind each
                    ' placeholder to its value.
                    sccCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                        sdaAdapter.Fill(dsDataSet, "Vehicle")
                    End Using
                End Using
                sccConnection.Close()
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same equality filter as the Fill above, then adds an ordering, all on a
    ''' connection of its own.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim aparParameters As SqlClient.SqlParameter
            Dim astrSql As New Generic.List(Of String)
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle]"
            For Each aparParameters In aspParams
                If Not aparParameters.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & aparParameters.ParameterName)
                astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] = " & aparParameters.ParameterName)
            Next aparParameters
            If astrSql.Count > 0 Then
                strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE, so it is appended only after the filter, whether or not
            ' one was added. For example, @VehicleInactive alone gives "... WHERE
            ' [VehicleInactive] = @VehicleInactive ORDER BY " followed by OrderByTerm's result.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using sccConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sccConnection.Open()
                Using sccCommand As New SqlClient.SqlCommand(strSql, sccConnection)
                    sccCommand.CommandTimeout = 15
                    sccCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                        sdaAdapter.Fill(dsDataSet, "Vehicle")
                    End Using
                End Using
                sccConnection.Close()
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

    ''' <summary>
    ''' Like variant of Fill on its own connection: String values are matched with LIKE, all others
    ''' with =.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim aparParameters As SqlClient.SqlParameter
            Dim astrSql As New Generic.List(Of String)
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle]"
            For Each aparParameters In aspParams
                If Not aparParameters.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & aparParameters.ParameterName)
                ' The choice follows the runtime type of Value, not the parameter's SqlDbType. A
                ' parameter declared with a character type but holding a number therefore still
                ' gets =.
                If TypeOf aparParameters.Value Is String Then
                    astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aparParameters.ParameterName)
                Else
                    astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] = " & aparParameters.ParameterName)
                End If
            Next aparParameters
            If astrSql.Count > 0 Then
                strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
            End If
            Using sccConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sccConnection.Open()
                Using sccCommand As New SqlClient.SqlCommand(strSql, sccConnection)
                    sccCommand.CommandTimeout = 15
                    sccCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                        sdaAdapter.Fill(dsDataSet, "Vehicle")
                    End Using
                End Using
                sccConnection.Close()
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the LIKE filter of FillLike with an ORDER BY, on a connection of its own.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim aparParameters As SqlClient.SqlParameter
            Dim astrSql As New Generic.List(Of String)
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle]"
            For Each aparParameters In aspParams
                If Not aparParameters.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & aparParameters.ParameterName)
                If TypeOf aparParameters.Value Is String Then
                    astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aparParameters.ParameterName)
                Else
                    astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] = " & aparParameters.ParameterName)
                End If
            Next aparParameters
            If astrSql.Count > 0 Then
                strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
            End If
            ' Appended after the LIKE filter; for example, @CarPlate = "%7" gives "... WHERE
            ' [CarPlate] LIKE @CarPlate ORDER BY " plus OrderByTerm's result.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using sccConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sccConnection.Open()
                Using sccCommand As New SqlClient.SqlCommand(strSql, sccConnection)
                    sccCommand.CommandTimeout = 15
                    sccCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                        sdaAdapter.Fill(dsDataSet, "Vehicle")
                    End Using
                End Using
                sccConnection.Close()
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose VehicleID equals intVehicleID into the caller's DataSet on a connection
    ''' of its own. With no match nothing is added and no error is raised.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal intVehicleID As Integer)
        Try
            Dim strSql As String
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle] WHERE [VehicleID] = @VehicleID"
            Using sccConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sccConnection.Open()
                Using sccCommand As New SqlClient.SqlCommand(strSql, sccConnection)
                    sccCommand.CommandTimeout = 15
                    sccCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                        sdaAdapter.Fill(dsDataSet, "Vehicle")
                    End Using
                End Using
                sccConnection.Close()
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

    ''' <summary>
    ''' Same single-ID query as the Fill above, with an ORDER BY appended after the WHERE.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, ByVal intVehicleID As Integer)
        Try
            Dim strSql As String
            ' The ordering is fixed into the SQL text before any connection is opened. If
            ' OrderByTerm throws, that happens inside the Try and is wrapped like every other
            ' failure.
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle] WHERE [VehicleID] = @VehicleID" & _
                " ORDER BY " & OrderByTerm(strOrderBy)
            Using sccConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sccConnection.Open()
                Using sccCommand As New SqlClient.SqlCommand(strSql, sccConnection)
                    sccCommand.CommandTimeout = 15
                    sccCommand.Parameters.AddWithValue("@VehicleID", intVehicleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                        sdaAdapter.Fill(dsDataSet, "Vehicle")
                    End Using
                End Using
                sccConnection.Close()
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole table over the caller's connection, with no transaction argument. If that
    ''' connection has a pending local transaction, SqlClient refuses to execute this command.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSql As String
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle]"
            Using sccCommand As New SqlClient.SqlCommand(strSql, scConnection)
                sccCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                    ' Unlike the Fill overloads that build their own connection, nothing here
                    ' closes or disposes scConnection, so it outlives this call in whatever state
                    ' Fill leaves it.
                    sdaAdapter.Fill(dsDataSet, "Vehicle")
                End Using
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

    ''' <summary>
    ''' Ordered whole-table read on the caller's connection, again with no transaction attached to
    ''' the command.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSql As String
            strSql = _
                    "SELECT " & _
                        "[VehicleID], " & _
                        "[CarPlate], " & _
                        "[VehicleModel], " & _
                        "[VehicleNote], " & _
                        "[VehicleInactive], " & _
                        "[VehicleCapacity], " & _
                        "[Modified] " & _
                    "FROM [Vehicle]" & _
                    " ORDER BY " & OrderByTerm(strOrderBy)
            Using sccCommand As New SqlClient.SqlCommand(strSql, scConnection)
                sccCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                    sdaAdapter.Fill(dsDataSet, "Vehicle")
                End Using
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter over the caller's connection; as with the other = filters, passing no
    ''' parameters returns every row.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim aparParameters As SqlClient.SqlParameter
            Dim astrSql As New Generic.List(Of String)
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle]"
            For Each aparParameters In aspParams
                If Not aparParameters.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & aparParameters.ParameterName)
                astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] = " & aparParameters.ParameterName)
            Next aparParameters
            If astrSql.Count > 0 Then
                strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
            End If
            Using sccCommand As New SqlClient.SqlCommand(strSql, scConnection)
                sccCommand.CommandTimeout = 15
                ' The parameter objects become owned by this command's collection. A caller
                ' reusing them for another command after this call runs into that ownership.
                sccCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                    sdaAdapter.Fill(dsDataSet, "Vehicle")
                End Using
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter and ordering on the caller's connection, with the ORDER BY placed after the
    ''' optional WHERE.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim aparParameters As SqlClient.SqlParameter
            Dim astrSql As New Generic.List(Of String)
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle]"
            For Each aparParameters In aspParams
                If Not aparParameters.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & aparParameters.ParameterName)
                astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] = " & aparParameters.ParameterName)
            Next aparParameters
            If astrSql.Count > 0 Then
                strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
            End If
            ' strOrderBy is handed to OrderByTerm as given. Whatever comes back must be valid
            ' after ORDER BY, or the server rejects the whole query and the error arrives wrapped.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using sccCommand As New SqlClient.SqlCommand(strSql, scConnection)
                sccCommand.CommandTimeout = 15
                sccCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                    sdaAdapter.Fill(dsDataSet, "Vehicle")
                End Using
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-for-strings filter on the caller's connection; like the other overloads that take a
    ''' connection, it neither opens nor disposes it.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim aparParameters As SqlClient.SqlParameter
            Dim astrSql As New Generic.List(Of String)
            strSql = _
                "SELECT " & _
                    "[VehicleID], " & _
                    "[CarPlate], " & _
                    "[VehicleModel], " & _
                    "[VehicleNote], " & _
                    "[VehicleInactive], " & _
                    "[VehicleCapacity], " & _
                    "[Modified] " & _
                "FROM [Vehicle]"
            For Each aparParameters In aspParams
                If Not aparParameters.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & aparParameters.ParameterName)
                If TypeOf aparParameters.Value Is String Then
                    astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aparParameters.ParameterName)
                Else
                    astrSql.Add("[" & aparParameters.ParameterName.Trim(New Char() {"@"c}) & "] = " & aparParameters.ParameterName)
                End If
            Next aparParameters
            If astrSql.Count > 0 Then
                strSql &= " WHERE " & Join(astrSql.ToArray, " AND ")
            End If
            Using sccCommand As New SqlClient.SqlCommand(strSql, scConnection)
                sccCommand.CommandTimeout = 15
                ' Each value travels as its own parameter, so a LIKE pattern is sent as data and
                ' its wildcards are evaluated by the server, not by this code.
                sccCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(sccCommand)
                    sdaAdapter.Fill(dsDataSet, "Vehicle")
                End Using
            End Using
        Catch Ex1 As System.Threading.ThreadAbortException
            Throw
        Catch Ex2 As Exception
            Throw New ApplicationException("clsRalbetoDbVehicle.Fill: " & _
                "Error retrieving data from table ""Vehicle"": " & Ex2.Message, Ex2)
        End Try
    End Sub

End Class
