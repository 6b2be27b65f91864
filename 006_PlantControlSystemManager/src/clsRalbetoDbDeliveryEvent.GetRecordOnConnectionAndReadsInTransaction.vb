' Reads rows of the DeliveryEvent table into typed ADO.NET containers: a typed DataSet (GetRecord,
' GetRecordLike), a single typed row (GetDataRow overloads, GetDataRowLike) or a typed table (the
' GetDataTable family). Each method builds its SELECT from the same fixed column list. It then
' adds a WHERE clause, which is either derived from the names of the SqlParameter objects the
' caller passes or fixed to the key, and for the Sort variants an ORDER BY from OrderByTerm. A
' SqlDataAdapter then fills the result with a 15-second command timeout. The Like variants compare
' string-valued parameters with LIKE instead of =. All methods except GetRecord and GetRecordLike
' run inside the caller's transaction, so the caller owns and supplies both the connection and the
' transaction. Failures other than thread aborts come back as an ApplicationException that carries
' a method label and the original exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend Class clsRalbetoDbDeliveryEvent

#Region "DataAdapter"
    ''' <summary>
    ''' Returns a new typed DataSet holding the DeliveryEvent rows that match every passed parameter
    ''' by equality; with no parameters it returns the whole table. No transaction is attached to
    ''' the command, so the connection must not be in a pending local transaction, because SqlClient
    ''' refuses to run a command without a transaction on such a connection, and that failure would
    ''' come back wrapped by the catch below.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDeliveryEvent
        Try

            Dim strSelect As String
            ' The same column list is repeated in every query of this file, so adding, renaming or
            ' removing a column has to be done in each copy.
            strSelect = "SELECT [DeliveryEventID], " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryAcceptPerson], " & _
                "[DeliveryAcceptSignature], " & _
                "[PaymentType], " & _
                "[PaymentAmount], " & _
                "[DeliveryAcceptTimestamp], " & _
                "[DeliverEmployeeID], " & _
                "[DeliveredCartonCount], " & _
                "[DeliveredHookCount], " & _
                "[HooksUsed], " & _
                "[HooksReturned], " & _
                "[GpsLongitude], " & _
                "[GpsLatitude], " & _
                "[DeviceID] " & _
                "FROM [DeliveryEvent]"
            ' Each parameter name serves as both the column name and the placeholder: "@OrderID"
            ' yields "[OrderID] = @OrderID", and two parameters @OrderID and @DeviceID give "WHERE
            ' [OrderID] = @OrderID AND [DeviceID] = @DeviceID".
            Dim astrWheres As New Collections.Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Without the leading @ the generated placeholder would not be a SQL parameter
                ' reference, so such names are refused before any SQL is sent. The exception is
                ' raised inside the Try and is therefore wrapped again by the catch below.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes @ from both ends of the name, not only the front. The resulting
                ' column name is not checked against the select list, so a name that is not a
                ' DeliveryEvent column surfaces as a SQL error during the fill.
                astrWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter array leaves the statement without WHERE, so every row in the
            ' table is read.
            If astrWheres.Count > 0 Then strSelect &= " WHERE " & Join(astrWheres.ToArray, " AND ")


            Using scSelect As New SqlCommand(strSelect, scConnection)
                ' CommandTimeout is measured in seconds; a query running longer than 15 seconds
                ' fails and is reported through the catch below.
                scSelect.CommandTimeout = 15
                ' The same parameter objects whose names were written into the WHERE text are
                ' attached here, so each placeholder gets its value. A DBNull value compared with
                ' = matches no rows under SQL Server's default NULL comparison rules.
                scSelect.Parameters.AddRange(aspParams)

                ' Fill opens the connection if it is closed and returns it to closed afterwards,
                ' so this method accepts either an open or a closed connection.
                Using sdaAdapter As New SqlDataAdapter(scSelect)

                    Dim dsOut As New clsRalbetoDsDeliveryEvent
                    ' Rows are loaded into the dataset table named DeliveryEvent, and Fill maps
                    ' result columns onto that table's columns by name.
                    sdaAdapter.Fill(dsOut, "DeliveryEvent")
                    Return dsOut

                End Using
            End Using

        Catch exDB As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped so that they are not reported as data errors.
            Throw
        Catch exc As Exception
            ' Any other failure, including the missing-@ check above, becomes an
            ' ApplicationException whose message starts with the method label and whose
            ' InnerException keeps the original cause, such as a SqlException.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetRecord: Error retrieving data from table ""DeliveryEvent"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Has the same query shape and connection handling as GetRecord, but string-valued parameters
    ''' are compared with LIKE, so the caller controls matching by placing wildcards in the value
    ''' itself.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDeliveryEvent
        Try

            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryAcceptPerson], " & _
                "[DeliveryAcceptSignature], " & _
                "[PaymentType], " & _
                "[PaymentAmount], " & _
                "[DeliveryAcceptTimestamp], " & _
                "[DeliverEmployeeID], " & _
                "[DeliveredCartonCount], " & _
                "[DeliveredHookCount], " & _
                "[HooksUsed], " & _
                "[HooksReturned], " & _
                "[GpsLongitude], " & _
                "[GpsLatitude], " & _
                "[DeviceID] " & _
                "FROM [DeliveryEvent]"
            Dim astrWheres As New Collections.Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on SqlDbType, so a
                ' string-typed parameter whose Value is Nothing or DBNull is compared with =.
                ' Example: @DeliveryAcceptPerson with value "Sm%" gives "[DeliveryAcceptPerson]
                ' LIKE @DeliveryAcceptPerson", which matches names starting with Sm, while
                ' @OrderID with value 42 stays "[OrderID] = @OrderID".
                If TypeOf spParam.Value Is String Then
                    astrWheres.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    astrWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            ' Mixed clauses are joined with AND, so every string pattern and every equality must
            ' hold at once for a row to be returned.
            If astrWheres.Count > 0 Then strSelect &= " WHERE " & Join(astrWheres.ToArray, " AND ")


            Using scSelect As New SqlCommand(strSelect, scConnection)
                scSelect.CommandTimeout = 15
                ' The parameter objects are attached unchanged; the LIKE or = decision affects
                ' only the SQL text, not the values sent to the server.
                scSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scSelect)

                    Dim dsOut As New clsRalbetoDsDeliveryEvent
                    sdaAdapter.Fill(dsOut, "DeliveryEvent")
                    Return dsOut

                End Using
            End Using

        Catch exDB As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetRecord: Error retrieving data from table ""DeliveryEvent"": " & exc.Message, exc)
        End Try
    End Function
