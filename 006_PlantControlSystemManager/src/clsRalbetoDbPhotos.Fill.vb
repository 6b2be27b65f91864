' Loads rows of the Photos table into the DataSet table named "Photos" through shared Fill,
' FillSort, FillLike and FillLikeSort subs. Each sub builds a SELECT of the same ten columns. It
' may add a WHERE clause built from SqlParameter names and an ORDER BY taken from OrderByTerm,
' then runs the query through a SqlDataAdapter. The first group opens its own connection from
' Connection.RalbetoConnectionString, the second runs on a connection the caller passes in, and
' the third also runs inside the caller's transaction. No state is kept between calls, and the
' caller owns the DataSet and any connection or transaction it passes.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPhotos
#Region "Fill"
#Region "By partial primary key"
#End Region

#Region "By where clause"
    ''' <summary>
    ''' Opens its own connection, matches each given parameter by equality and sorts by strOrderBy.
    ''' Each parameter name must start with '@' and, without the '@', be a Photos column name,
    ''' because the one name serves as both column and placeholder. An empty ParamArray returns the
    ''' whole table sorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                          ByVal strOrderBy As String, _
                          ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Holds one condition per parameter, in the order the parameters were given; they are
            ' AND-ed together below.
            Dim lstrFields As New List(Of String)
            Dim parm As SqlParameter
            ' The same column list is repeated in every sub of this class, so adding or renaming a
            ' column means editing each copy.
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]"
            For Each parm In aspParams
                ' This exception is raised inside the Try, so the general Catch below wraps it.
                ' The caller then sees the "clsRalbetoDbPhotos.Fill:" prefix, followed by this
                ' text.
                If (parm.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parm.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so a parameter "@VehicleID" gives
                ' the condition "[VehicleID] = @VehicleID".
                lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] = " & parm.ParameterName)
            Next
            ' With @VehicleID and @EmployeeID this appends " WHERE [VehicleID] = @VehicleID AND
            ' [EmployeeID] = @EmployeeID". With no parameters, no WHERE is added and every row is
            ' read.
            If (lstrFields.Count > 0) Then strSql &= " WHERE " & Join(lstrFields.ToArray, " AND ")
            ' strOrderBy is pasted into the SQL text as-is and must be a valid ORDER BY list such
            ' as "[TimeStamp] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' The Using block disposes the connection even if Open, the query or Fill throws, so a
            ' failed call leaves no open connection behind.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' CommandTimeout is in seconds. A query running longer than 15 seconds raises
                    ' a SqlException, which the Catch below wraps.
                    scCommand.CommandTimeout = 15
                    ' The caller's own SqlParameter objects are attached here. A parameter that
                    ' already belongs to another command's collection makes AddRange throw, so
                    ' create new parameter objects for each call.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Fill creates the "Photos" table in the DataSet if it is absent and adds
                        ' the result rows to it. Filling the same DataSet twice adds the rows
                        ' again unless that table has a primary key.
                        sdaAdapter.Fill(dsDataSet, "Photos")
                    End Using
                End Using
                ' Close returns the connection to the pool here on the normal path. On an
                ' exception this line is skipped and End Using closes it instead.
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            ' This clause sits before the general Exception clause so that a thread abort passes
            ' through unwrapped. A wrapped abort would lose its type for callers.
            Throw
        Catch exError As Exception
            ' Every overload wraps other errors with the same "clsRalbetoDbPhotos.Fill" prefix and the
            ' original message. The inner exception keeps the original type and stack trace.
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Opens its own connection and filters without sorting. A parameter whose value is a String is
    ''' compared with LIKE, so the caller puts any wildcards into the value itself, and every other
    ''' parameter is compared with "=".
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                          ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstrFields As New List(Of String)
            Dim parm As SqlParameter
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]"
            For Each parm In aspParams
                If (parm.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parm.ParameterName)
                End If
                ' The choice depends on the value's runtime type. Nothing or DBNull.Value is not a
                ' String, so such a parameter gets "=", and an SQL comparison with NULL matches no
                ' rows.
                If (TypeOf (parm.Value) Is String) Then
                    ' For example, @CompanyName with the value "North%" gives "[CompanyName] LIKE
                    ' @CompanyName", which matches every company name that begins with North.
                    lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parm.ParameterName)
                Else
                    lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] = " & parm.ParameterName)
                End If
            Next
            ' Mixed parameters @VehicleID = 7 and @Source = "Gate%" give " WHERE [VehicleID] =
            ' @VehicleID AND [Source] LIKE @Source".
            If (lstrFields.Count > 0) Then strSql &= " WHERE " & Join(lstrFields.ToArray, " AND ")
            ' The connection handling matches FillSort above: the sub opens the connection itself,
            ' applies the same 15-second timeout, and closes the connection whether Fill succeeds
            ' or throws.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "Photos")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Combines FillLike's LIKE-or-equals filter with FillSort's ordering, on a connection the sub
    ''' opens itself.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                          ByVal strOrderBy As String, _
                          ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstrFields As New List(Of String)
            Dim parm As SqlParameter
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]"
            For Each parm In aspParams
                If (parm.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parm.ParameterName)
                End If
                ' As in FillLike, only String values get LIKE. Other types get "=".
                If (TypeOf (parm.Value) Is String) Then
                    lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parm.ParameterName)
                Else
                    lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] = " & parm.ParameterName)
                End If
            Next
            If (lstrFields.Count > 0) Then strSql &= " WHERE " & Join(lstrFields.ToArray, " AND ")
            ' ORDER BY is appended only after the loop has finished the WHERE clause, because SQL
            ' requires ORDER BY to follow WHERE.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Rows arrive in the order set by strOrderBy. Fill appends them to the
                        ' "Photos" table in that order.
                        sdaAdapter.Fill(dsDataSet, "Photos")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub
