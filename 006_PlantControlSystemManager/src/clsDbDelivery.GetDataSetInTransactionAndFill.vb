Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDelivery


#Region "Functions: Get (based on row handle)"
    ''' <summary>
    ''' Get a populated data set for all records that match the search criteria
    ''' </summary>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="stTransaction">Existing SQL transaction, if any.</param>
    ''' <param name="aspParams">Array of parameter data to be added to command object.</param>
    ''' <returns>Data Set</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsDelivery
        ' Builds one condition per parameter and fills a new clsDsDelivery on the caller's
        ' connection. If that connection has a pending local transaction, it must be passed in
        ' stTransaction, or SqlCommand refuses to execute. The SqlParameter objects are added to
        ' this command's collection. ADO.NET throws when a parameter already belongs to another
        ' collection, so each call needs fresh instances. If the connection is closed, Fill opens
        ' it and closes it again; an open connection is left open.
        Try
            Dim strSQLCommand As String    ' SQL command string
            Dim strConditions As List(Of String)    ' List of AND conditions for the WHERE clause

            ' Create the List to hold the AND conditions
            strConditions = New List(Of String)()

            ' Set up the base SQL command
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            ' Insert a parameter condition for each element in aspParams array:
            For Each Param As SqlParameter In aspParams
                ' This check runs before any SQL is sent. The ApplicationException thrown here is
                ' caught by the general handler at the end of this method and wrapped a second
                ' time.
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' A String value is compared with LIKE, so % and _ in it act as wildcards. Any
                ' other type gets an equality test, and that includes a Nothing or DBNull value.
                ' Example: a value of "AB%" on @fldDeliveryTruckRegNo builds
                ' [fldDeliveryTruckRegNo] LIKE @fldDeliveryTruckRegNo, which matches every
                ' registration that starts with AB.
                If TypeOf (Param.Value) Is String Then
                    ' The column name is the parameter name with every '@' trimmed from both ends.
                    ' For example, @fldDeliveryNote gives [fldDeliveryNote]. The name must
                    ' therefore match a Delivery column exactly, or the server rejects the query
                    ' as an invalid column.
                    strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If
            Next Param

            ' Add Where clause if conditions exist
            If strConditions.Count > 0 Then
                ' The conditions are joined with AND, so a row must meet every filter. When no
                ' parameters are given, the ParamArray is empty, no WHERE is added and the whole
                ' table is returned.
                strSQLCommand += " WHERE " & _
                    Join(strConditions.ToArray(), " AND ")
            End If

            ' Define SQL Command object from constructed SQL statement
            Using scmCommand As New SqlCommand(strSQLCommand, scConnection, _
              stTransaction)
                ' Define timeout for command
                scmCommand.CommandTimeout = 30
                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Define a new adapter to fill data set
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Define a new instance of the data set
                    GetDataSetLike = New clsDsDelivery
                    ' Populate the Delivery table in the data set
                    sdaAdapter.Fill(GetDataSetLike, "Delivery")
                End Using
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is so the handler below does not wrap it;
            ' Throw keeps the original stack trace.
            Throw
        Catch exError As Exception
            ' Every other failure reaches the caller as an ApplicationException with the original
            ' as InnerException. This covers the '@' check, server errors, and a bad connection or
            ' transaction.
            Throw New ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Get a populated and sorted data set for all records that match the search criteria
    ''' </summary>
    ''' <param name="strOrderBy">Required sort order</param>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="stTransaction">Existing SQL transaction, if any.</param>
    ''' <param name="aspParams">Array of parameter data to be added to command object.</param>
    ''' <returns>Data Set</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDsDelivery
        ' The query is the same as in GetDataSetLike, with strOrderBy added after the WHERE clause
        ' exactly as given. It must be a valid ORDER BY list such as "[fldDeliveryDespatchDate]
        ' DESC".
        Try
            Dim strSQLCommand As String    ' SQL command string
            Dim strConditions As List(Of String)    ' List of AND conditions for the WHERE clause

            ' Create the List to hold the AND conditions
            strConditions = New List(Of String)()

            ' Set up the base SQL command
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            ' Insert a parameter condition for each element in aspParams array:
            For Each Param As SqlParameter In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' String values get LIKE and all other values get equality, as in GetDataSetLike;
                ' the sort does not change which rows match.
                If TypeOf (Param.Value) Is String Then
                    strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If
            Next Param

            ' Add Where clause if conditions exist
            If strConditions.Count > 0 Then
                strSQLCommand += " WHERE " & _
                    Join(strConditions.ToArray(), " AND ")
            End If

            ' Sort
            strSQLCommand += " ORDER BY " & OrderByTerm(strOrderBy)

            ' Define SQL Command object from constructed SQL statement
            Using scmCommand As New SqlCommand(strSQLCommand, scConnection, _
              stTransaction)
                ' Define timeout for command
                scmCommand.CommandTimeout = 30
                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Define a new adapter to fill data set
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Define a new instance of the data set
                    GetDataSetLikeSort = New clsDsDelivery
                    ' Populate the Delivery table in the data set
                    sdaAdapter.Fill(GetDataSetLikeSort, "Delivery")
                End Using
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Function



    ''' <summary>
    ''' Get a populated data set for specified fldDeliveryID.
    '''</summary>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="stTransaction">Existing SQL transaction, if any.</param>
    ''' <param name="lngfldDeliveryID">fldDeliveryID of record to retrieve</param>
    ''' <returns>Data Set</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal lngfldDeliveryID As Long) As clsDsDelivery
        ' Looks up one key. A key with no matching row gives an empty Delivery table, not an
        ' exception. The Long value goes to the server as a bigint parameter.
        Try
            ' SQL command string
            Dim strSQLCommand As String
            ' Define SQL statement
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], " & _
                            "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                            "FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID"
            ' Define SQL Command object from constructed SQL statement
            Using scmCommand As New SqlCommand(strSQLCommand, scConnection, _
              stTransaction)
                ' Define timeout for command
                scmCommand.CommandTimeout = 30
                ' Add Parameters
                scmCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                ' Define a new adapter to fill data set
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Define a new instance of the data set
                    GetDataSet = New clsDsDelivery
                    ' Populate the Delivery table in the data set
                    sdaAdapter.Fill(GetDataSet, "Delivery")
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Get a populated data set for a single record.
    '''</summary>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="stTransaction">Existing SQL transaction, if any.</param>
    ''' <param name="lngfldDeliveryID">fldDeliveryID of record to retrieve</param>
    ''' <returns>Data Set</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal lngfldDeliveryID As Long) As clsDsDelivery
        ' This is the same query and parameter as GetDataSet, so a missing key again yields an
        ' empty table rather than an error.
        Try
            ' SQL command string
            Dim strSQLCommand As String
            ' Define SQL statement
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], " & _
                            "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                            "FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID"
            ' Define SQL Command object from constructed SQL statement
            Using scmCommand As New SqlCommand(strSQLCommand, scConnection, _
              stTransaction)
                ' Define timeout for command
                scmCommand.CommandTimeout = 30
                ' Add Parameters
                scmCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                ' Define a new adapter to fill data set
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Define a new instance of the data set
                    GetRecord = New clsDsDelivery
                    ' Populate the Delivery table in the data set
                    sdaAdapter.Fill(GetRecord, "Delivery")
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.GetRecord: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Get a populated data set for all records that match the search criteria
    ''' </summary>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="stTransaction">Existing SQL transaction, if any.</param>
    ''' <param name="aspParams">Array of parameter data to be added to command object.</param>
    ''' <returns>Data Set</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsDelivery
        ' This overload builds exact-match filters only, joined with AND. The same rules apply as
        ' in GetDataSetLike: the caller's transaction must be passed, parameter instances must be
        ' fresh, and no parameters means every row is returned.
        Try
            Dim strSQLCommand As String    ' SQL command string
            Dim strConditions As List(Of String)    ' List of AND conditions for the WHERE clause

            ' Create the List to hold the AND conditions
            strConditions = New List(Of String)()

            ' Set up the base SQL command
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            ' Insert a parameter condition for each element in aspParams array:
            For Each Param As SqlParameter In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Every value uses equality here, strings included, so % and _ in a string are
                ' matched as literal characters.
                strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
            Next Param

            ' Add Where clause if conditions exist
            If strConditions.Count > 0 Then
                strSQLCommand += " WHERE " & _
                    Join(strConditions.ToArray(), " AND ")
            End If

            ' Define SQL Command object from constructed SQL statement
            Using scmCommand As New SqlCommand(strSQLCommand, scConnection, _
              stTransaction)
                ' Define timeout for command
                scmCommand.CommandTimeout = 30
                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Define a new adapter to fill data set
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Define a new instance of the data set
                    GetRecord = New clsDsDelivery
                    ' Populate the Delivery table in the data set
                    sdaAdapter.Fill(GetRecord, "Delivery")
                End Using
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.GetRecord: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Get a populated data set for all records that match the LIKE criteria
    ''' </summary>
    ''' <param name="scConnection">Connection to database</param>
    ''' <param name="stTransaction">Existing SQL transaction, if any.</param>
    ''' <param name="aspParams">Array of parameter data to be added to command object.</param>
    ''' <returns>Data Set</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsDelivery
        ' This builds the same LIKE-or-equality filter as GetDataSetLike. The caller must pass the
        ' pending transaction if there is one, and the parameter instances must not already be
        ' attached to another command.
        Try
            Dim strSQLCommand As String    ' SQL command string
            Dim strConditions As List(Of String)    ' List of AND conditions for the WHERE clause

            ' Create the List to hold the AND conditions
            strConditions = New List(Of String)()

            ' Set up the base SQL command
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"

            ' Insert a parameter condition for each element in aspParams array:
            For Each Param As SqlParameter In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Only String values get LIKE. A numeric or date filter, such as @fldCustomerID,
                ' stays an exact comparison.
                If TypeOf (Param.Value) Is String Then
                    strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If
            Next Param

            ' Add Where clause if conditions exist
            If strConditions.Count > 0 Then
                strSQLCommand += " WHERE " & _
                    Join(strConditions.ToArray(), " AND ")
            End If

            ' Define SQL Command object from constructed SQL statement
            Using scmCommand As New SqlCommand(strSQLCommand, scConnection, _
              stTransaction)
                ' Define timeout for command
                scmCommand.CommandTimeout = 30
                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Define a new adapter to fill data set
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Define a new instance of the data set
                    GetRecordLike = New clsDsDelivery
                    ' Populate the Delivery table in the data set
                    sdaAdapter.Fill(GetRecordLike, "Delivery")
                End Using
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.GetRecord: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Function

#End Region

#Region "Functions: Get Multiple Rows"
    ''' <summary>
    ''' Method to fill a data set with Delivery
    ''' </summary>
    ''' <param name="dsDataSet">Name of the data set to create</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Opens its own connection from PcsConnectionString, so the query runs outside any
        ' transaction the caller holds. Rows are added to the dataset's Delivery table, which is
        ' created if absent. Existing rows are kept; when the table has a primary key, rows with a
        ' matching key are refreshed instead of duplicated.
        Try
            ' SQL command string
            Dim strSQLCommand As String
            ' Define SQL statement
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], " & _
                            "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                            "FROM [Delivery]"
            ' Define SQL Connection and Command objects from constructed SQL statement
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Cn connection
                scnConnection.Open()
                ' The Using block on the connection closes it even when Open or Fill throws; the
                ' explicit Close below runs only on the normal path.
                Using scmCommand As New SqlCommand(strSQLCommand, scnConnection)
                    ' Define timeout for command
                    scmCommand.CommandTimeout = 30
                    ' Define a new adapter to fill data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Populate the data table in the data set
                        sdaAdapter.Fill(dsDataSet, "Delivery")
                    End Using
                End Using
                ' Close the Cn connection
                scnConnection.Close()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            ' This and the handler below behave as in the other methods. ThreadAbortException
            ' passes through unwrapped, and everything else is wrapped with the original as
            ' InnerException.
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Method to fill a data set with sorted Delivery
    ''' </summary>
    ''' <param name="dsDataSet">Name of theDataset to create</param>
    ''' <param name="strOrderBy">Required sort order</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String)
        ' Uses its own connection, like Fill. strOrderBy follows FROM [Delivery] exactly as given,
        ' so it must be a valid ORDER BY list; an empty string leaves the rows unsorted.
        Try
            ' SQL command string
            Dim strSQLCommand As String
            ' Define SQL statement
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], " & _
                            "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                            "FROM [Delivery] ORDER BY " & OrderByTerm(strOrderBy)
            ' Define SQL Connection and Command objects from constructed SQL statement
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Cn connection
                scnConnection.Open()
                ' The sorted rows are added to whatever the Delivery table already holds, so the
                ' table as a whole is only in this order if it was empty before the call.
                Using scmCommand As New SqlCommand(strSQLCommand, scnConnection)
                    ' Define timeout for command
                    scmCommand.CommandTimeout = 30
                    ' Define a new adapter to fill data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Populate the data table in the data set
                        sdaAdapter.Fill(dsDataSet, "Delivery")
                    End Using
                End Using
                ' Close the Cn connection
                scnConnection.Close()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Sub


    ''' <summary>
    ''' Method to fill a data set with candidate records.
    ''' </summary>
    ''' <param name="dsDataSet">Name of the data set to create</param>
    ''' <param name="aspParams">Array of parameter data to be added to command object.</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal ParamArray aspParams() As SqlParameter)
        ' Uses its own connection and exact-match filters only. When no parameters are given, no
        ' WHERE is added and the whole table is read into the data set.
        Try
            ' SQL command string
            Dim strSQLCommand As String
            ' List of AND conditions for the WHERE clause
            Dim strConditions As List(Of String)
            ' Define List object to hold conditions
            strConditions = New List(Of String)()
            ' Set up the base SQL command
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], " & _
                            "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                            "FROM [Delivery]"
            ' Insert a parameter condition for each element in aspParams array:
            For Each Param As SqlParameter In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' String values are compared with equality here, so wildcard characters in them
                ' are not expanded.
                strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
            Next Param

            ' Add Where clause if conditions exist
            If strConditions.Count > 0 Then
                strSQLCommand += " WHERE " & _
                    Join(strConditions.ToArray(), " AND ")
            End If

            ' Define SQL Connection and Command objects from constructed SQL statement
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Cn connection
                scnConnection.Open()
                ' The parameters join this command's collection, so the same SqlParameter objects
                ' cannot be passed to another call afterwards.
                Using scmCommand As New SqlCommand(strSQLCommand, scnConnection)
                    ' Define timeout for command
                    scmCommand.CommandTimeout = 30
                    ' Add candidate parameters
                    scmCommand.Parameters.AddRange(aspParams)
                    ' Define a new adapter to fill data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Populate the data table in the data set
                        sdaAdapter.Fill(dsDataSet, "Delivery")
                    End Using
                End Using
                ' Close the Cn connection
                scnConnection.Close()
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Method to fill a sorted data set with candidate records.
    ''' </summary>
    ''' <param name="dsDataSet">Name of the data set to create</param>
    ''' <param name="strOrderBy">Required sort order</param>
    ''' <param name="aspParams">Array of parameter data to be added to command object.</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal ParamArray aspParams() As SqlParameter)
        ' Uses exact-match filters with the sort added last, so ORDER BY always comes after any
        ' WHERE clause. strOrderBy must be valid ORDER BY text.
        Try
            ' SQL command string
            Dim strSQLCommand As String
            ' List of AND conditions for the WHERE clause
            Dim strConditions As List(Of String)
            ' Define List object to hold conditions
            strConditions = New List(Of String)()
            ' Set up the base SQL command
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], " & _
                            "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                            "FROM [Delivery]"
            ' Insert a parameter condition for each element in aspParams array:
            For Each Param As SqlParameter In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Every value is an equality test, even a string that contains % or _.
                strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
            Next Param

            ' Add Where clause if conditions exist
            If strConditions.Count > 0 Then
                strSQLCommand += " WHERE " & _
                    Join(strConditions.ToArray(), " AND ")
            End If
            ' Sort the data
            strSQLCommand += " ORDER BY " & OrderByTerm(strOrderBy)


            ' Define SQL Connection and Command objects from constructed SQL statement
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Cn connection
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQLCommand, scnConnection)
                    ' Define timeout for command
                    scmCommand.CommandTimeout = 30
                    ' Add candidate parameters
                    scmCommand.Parameters.AddRange(aspParams)
                    ' Define a new adapter to fill data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Populate the data table in the data set
                        sdaAdapter.Fill(dsDataSet, "Delivery")
                    End Using
                End Using
                ' Close the Cn connection
                scnConnection.Close()
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try

    End Sub
    ''' <summary>
    ''' Method to fill a data set with candidate records - WHERE LIKE.
    ''' </summary>
    ''' <param name="dsDataSet">Name of the data set to create</param>
    ''' <param name="aspParams">Array of parameter data to be added to command object.</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal ParamArray aspParams() As SqlParameter)
        ' Uses its own connection, with String values matched by LIKE and every other value by
        ' equality. A row must meet all the filters.
        Try
            ' SQL command string
            Dim strSQLCommand As String
            ' List of AND conditions for the WHERE clause
            Dim strConditions As List(Of String)
            ' Define List object to hold conditions
            strConditions = New List(Of String)()
            ' Set up the base SQL command
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], " & _
                            "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                            "FROM [Delivery]"
            ' Insert a parameter condition for each element in aspParams array:
            For Each Param As SqlParameter In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' A string with no % or _ still goes through LIKE, so it matches exactly what
                ' equality would, subject to the column's collation.
                If TypeOf (Param.Value) Is String Then
                    strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If

            Next Param

            ' Add Where clause if conditions exist
            If strConditions.Count > 0 Then
                strSQLCommand += " WHERE " & _
                    Join(strConditions.ToArray(), " AND ")
            End If

            ' Define SQL Connection and Command objects from constructed SQL statement
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Cn connection
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQLCommand, scnConnection)
                    ' Define timeout for command
                    scmCommand.CommandTimeout = 30
                    ' Add candidate parameters
                    scmCommand.Parameters.AddRange(aspParams)
                    ' Define a new adapter to fill data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Populate the data table in the data set
                        sdaAdapter.Fill(dsDataSet, "Delivery")
                    End Using
                End Using
                ' Close the Cn connection
                scnConnection.Close()
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Method to fill a sorted data set with candidate records - WHERE LIKE.
    ''' </summary>
    ''' <param name="dsDataSet">Name of the data set to create</param>
    ''' <param name="strOrderBy">Required sort order</param>
    ''' <param name="aspParams">Array of parameter data to be added to command object.</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal ParamArray aspParams() As SqlParameter)
        ' This combines the LIKE-or-equality filter with a caller-supplied sort. strOrderBy is
        ' added after the WHERE clause as given, so it must be valid ORDER BY text.
        Try
            ' SQL command string
            Dim strSQLCommand As String
            ' List of AND conditions for the WHERE clause
            Dim strConditions As List(Of String)
            ' Define List object to hold conditions
            strConditions = New List(Of String)()
            ' Set up the base SQL command
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], " & _
                            "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                            "FROM [Delivery]"
            ' Insert a parameter condition for each element in aspParams array:
            For Each Param As SqlParameter In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Non-string values, including Nothing, get an equality test rather than LIKE.
                If TypeOf (Param.Value) Is String Then
                    strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    strConditions.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If

            Next Param

            ' Add Where clause if conditions exist
            If strConditions.Count > 0 Then
                strSQLCommand += " WHERE " & _
                    Join(strConditions.ToArray(), " AND ")
            End If

            ' Sort the data
            strSQLCommand += " ORDER BY " & OrderByTerm(strOrderBy)

            ' Define SQL Connection and Command objects from constructed SQL statement
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Cn connection
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQLCommand, scnConnection)
                    ' Define timeout for command
                    scmCommand.CommandTimeout = 30
                    ' Add candidate parameters
                    scmCommand.Parameters.AddRange(aspParams)
                    ' Define a new adapter to fill data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Populate the data table in the data set
                        sdaAdapter.Fill(dsDataSet, "Delivery")
                    End Using
                End Using
                ' Close the Cn connection
                scnConnection.Close()
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Sub


    ''' <summary>
    ''' Method to fill a Delivery data set with specified fldDeliveryID
    ''' </summary>
    ''' <param name="dsDataSet">Name of the data set to fill</param>
    ''' <param name="lngfldDeliveryID">Key value of record to retrieve</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal lngfldDeliveryID As Long)
        ' Uses its own connection to read one key. A missing key adds no rows and raises no error.
        ' Any rows already in the data set's Delivery table are kept.
        Try
            ' SQL command string
            Dim strSQLCommand As String
            ' Define SQL statement
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], " & _
                                "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                                "FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID"
            ' Define SQL Connection and Command objects from constructed SQL statement
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Cn connection
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQLCommand, scnConnection)
                    ' Define timeout for command
                    scmCommand.CommandTimeout = 30
                    ' Add Parameters
                    scmCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                    ' Define a new adapter to fill data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Populate the data table in the data set
                        sdaAdapter.Fill(dsDataSet, "Delivery")
                    End Using
                End Using
                ' Close the Cn connection
                scnConnection.Close()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Method to fill a sorted Delivery data set with specified fldDeliveryID
    ''' </summary>
    ''' <param name="dsDataSet">Name of the data set to create</param>
    ''' <param name="strOrderBy">Required sort order</param>
    ''' <param name="lngfldDeliveryID">Key value of record to retrieve</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal lngfldDeliveryID As Long)
        ' The sort is applied after the key filter. It only changes the order of rows that share
        ' the same fldDeliveryID.
        Try
            ' SQL command string
            Dim strSQLCommand As String
            ' Define SQL statement
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], " & _
                                "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                                "FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID" & " ORDER BY " & OrderByTerm(strOrderBy)
            ' Define SQL Connection and Command objects from constructed SQL statement
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Cn connection
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQLCommand, scnConnection)
                    ' Define timeout for command
                    scmCommand.CommandTimeout = 30
                    ' Add Parameters
                    scmCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                    ' Define a new adapter to fill data set
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Populate the data table in the data set
                        sdaAdapter.Fill(dsDataSet, "Delivery")
                    End Using
                End Using
                ' Close the Cn connection
                scnConnection.Close()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Method to fill a Delivery data set for all records.
    ''' </summary>
    ''' <param name="dsDataSet">Name of the data set to create</param>
    ''' <param name="scConnection">SQLConnection to database.</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection)
        ' The connection is the caller's, and no transaction is passed, so this fails if the
        ' connection has a pending local transaction. A closed connection is opened and closed
        ' again by Fill; an open one is left open.
        Try
            ' SQL command string
            Dim strSQLCommand As String
            ' Define SQL statement
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], " & _
                            "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                            "FROM [Delivery]"
            ' Define SQL Command object from constructed SQL statement
            Using scmCommand As New SqlCommand(strSQLCommand, scConnection)
                ' Define timeout for command
                scmCommand.CommandTimeout = 30
                ' Define a new adapter to fill data set
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Populate the data table in the data set
                    sdaAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            ' Rethrown without wrapping so an abort still reaches the caller as a
            ' ThreadAbortException.
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Method to fill a sorted Delivery data set for all records.
    ''' </summary>
    ''' <param name="dsDataSet">Name of the data set to create</param>
    ''' <param name="strOrderBy">Required sort order</param>
    ''' <param name="scConnection">SQLConnection to database.</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection)
        ' Reads all rows on the caller's connection, sorted by strOrderBy as given. The same rule
        ' applies: it fails if a local transaction is pending on that connection.
        Try
            ' SQL command string
            Dim strSQLCommand As String
            ' Define SQL statement
            strSQLCommand = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], " & _
                            "[fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] " & _
                            "FROM [Delivery]" & " ORDER BY " & OrderByTerm(strOrderBy)
            ' Define SQL Command object from constructed SQL statement
            Using scmCommand As New SqlCommand(strSQLCommand, scConnection)
                ' Define timeout for command
                scmCommand.CommandTimeout = 30
                ' Define a new adapter to fill data set
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Populate the data table in the data set
                    sdaAdapter.Fill(dsDataSet, "Delivery")
                End Using
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbDelivery.Fill: Error retrieving data from table " & _
                                           """Delivery"": " & exError.Message, exError)
        End Try
    End Sub


#End Region


End Class