#End Region

#Region "DataRow"
#Region "Single DataRow"
    ''' <summary>
    ''' Reads the whole DeliveryEvent table inside the caller's transaction and returns only its
    ''' first row, or Nothing when the table is empty. There is no ORDER BY, so SQL Server decides
    ''' which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent
        Dim drOutput As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent = Nothing
        Try

            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryAcceptPerson], " & _
                "[DeliveryAcceptSignature], " & _
                "[PaymentType], " & _
                "[PaymentAmount], " & _
                "[DeliveryAcceptTimestamp], " & _
                "[DeliverEmployeeID], " & _
                "[DeliveredCartonCount], " & _
                "[DeliveredHookCount], " & _
                "[HooksUsed], " & _
                "[HooksReturned], " & _
                "[GpsLongitude], " & _
                "[GpsLatitude], " & _
                "[DeviceID] " & _
                "FROM [DeliveryEvent]"
            ' Passing the transaction enlists the read in it, so rows written earlier in the same
            ' uncommitted transaction are visible here. The connection must be the one that owns
            ' stTransaction.
            Using scSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scSelect.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scSelect)

                    ' The typed table serves only as a holder for the fill; the first row is kept
                    ' in drOutput and returned after this block ends.
                    Using dtOutput As New clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
                        sdaAdapter.Fill(dtOutput)
                        ' When zero rows come back, drOutput stays Nothing, so callers must test
                        ' for Nothing rather than expect an exception.
                        If dtOutput.Rows.Count > 0 Then
                            drOutput = dtOutput.Rows(0)
                        End If
                    End Using

                End Using
            End Using

        Catch exDB As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataRow: Error retrieving data from table ""DeliveryEvent"": " & exc.Message, exc)
        End Try

        Return drOutput
    End Function

    ''' <summary>
    ''' Returns the first row that matches every parameter by equality, or Nothing. When several
    ''' rows match, only one is returned and the others are discarded, with no ordering to determine
    ''' which.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent
        Dim drOutput As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent = Nothing
        Try

            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryAcceptPerson], " & _
                "[DeliveryAcceptSignature], " & _
                "[PaymentType], " & _
                "[PaymentAmount], " & _
                "[DeliveryAcceptTimestamp], " & _
                "[DeliverEmployeeID], " & _
                "[DeliveredCartonCount], " & _
                "[DeliveredHookCount], " & _
                "[HooksUsed], " & _
                "[HooksReturned], " & _
                "[GpsLongitude], " & _
                "[GpsLatitude], " & _
                "[DeviceID] " & _
                "FROM [DeliveryEvent]"
            Dim astrWheres As New Collections.Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If astrWheres.Count > 0 Then strSelect &= " WHERE " & Join(astrWheres.ToArray, " AND ")


            Using scSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scSelect.CommandTimeout = 15
                ' Without parameters this overload behaves like the parameterless GetDataRow,
                ' because no WHERE is added.
                scSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scSelect)

                    Using dtOutput As New clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
                        sdaAdapter.Fill(dtOutput)
                        If dtOutput.Rows.Count > 0 Then
                            drOutput = dtOutput.Rows(0)
                        End If
                    End Using

                End Using
            End Using

        Catch exDB As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataRow: Error retrieving data from table ""DeliveryEvent"": " & exc.Message, exc)
        End Try

        Return drOutput
    End Function

    ''' <summary>
    ''' Combines the LIKE rule of GetRecordLike with the single-row result of GetDataRow. A pattern
    ''' such as "%North%" on a string column can match many rows, of which only the first one
    ''' returned by the server is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent
        Dim drOutput As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent = Nothing
        Try

            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryAcceptPerson], " & _
                "[DeliveryAcceptSignature], " & _
                "[PaymentType], " & _
                "[PaymentAmount], " & _
                "[DeliveryAcceptTimestamp], " & _
                "[DeliverEmployeeID], " & _
                "[DeliveredCartonCount], " & _
                "[DeliveredHookCount], " & _
                "[HooksUsed], " & _
                "[HooksReturned], " & _
                "[GpsLongitude], " & _
                "[GpsLatitude], " & _
                "[DeviceID] " & _
                "FROM [DeliveryEvent]"
            Dim astrWheres As New Collections.Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only values whose runtime type is String become LIKE tests; a Char, Guid, date
                ' or number keeps =.
                If TypeOf spParam.Value Is String Then
                    astrWheres.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    astrWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWheres.Count > 0 Then strSelect &= " WHERE " & Join(astrWheres.ToArray, " AND ")


            Using scSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scSelect.CommandTimeout = 15
                scSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scSelect)

                    Using dtOutput As New clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
                        sdaAdapter.Fill(dtOutput)
                        ' Nothing is returned both when no row matches and when the table is
                        ' empty, so the result cannot tell these two cases apart.
                        If dtOutput.Rows.Count > 0 Then
                            drOutput = dtOutput.Rows(0)
                        End If
                    End Using

                End Using
            End Using

        Catch exDB As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataRow: Error retrieving data from table ""DeliveryEvent"": " & exc.Message, exc)
        End Try

        Return drOutput
    End Function