#End Region

#Region "By full primary key"
    ''' <summary>
    ''' Reads the rows whose PhotoID equals intPhotoID, on a connection opened here. If no row
    ''' matches, no rows are added and no error is raised.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                      ByVal intPhotoID As Integer)
        Try
            ' The PhotoID is passed as a parameter and not pasted into the SQL text, so the
            ' statement text is the same for every id.
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]" _
                          & " WHERE [PhotoID] = @PhotoID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue takes its SQL type from the Integer argument, so @PhotoID is
                    ' sent as an int.
                    scCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "Photos")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup by PhotoID as Fill above, with strOrderBy added. The sort only matters when more
    ''' than one row shares the given PhotoID.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                      ByVal strOrderBy As String, _
                      ByVal intPhotoID As Integer)
        Try
            ' The ORDER BY is built into the statement in one expression here, since this query
            ' has no parameter loop to wait for.
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]" _
                          & " WHERE [PhotoID] = @PhotoID" _
                          & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "Photos")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub
#End Region
#End Region

#Region "Fill with given connection"
#Region "By partial primary key"
#End Region

#Region "By where clause"
    ''' <summary>
    ''' Reads the whole Photos table on the caller's connection and disposes only the command and
    ''' adapter, never the connection. Fill opens a closed connection and closes it again
    ''' afterwards; a connection that was already open is left open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                        ByVal scConnection As SqlConnection)
        Try
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]"
            ' No transaction is set on this command. If the caller's connection has a pending
            ' local transaction, SqlCommand refuses to run, so use the transaction subs further
            ' down in that case.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The result is the full table, every column included, added to the DataSet's
                    ' "Photos" table.
                    sdaAdapter.Fill(dsDataSet, "Photos")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Whole table on the caller's connection, sorted by strOrderBy. It follows the same connection
    ''' rules as Fill above.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                      ByVal strOrderBy As String, _
                      ByVal scConnection As SqlConnection)
        Try
            ' With no WHERE clause, ORDER BY follows FROM directly.
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]" _
                          & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Photos")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter on the caller's connection. Each parameter name minus '@' must name a
    ''' column, and the conditions are joined with AND.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                        ByVal scConnection As SqlConnection, _
                        ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstrFields As New List(Of String)
            Dim parm As SqlParameter
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]"
            For Each parm In aspParams
                ' A name such as "VehicleID" without '@' is rejected before any SQL is sent. The
                ' message reaches the caller wrapped by the Catch below.
                If (parm.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parm.ParameterName)
                End If
                lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] = " & parm.ParameterName)
            Next
            ' A single parameter @ReturnID gives " WHERE [ReturnID] = @ReturnID". A ParamArray
            ' passed as Nothing makes the For Each throw, and that error is wrapped like any
            ' other.
            If (lstrFields.Count > 0) Then strSql &= " WHERE " & Join(lstrFields.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' These parameters become owned by this command's collection, so do not pass the
                ' same SqlParameter objects to a second call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Photos")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus ordering on the caller's connection. The WHERE clause is finished
    ''' before ORDER BY is appended.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                          ByVal strOrderBy As String, _
                          ByVal scConnection As SqlConnection, _
                          ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstrFields As New List(Of String)
            Dim parm As SqlParameter
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]"
            For Each parm In aspParams
                If (parm.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parm.ParameterName)
                End If
                lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] = " & parm.ParameterName)
            Next
            If (lstrFields.Count > 0) Then strSql &= " WHERE " & Join(lstrFields.ToArray, " AND ")
            ' The sort is added even when no parameters were given. The query then returns the
            ' whole table in strOrderBy order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Photos")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE for String values and "=" for all others, on the caller's connection, with no sorting.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                          ByVal scConnection As SqlConnection, _
                          ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstrFields As New List(Of String)
            Dim parm As SqlParameter
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]"
            For Each parm In aspParams
                If (parm.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parm.ParameterName)
                End If
                ' The operator depends on the value's type at the moment of the call. A numeric
                ' value sent as the string "7" would therefore use LIKE, not "=".
                If (TypeOf (parm.Value) Is String) Then
                    lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parm.ParameterName)
                Else
                    lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] = " & parm.ParameterName)
                End If
            Next
            ' With no parameters, the statement stays a plain SELECT of the whole table.
            If (lstrFields.Count > 0) Then strSql &= " WHERE " & Join(lstrFields.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Photos")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-or-equals filter with ordering, on the caller's connection. It combines the rules of
    ''' FillLike and FillSort in that order: WHERE first, then ORDER BY.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                          ByVal strOrderBy As String, _
                          ByVal scConnection As SqlConnection, _
                          ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstrFields As New List(Of String)
            Dim parm As SqlParameter
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]"
            For Each parm In aspParams
                If (parm.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parm.ParameterName)
                End If
                If (TypeOf (parm.Value) Is String) Then
                    lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parm.ParameterName)
                Else
                    lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] = " & parm.ParameterName)
                End If
            Next
            If (lstrFields.Count > 0) Then strSql &= " WHERE " & Join(lstrFields.ToArray, " AND ")
            ' Appended after the loop so that the clause order stays SELECT, FROM, WHERE, ORDER
            ' BY.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Photos")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub
