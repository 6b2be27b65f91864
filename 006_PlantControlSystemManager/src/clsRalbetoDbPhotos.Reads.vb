Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsRalbetoDbPhotos

#Region "Methods"

#Region "Sort Check"

#End Region

#Region "Select"

#Region "Select Data Table"

    ''' <summary>
    ''' Returns the record from the table "Photos" determined by the primary key.
    ''' </summary>
    ''' <returns>clsRalbetoDtPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataTable as the data container.</remarks>
    Friend Shared Function GetDataTable(ByVal intPhotoID As Integer) As clsRalbetoDtPhotos
        Try
            ' When no record has this PhotoID, an empty table is returned, not Nothing.
            Dim strSQL As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos] WHERE [PhotoID] = @PhotoID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    ' The timeout is 15 seconds. A slower query raises a timeout, which the
                    ' catch below wraps in an ApplicationException like any other database
                    ' error.
                    cmdCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, so the
                    ' parameter is sent as int.
                    cmdCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)
                        Dim dtTable As New clsRalbetoDtPhotos
                        ' Fill matches the typed table's columns to the select list by name.
                        dadAdapter.Fill(dtTable)
                        Return dtTable
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it keeps its own type instead of being
            ' wrapped like other errors.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is also copied
            ' into the new one.
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the record from the table "Photos" determined by the primary key.  Sorts on given field.
    ''' </summary>
    ''' <returns>clsRalbetoDtPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataTable as the data container.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intPhotoID As Integer) As clsRalbetoDtPhotos
        Try
            ' CheckOrderBy runs while the string is built. A rejected sort expression
            ' therefore throws before any connection opens, and the catch below wraps it like
            ' a database error.
            Dim strSQL As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos] WHERE [PhotoID] = @PhotoID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15
                    ' The WHERE clause is parameterized; only the ORDER BY text is
                    ' concatenated.
                    cmdCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)
                        Dim dtTable As New clsRalbetoDtPhotos
                        dadAdapter.Fill(dtTable)
                        Return dtTable
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Select Data Set"

    ''' <summary>
    ''' Returns all records from the table "Photos".
    ''' </summary>
    ''' <returns>clsRalbetoDsPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataSet as the data container.</remarks>
    Friend Shared Function GetDataSet() As clsRalbetoDsPhotos

        Try
            ' There is no WHERE clause, so every row of the table, including the [Image] data,
            ' is loaded into memory.
            Dim strSQL As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)

                        Dim dsDataSet As New clsRalbetoDsPhotos
                        ' The name "Photos" makes Fill load the typed DataSet's table of that
                        ' name. A different name would make Fill add a separate untyped table.
                        dadAdapter.Fill(dsDataSet, "Photos")
                        Return dsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns all records from the table "Photos".  Sorts on given field.
    ''' </summary>
    ''' <returns>clsRalbetoDsPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataSet as the data container.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsPhotos

        Try
            ' The sort expression is checked before the connection opens; a rejected one ends
            ' up wrapped by the catch below.
            Dim strSQL As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)

                        Dim dsDataSet As New clsRalbetoDsPhotos
                        ' As in GetDataSet, the table name must stay "Photos" to fill the
                        ' typed table.
                        dadAdapter.Fill(dsDataSet, "Photos")
                        Return dsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns records from the table "Photos" that meet the passed search arguments.
    ''' </summary>
    ''' <returns>clsRalbetoDsPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataSet as the data container.</remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPhotos

        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            ' Each parameter name doubles as the column name. "@VehicleID" with value 12
            ' becomes "[VehicleID] = @VehicleID".
            For Each spParameter In aspParams
                ' A name without a leading "@" is rejected before any SQL is built, because
                ' the same name must also serve as the placeholder in the statement.
                If Not spParameter.ParameterName.StartsWith("@") _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Trim strips "@" from both ends of the name to produce the column name.
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            ' Conditions are joined with AND, so a row must match every parameter. An empty
            ' parameter list adds no WHERE and returns all rows.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15
                    ' The caller's parameter objects join this command's collection. AddRange
                    ' rejects a SqlParameter that is already held by another command, so pass
                    ' new parameter objects on each call.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)

                        Dim dsDataSet As New clsRalbetoDsPhotos
                        dadAdapter.Fill(dsDataSet, "Photos")
                        Return dsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns records from the table "Photos" that meet the passed search arguments.  Sorts on the given field.
    ''' </summary>
    ''' <returns>clsRalbetoDsPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataSet as the data container.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPhotos

        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            ' The filter is built as in GetDataSet(ParamArray), with the same "@" rule and the
            ' same AND joining.
            strSQL = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            ' ORDER BY must follow the WHERE clause. A rejected sort expression throws here,
            ' before any connection opens.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15
                    ' The same rule as in GetDataSet applies: each call needs parameter
                    ' objects not held by another command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)

                        Dim dsDataSet As New clsRalbetoDsPhotos
                        dadAdapter.Fill(dsDataSet, "Photos")
                        Return dsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns records from the table "Photos" that meet the passed search arguments.  Uses LIKE for string fields.
    ''' </summary>
    ''' <returns>clsRalbetoDsPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataSet as the data container.</remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPhotos

        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            ' Equality and LIKE conditions can be mixed in one query, all joined with AND.
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Only values whose runtime type is String use LIKE. Nothing, DBNull, numbers
                ' and dates fall through to "=". The caller supplies any wildcards: "Ac%"
                ' matches values starting with "Ac", while a value without % or _ matches only
                ' the whole value.
                If TypeOf spParameter.Value Is String _
                Then lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName) _
                Else lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            ' With no parameters there is no WHERE, and every row is returned.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15
                    ' The same rule as in GetDataSet applies: each call needs parameter
                    ' objects not held by another command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)

                        Dim dsDataSet As New clsRalbetoDsPhotos
                        dadAdapter.Fill(dsDataSet, "Photos")
                        Return dsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns records from the table "Photos" that meet the passed search arguments.  Uses LIKE for string fields.
    ''' </summary>
    ''' <returns>clsRalbetoDsPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataSet as the data container.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPhotos

        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' String values use LIKE as in GetDataSetLike, and the caller supplies the
                ' wildcards.
                If TypeOf spParameter.Value Is String _
                Then lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName) _
                Else lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            ' The sort expression is appended after the WHERE clause and is checked before the
            ' connection opens.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15
                    ' Each call needs parameter objects not held by another command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)

                        Dim dsDataSet As New clsRalbetoDsPhotos
                        dadAdapter.Fill(dsDataSet, "Photos")
                        Return dsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try

    End Function

    'Single-record
    ''' <summary>
    ''' Returns the record from the table "Photos" determined by the primary key.
    ''' </summary>
    ''' <returns>clsRalbetoDsPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataSet as the data container.</remarks>
    Friend Shared Function GetDataSet(ByVal intPhotoID As Integer) As clsRalbetoDsPhotos

        Try
            ' When nothing matches, the "Photos" table in the returned DataSet is empty; the
            ' DataSet itself is never Nothing.
            Dim strSQL As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos] WHERE [PhotoID] = @PhotoID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)

                        Dim dsDataSet As New clsRalbetoDsPhotos
                        dadAdapter.Fill(dsDataSet, "Photos")
                        Return dsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the record from the table "Photos" determined by the primary key. Sorts on given field.
    ''' </summary>
    ''' <returns>clsRalbetoDsPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataSet as the data container.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intPhotoID As Integer) As clsRalbetoDsPhotos

        Try
            ' A rejected sort expression throws before the connection opens and is wrapped by
            ' the catch below.
            Dim strSQL As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos] WHERE [PhotoID] = @PhotoID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)

                        Dim dsDataSet As New clsRalbetoDsPhotos
                        dadAdapter.Fill(dsDataSet, "Photos")
                        Return dsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns the record from the table "Photos" determined by the primary key.
    ''' </summary>
    ''' <returns>clsRalbetoDsPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataSet as the data container.</remarks>
    Friend Shared Function GetRecord(ByVal intPhotoID As Integer) As clsRalbetoDsPhotos

        Try
            ' This runs the same query as GetDataSet(Integer) and returns a DataSet, not a
            ' single row.
            Dim strSQL As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos] WHERE [PhotoID] = @PhotoID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddWithValue("@PhotoID", intPhotoID)

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)

                        Dim dsDataSet As New clsRalbetoDsPhotos
                        dadAdapter.Fill(dsDataSet, "Photos")
                        Return dsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The error text names GetRecord, so failures from here can be told apart from the
            ' GetDataSet overloads.
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetRecord: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns records from the table "Photos" that meet the passed search arguments.
    ''' </summary>
    ''' <returns>clsRalbetoDsPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataSet as the data container.</remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPhotos

        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            ' The filter is built as in GetDataSet(ParamArray): names must start with "@", and
            ' an empty list returns every row.
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15
                    ' Each call needs parameter objects not held by another command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)

                        Dim dsDataSet As New clsRalbetoDsPhotos
                        dadAdapter.Fill(dsDataSet, "Photos")
                        Return dsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetRecord: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns records from the table "Photos" that meet the passed search arguments.  Uses LIKE for string fields.
    ''' </summary>
    ''' <returns>clsRalbetoDsPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method. The SQL operations occur within this procedure and
    ''' only use a DataSet as the data container.</remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPhotos

        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' String values use LIKE as in GetDataSetLike, and the caller supplies the
                ' wildcards.
                If TypeOf spParameter.Value Is String _
                Then lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName) _
                Else lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 15
                    ' Each call needs parameter objects not held by another command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using dadAdapter As New SqlDataAdapter(cmdCommand)

                        Dim dsDataSet As New clsRalbetoDsPhotos
                        dadAdapter.Fill(dsDataSet, "Photos")
                        Return dsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetRecord: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try

    End Function


#End Region

#Region "Select Data Row"

    ''' <summary>
    ''' Returns the first record from the table "Photos".
    ''' </summary>
    ''' <returns>clsRalbetoDrPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method using a passed connection.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrPhotos

        ' The result stays Nothing when the query returns no rows.
        Dim drDataRow As clsRalbetoDrPhotos = Nothing
        Try
            ' There is no WHERE and no ORDER BY, so the whole table, images included, is read
            ' to keep one row. Which row comes first is left to the server.
            Dim strSQL As String = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            ' The caller owns scConnection. Fill opens it if it is closed and then restores
            ' its previous state, and this method never disposes it.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)

                cmdCommand.CommandTimeout = 15

                Using dadAdapter As New SqlDataAdapter(cmdCommand)
                    Using dtTable As New clsRalbetoDtPhotos
                        dadAdapter.Fill(dtTable)
                        ' Only the first row is kept; any further rows are dropped along with
                        ' the table.
                        If dtTable.Rows.Count > 0 _
                        Then drDataRow = CType(dtTable.Rows(0), clsRalbetoDrPhotos)
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetDataRow: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return drDataRow
    End Function

    ''' <summary>
    ''' Returns the first record from the table "Photos" that meet the passed search arguments.
    ''' </summary>
    ''' <returns>clsRalbetoDrPhotos</returns>
    ''' <remarks>This procedure uses a DISCONNECTED design method using a passed connection.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrPhotos
        ' The result stays Nothing when no row matches.
        Dim drDataRow As clsRalbetoDrPhotos = Nothing
        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] FROM [Photos]"
            ' A name without a leading "@" throws; the text after the "@" becomes the column
            ' name.
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") _
                Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                lstWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            ' Conditions are joined with AND. An empty parameter list reads the whole table
            ' and keeps its first row.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            ' The caller owns scConnection. Fill opens it if it is closed and restores its
            ' previous state afterwards.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)

                cmdCommand.CommandTimeout = 15
                ' Each call needs parameter objects not held by another command.
                cmdCommand.Parameters.AddRange(aspParams)

                Using dadAdapter As New SqlDataAdapter(cmdCommand)
                    Using dtTable As New clsRalbetoDtPhotos
                        dadAdapter.Fill(dtTable)
                        ' There is no ORDER BY, so when several rows match, which one is kept
                        ' is left to the server.
                        If dtTable.Rows.Count > 0 _
                        Then drDataRow = CType(dtTable.Rows(0), clsRalbetoDrPhotos)
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbPhotos.GetDataRow: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
        Return drDataRow
    End Function


#End Region

#End Region

#End Region

End Class