#Region " GetDataRow by Primary Key "

    ''' <summary>
    ''' Looks a row up by primary key: the WHERE clause is fixed to DeliveryEventID, so the caller
    ''' passes only the integer, and an ID with no row returns Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intDeliveryEventID As Integer) As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent
        Dim drOutput As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent = Nothing
        Try

            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryAcceptPerson], " & _
                "[DeliveryAcceptSignature], " & _
                "[PaymentType], " & _
                "[PaymentAmount], " & _
                "[DeliveryAcceptTimestamp], " & _
                "[DeliverEmployeeID], " & _
                "[DeliveredCartonCount], " & _
                "[DeliveredHookCount], " & _
                "[HooksUsed], " & _
                "[HooksReturned], " & _
                "[GpsLongitude], " & _
                "[GpsLatitude], " & _
                "[DeviceID] " & _
                "FROM [DeliveryEvent] WHERE " & _
                "[DeliveryEventID] = @DeliveryEventID"
            Using scSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scSelect.CommandTimeout = 15
                ' AddWithValue infers the parameter type from the Integer argument, which gives an
                ' Int parameter bound to the fixed @DeliveryEventID placeholder.
                scSelect.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)

                Using sdaAdapter As New SqlDataAdapter(scSelect)

                    Using dtOutput As New clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
                        sdaAdapter.Fill(dtOutput)
                        ' A key lookup yields at most one row when DeliveryEventID is unique, so
                        ' taking the first row loses nothing in that case.
                        If dtOutput.Rows.Count > 0 Then
                            drOutput = dtOutput.Rows(0)
                        End If
                    End Using

                End Using
            End Using

        Catch exDB As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataRow: Error retrieving data from table ""DeliveryEvent"": " & exc.Message, exc)
        End Try

        Return drOutput
    End Function

#End Region
#End Region

#Region "DataTable"
    ''' <summary>
    ''' Returns every DeliveryEvent row as a new typed table, read inside the caller's transaction.
    ''' An empty table produces a table with zero rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        ' Left unassigned at declaration; every path that reaches Return has set it, because
        ' failures leave through the Throw in the catch.
        Dim dtOutput As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        Try

            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryAcceptPerson], " & _
                "[DeliveryAcceptSignature], " & _
                "[PaymentType], " & _
                "[PaymentAmount], " & _
                "[DeliveryAcceptTimestamp], " & _
                "[DeliverEmployeeID], " & _
                "[DeliveredCartonCount], " & _
                "[DeliveredHookCount], " & _
                "[HooksUsed], " & _
                "[HooksReturned], " & _
                "[GpsLongitude], " & _
                "[GpsLatitude], " & _
                "[DeviceID] " & _
                "FROM [DeliveryEvent]"
            Using scSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scSelect.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scSelect)

                    ' A new table is created on each call, so the returned table belongs to the
                    ' caller and is not shared with earlier results.
                    dtOutput = New clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
                    sdaAdapter.Fill(dtOutput)

                End Using
            End Using

        Catch exDB As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & exc.Message, exc)
        End Try

        Return dtOutput
    End Function

    ''' <summary>
    ''' Returns the whole table sorted by the caller's text. A rejected sort text is thrown inside
    ''' the Try, so callers receive it wrapped as "clsRalbetoDbDeliveryEvent.GetDataTable: Error
    ''' retrieving data from table "DeliveryEvent": Invalid ORDER BY clause: ...". A Nothing
    ''' strOrderBy skips the pattern test and is handed straight to OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        Dim dtOutput As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        Try
            ' Allows only column names, each with an optional ASC or DESC, e.g.
            ' "[PaymentAmount] DESC, [DeliveryID]". Quotes, semicolons, parentheses and dashes
            ' are rejected before the text reaches the query.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            Dim strSelect As String
            ' The text from OrderByTerm is concatenated into the statement rather than sent as a
            ' parameter, because SQL parameters cannot stand for column names. The pattern check
            ' above is therefore what stands between the caller's text and the query.
            strSelect = "SELECT [DeliveryEventID], " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryAcceptPerson], " & _
                "[DeliveryAcceptSignature], " & _
                "[PaymentType], " & _
                "[PaymentAmount], " & _
                "[DeliveryAcceptTimestamp], " & _
                "[DeliverEmployeeID], " & _
                "[DeliveredCartonCount], " & _
                "[DeliveredHookCount], " & _
                "[HooksUsed], " & _
                "[HooksReturned], " & _
                "[GpsLongitude], " & _
                "[GpsLatitude], " & _
                "[DeviceID] " & _
                "FROM [DeliveryEvent] ORDER BY " & OrderByTerm(strOrderBy)
            Using scSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scSelect.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scSelect)

                    dtOutput = New clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
                    ' Rows arrive in the order the ORDER BY produced, and Fill keeps that order in
                    ' the table's Rows collection.
                    sdaAdapter.Fill(dtOutput)

                End Using
            End Using

        Catch exDB As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & exc.Message, exc)
        End Try

        Return dtOutput
    End Function

    ''' <summary>
    ''' A filtered version of GetDataTable: every parameter becomes an equality test joined with
    ''' AND, and zero parameters return the whole table, the same as GetRecord but inside the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        Dim dtOutput As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        Try

            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryAcceptPerson], " & _
                "[DeliveryAcceptSignature], " & _
                "[PaymentType], " & _
                "[PaymentAmount], " & _
                "[DeliveryAcceptTimestamp], " & _
                "[DeliverEmployeeID], " & _
                "[DeliveredCartonCount], " & _
                "[DeliveredHookCount], " & _
                "[HooksUsed], " & _
                "[HooksReturned], " & _
                "[GpsLongitude], " & _
                "[GpsLatitude], " & _
                "[DeviceID] " & _
                "FROM [DeliveryEvent]"
            Dim astrWheres As New Collections.Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If astrWheres.Count > 0 Then strSelect &= " WHERE " & Join(astrWheres.ToArray, " AND ")


            Using scSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scSelect.CommandTimeout = 15
                ' Each placeholder written into the WHERE text above has its value in the
                ' parameters attached here.
                scSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scSelect)

                    dtOutput = New clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
                    sdaAdapter.Fill(dtOutput)

                End Using
            End Using

        Catch exDB As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & exc.Message, exc)
        End Try

        Return dtOutput
    End Function

    ''' <summary>
    ''' Reads filtered and sorted rows; the sort text is checked first, so a bad clause fails before
    ''' any SQL string is built or sent.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        Dim dtOutput As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        Try
            ' This is the same sort check as in GetDataTableSort; a Nothing strOrderBy is not
            ' tested here.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryAcceptPerson], " & _
                "[DeliveryAcceptSignature], " & _
                "[PaymentType], " & _
                "[PaymentAmount], " & _
                "[DeliveryAcceptTimestamp], " & _
                "[DeliverEmployeeID], " & _
                "[DeliveredCartonCount], " & _
                "[DeliveredHookCount], " & _
                "[HooksUsed], " & _
                "[HooksReturned], " & _
                "[GpsLongitude], " & _
                "[GpsLatitude], " & _
                "[DeviceID] " & _
                "FROM [DeliveryEvent]"
            Dim astrWheres As New Collections.Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If astrWheres.Count > 0 Then strSelect &= " WHERE " & Join(astrWheres.ToArray, " AND ")
            ' ORDER BY must follow WHERE in T-SQL, so it is appended only after the filter.
            ' Example: @DeviceID with sort "[DeliveryAcceptTimestamp] DESC" yields "... FROM
            ' [DeliveryEvent] WHERE [DeviceID] = @DeviceID ORDER BY " followed by whatever
            ' OrderByTerm returns for that text.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)


            Using scSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scSelect.CommandTimeout = 15
                scSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scSelect)

                    dtOutput = New clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
                    sdaAdapter.Fill(dtOutput)

                End Using
            End Using

        Catch exDB As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & exc.Message, exc)
        End Try

        Return dtOutput
    End Function

    ''' <summary>
    ''' Performs a multi-row LIKE search inside the caller's transaction: string values act as
    ''' patterns, other values as equality tests, and all conditions are joined with AND.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        Dim dtOutput As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        Try

            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryAcceptPerson], " & _
                "[DeliveryAcceptSignature], " & _
                "[PaymentType], " & _
                "[PaymentAmount], " & _
                "[DeliveryAcceptTimestamp], " & _
                "[DeliverEmployeeID], " & _
                "[DeliveredCartonCount], " & _
                "[DeliveredHookCount], " & _
                "[HooksUsed], " & _
                "[HooksReturned], " & _
                "[GpsLongitude], " & _
                "[GpsLatitude], " & _
                "[DeviceID] " & _
                "FROM [DeliveryEvent]"
            Dim astrWheres As New Collections.Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    astrWheres.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    astrWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the result equals the parameterless GetDataTable, because neither
            ' LIKE nor = clauses are added.
            If astrWheres.Count > 0 Then strSelect &= " WHERE " & Join(astrWheres.ToArray, " AND ")


            Using scSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scSelect.CommandTimeout = 15
                scSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scSelect)

                    dtOutput = New clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
                    sdaAdapter.Fill(dtOutput)

                End Using
            End Using

        Catch exDB As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & exc.Message, exc)
        End Try

        Return dtOutput
    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataTableLike with the checked sort of GetDataTableSort. The
    ''' statement is assembled in the order SELECT, WHERE, ORDER BY, and the sort check runs before
    ''' any of it.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        Dim dtOutput As clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
        Try
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            Dim strSelect As String
            strSelect = "SELECT [DeliveryEventID], " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryAcceptPerson], " & _
                "[DeliveryAcceptSignature], " & _
                "[PaymentType], " & _
                "[PaymentAmount], " & _
                "[DeliveryAcceptTimestamp], " & _
                "[DeliverEmployeeID], " & _
                "[DeliveredCartonCount], " & _
                "[DeliveredHookCount], " & _
                "[HooksUsed], " & _
                "[HooksReturned], " & _
                "[GpsLongitude], " & _
                "[GpsLatitude], " & _
                "[DeviceID] " & _
                "FROM [DeliveryEvent]"
            Dim astrWheres As New Collections.Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in GetDataTableLike, a parameter whose value is a String produces LIKE, and
                ' any other value produces =.
                If TypeOf spParam.Value Is String Then
                    astrWheres.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    astrWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWheres.Count > 0 Then strSelect &= " WHERE " & Join(astrWheres.ToArray, " AND ")
            ' This is appended after the WHERE for the same reason as in GetDataTableSort; the
            ' sort text itself was checked at the top of the Try.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)


            Using scSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                scSelect.CommandTimeout = 15
                scSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scSelect)

                    ' A fresh typed table is filled for each call, so the caller may modify it
                    ' without affecting any other result.
                    dtOutput = New clsRalbetoDbDeliveryEvent.clsRalbetoDtDeliveryEvent
                    sdaAdapter.Fill(dtOutput)

                End Using
            End Using

        Catch exDB As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.GetDataTable: Error retrieving data from table ""DeliveryEvent"": " & exc.Message, exc)
        End Try

        Return dtOutput
    End Function


#End Region
#End Region

End Class