#End Region

#Region "By full primary key"
    ''' <summary>
    ''' Lookup by PhotoID on the caller's connection. Fill handles opening and closing as described
    ''' for the whole-table Fill above.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                      ByVal scConnection As SqlConnection, _
                      ByVal intPhotoID As Integer)
        Try
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]" _
                          & " WHERE [PhotoID] = @PhotoID"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The id is sent as an int parameter, just as in the sub that opens its own
                ' connection.
                scCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Photos")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Lookup by PhotoID with ordering on the caller's connection. The ORDER BY is built into the
    ''' statement text before the command is created.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                      ByVal strOrderBy As String, _
                      ByVal scConnection As SqlConnection, _
                      ByVal intPhotoID As Integer)
        Try
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]" _
                          & " WHERE [PhotoID] = @PhotoID" _
                          & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Photos")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub
#End Region
#End Region

#Region "Fill with given connection and transaction"
#Region "By partial primary key"
#End Region

#Region "By where clause"
    ''' <summary>
    ''' Reads the whole table as part of the caller's transaction. The connection must be open and
    ''' must be the one the transaction was started on; an open connection is left open by Fill.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                        ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction)
        Try
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]"
            ' The three-argument constructor sets the command's Transaction, so the read sees
            ' changes made earlier in the same transaction before they are committed.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' If the transaction has already been committed or rolled back, the command
                    ' fails here, and the error is wrapped below.
                    sdaAdapter.Fill(dsDataSet, "Photos")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Whole table, sorted by strOrderBy, inside the caller's transaction. It uses the same
    ''' connection and transaction rules as Fill above.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                      ByVal strOrderBy As String, _
                      ByVal scConnection As SqlConnection, _
                      ByVal stTransaction As SqlTransaction)
        Try
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]" _
                          & " ORDER BY " & OrderByTerm(strOrderBy)
            ' Without the transaction argument, a connection with a pending local transaction
            ' would refuse to run this command.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Photos")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter inside the caller's transaction. The parameter rules are the same as in the
    ''' connection-only Fill: a leading '@', and a name that matches a column.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                      ByVal scConnection As SqlConnection, _
                      ByVal stTransaction As SqlTransaction, _
                      ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstrFields As New List(Of String)
            Dim parm As SqlParameter
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]"
            For Each parm In aspParams
                If (parm.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parm.ParameterName)
                End If
                lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] = " & parm.ParameterName)
            Next
            ' For example, @DeliveryEventID gives " WHERE [DeliveryEventID] = @DeliveryEventID"
            ' and is bound to the caller's value below.
            If (lstrFields.Count > 0) Then strSql &= " WHERE " & Join(lstrFields.ToArray, " AND ")
            ' The command runs in the given transaction, so the filter applies to data as that
            ' transaction currently sees it.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Photos")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus ordering inside the caller's transaction. This is the most complete
    ''' variant of the equality subs.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                          ByVal strOrderBy As String, _
                          ByVal scConnection As SqlConnection, _
                          ByVal stTransaction As SqlTransaction, _
                          ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim lstrFields As New List(Of String)
            Dim parm As SqlParameter
            Dim strSql As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName]" _
                          & " FROM [Photos]"
            For Each parm In aspParams
                If (parm.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parm.ParameterName)
                End If
                lstrFields.Add("[" & parm.ParameterName.Trim(New Char() {"@"c}) & "] = " & parm.ParameterName)
            Next
            If (lstrFields.Count > 0) Then strSql &= " WHERE " & Join(lstrFields.ToArray, " AND ")
            ' The sort comes after the finished WHERE clause, or directly after FROM when no
            ' parameters were passed.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The parameters join this command's collection, so pass new SqlParameter objects
                ' to each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Photos")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Errors here, including a failed transaction or the '@' check above, reach the caller
            ' as an ApplicationException that keeps the original error as its inner exception.
            Throw New ApplicationException("clsRalbetoDbPhotos.Fill: Error retrieving data from table ""Photos"": " & exError.Message, exError)
        End Try
    End Sub
#End Region

#Region "By full primary key"
#End Region
#End Region

End Class
