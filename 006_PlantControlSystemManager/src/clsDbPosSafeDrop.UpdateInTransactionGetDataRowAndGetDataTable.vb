' Reads and writes rows of the PosSafeDrop table through ADO.NET SqlClient, each method building
' one parameterized SQL statement over the same six columns keyed by SafeDropGuid. The Update
' overloads run on a connection and transaction the caller owns, so their changes commit or roll
' back with that transaction, while every read opens its own connection from
' Connection.PcsConnectionString and fills a clsDtPosSafeDrop. Filtered reads turn each passed
' SqlParameter's name into a column criterion, and sorted reads pass the ORDER BY text through
' IsValidOrderByClause before appending it. Every failure except a thread abort is rethrown as an
' ApplicationException carrying the method name, with the original exception kept as the inner
' exception.
Partial Friend NotInheritable Class clsDbPosSafeDrop


    ''' <summary>
    ''' Overwrites all five non-key columns of the row whose SafeDropGuid matches. Each parameter
    ''' gets an explicit SqlDbType, so no type is inferred from the .NET value. The connection must
    ''' already be open, and a transaction, if given, must belong to it; this method never opens,
    ''' commits or closes either one. The row count from ExecuteNonQuery is discarded, so a Guid
    ''' that matches no row changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal guidSafeDropGuid As System.Guid, _
                             ByVal dtSafeDropDate As DateTime, _
                             ByVal lngSafeDropShiftID As Long, _
                             ByVal strSafeDropUser As String, _
                             ByVal strSafeDropTerminal As String, _
                             ByVal decSafeDropAmount As Decimal)

        Try

            ' The key appears only in WHERE to pick the row, so it is never changed by this
            ' statement.
            Dim strQuery As String = _
            "UPDATE [PosSafeDrop] SET " & _
                "[SafeDropDate] = @SafeDropDate, " & _
                "[SafeDropShiftID] = @SafeDropShiftID, " & _
                "[SafeDropUser] = @SafeDropUser, " & _
                "[SafeDropTerminal] = @SafeDropTerminal, " & _
                "[SafeDropAmount] = @SafeDropAmount " & _
            "WHERE [SafeDropGuid] = @SafeDropGuid"

            Using cmdToExecute As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                ' Thirty seconds equals SqlCommand's default and is set explicitly on every
                ' command in the class.
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@SafeDropGuid", SqlDbType.UniqueIdentifier).Value = guidSafeDropGuid
                cmdToExecute.Parameters.Add("@SafeDropDate", SqlDbType.DateTime).Value = dtSafeDropDate
                cmdToExecute.Parameters.Add("@SafeDropShiftID", SqlDbType.BigInt).Value = lngSafeDropShiftID
                ' A VarChar parameter with no Size set takes its size from the length of the
                ' string value.
                cmdToExecute.Parameters.Add("@SafeDropUser", SqlDbType.VarChar).Value = strSafeDropUser
                cmdToExecute.Parameters.Add("@SafeDropTerminal", SqlDbType.VarChar).Value = strSafeDropTerminal
                ' Money keeps four decimal places on the server side.
                cmdToExecute.Parameters.Add("@SafeDropAmount", SqlDbType.Money).Value = decSafeDropAmount
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped so that an abort is not reported as a data
            ' error.
            Throw
        Catch _
            ex As Exception
            ' All other errors are wrapped with the method and table names. The original message
            ' is appended and the exception stays as InnerException, so callers still see the
            ' SqlClient text.
            Throw New ApplicationException("clsDbPosSafeDrop.Update: Error updating record in table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same UPDATE as the typed overload, but takes every value from the typed row through
    ''' the class's FieldName constants. The indexer returns Object, so a DBNull in the row is sent
    ''' as SQL NULL. The row's RowState is neither read nor changed here, so accepting the row's
    ''' changes is left to the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal drRow As clsDbPosSafeDrop.clsDrPosSafeDrop)

        Try

            Dim strQuery As String = _
            "UPDATE [PosSafeDrop] SET " & _
                "[SafeDropDate] = @SafeDropDate, " & _
                "[SafeDropShiftID] = @SafeDropShiftID, " & _
                "[SafeDropUser] = @SafeDropUser, " & _
                "[SafeDropTerminal] = @SafeDropTerminal, " & _
                "[SafeDropAmount] = @SafeDropAmount " & _
            "WHERE [SafeDropGuid] = @SafeDropGuid"

            Using cmdToExecute As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                ' The key is also read from the row, so the row must hold the Guid of the record
                ' it stands for. Editing that column in the row points the UPDATE at a different
                ' record.
                cmdToExecute.Parameters.Add("@SafeDropGuid", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSafeDropGuid)
                cmdToExecute.Parameters.Add("@SafeDropDate", SqlDbType.DateTime).Value = drRow(FieldNameSafeDropDate)
                cmdToExecute.Parameters.Add("@SafeDropShiftID", SqlDbType.BigInt).Value = drRow(FieldNameSafeDropShiftID)
                cmdToExecute.Parameters.Add("@SafeDropUser", SqlDbType.VarChar).Value = drRow(FieldNameSafeDropUser)
                cmdToExecute.Parameters.Add("@SafeDropTerminal", SqlDbType.VarChar).Value = drRow(FieldNameSafeDropTerminal)
                cmdToExecute.Parameters.Add("@SafeDropAmount", SqlDbType.Money).Value = drRow(FieldNameSafeDropAmount)
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.Update: Error updating record in table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal guidSafeDropGuid As System.Guid, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            Dim strColumnUpdates As List(Of String) = New List(Of String)

            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The check runs before any SQL is built, so one bad name stops the whole update
                ' with nothing sent. The catch below then wraps this exception a second time.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' The column text is the name with its leading '@' removed. The placeholder keeps
                ' the full name, which binds to the same SqlParameter added by AddRange below.
                strColumnUpdates.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            ' At least one parameter is required: with none, nothing follows SET and the server
            ' rejects the statement, which reaches the caller as the wrapped ApplicationException.
            Dim strQuery As String = _
            "UPDATE [PosSafeDrop] SET " & String.Join(", ", strColumnUpdates.ToArray) & " " & _
            "WHERE [SafeDropGuid] = @SafeDropGuid"

            Using cmdToExecute As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                ' This call adds @SafeDropGuid itself, so aspParams should not carry a parameter
                ' with that name; one that did would also become a column in the SET list.
                cmdToExecute.Parameters.Add("@SafeDropGuid", SqlDbType.UniqueIdentifier).Value = guidSafeDropGuid
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.Update: Error updating record in table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the whole table with no WHERE or ORDER BY and keeps only the first row returned, or
    ''' Nothing when the table is empty. Which row comes first is left to the server. The connection
    ''' is opened here, and the Using block releases it even when Fill throws.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow() As clsDbPosSafeDrop.clsDrPosSafeDrop

        Dim drPosSafeDrop As clsDbPosSafeDrop.clsDrPosSafeDrop = Nothing

        Try

            Dim strQuery As String = _
            "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
            "FROM [PosSafeDrop]"

            ' A new connection is made on each call; with SqlClient's default pooling, Open
            ' usually reuses a pooled physical connection.
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strQuery, scConnection)

                    cmdToExecute.CommandTimeout = 30

                    Using daToExecute As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(cmdToExecute)

                        ' The CType below depends on clsDtPosSafeDrop producing clsDrPosSafeDrop
                        ' rows when it is filled.
                        Using dtPosSafeDrop As clsDbPosSafeDrop.clsDtPosSafeDrop = New clsDbPosSafeDrop.clsDtPosSafeDrop

                            ' The connection is already open, so Fill uses it as is and leaves it
                            ' open for the explicit Close below.
                            daToExecute.Fill(dtPosSafeDrop)

                            ' Fill has already read every row at this point, so the rest are
                            ' fetched and then discarded; only Rows(0) is returned.
                            If dtPosSafeDrop.Rows.Count > 0 Then drPosSafeDrop = CType(dtPosSafeDrop.Rows(0), clsDbPosSafeDrop.clsDrPosSafeDrop)

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataRow: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

        ' Nothing here means no row was found, since every error throws instead of returning.
        Return drPosSafeDrop

    End Function

    Friend Shared Overloads Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosSafeDrop.clsDrPosSafeDrop

        Dim drPosSafeDrop As clsDbPosSafeDrop.clsDrPosSafeDrop = Nothing

        Try

            Dim strColumnCriteria As List(Of String) = New List(Of String)

            Dim strQuery As String = _
            "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
            "FROM [PosSafeDrop]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Under the default ANSI_NULLS setting, a parameter whose Value is DBNull matches
                ' no row, because "= NULL" is never true.
                strColumnCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            ' Join is the Visual Basic runtime function and gives the same result as String.Join.
            ' The Count check keeps an empty parameter list from producing a bare WHERE.
            If strColumnCriteria.Count > 0 Then strQuery &= " WHERE " & Join(strColumnCriteria.ToArray, " AND ")

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strQuery, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    ' The placeholders built above bind to these same parameter objects by name,
                    ' so the names must stay exactly as they were checked.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daToExecute As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dtPosSafeDrop As clsDbPosSafeDrop.clsDtPosSafeDrop = New clsDbPosSafeDrop.clsDtPosSafeDrop

                            daToExecute.Fill(dtPosSafeDrop)

                            If dtPosSafeDrop.Rows.Count > 0 Then drPosSafeDrop = CType(dtPosSafeDrop.Rows(0), clsDbPosSafeDrop.clsDrPosSafeDrop)

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataRow: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

        Return drPosSafeDrop

    End Function

    Friend Shared Overloads Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosSafeDrop.clsDrPosSafeDrop

        Dim drPosSafeDrop As clsDbPosSafeDrop.clsDrPosSafeDrop = Nothing

        Try

            Dim strColumnCriteria As List(Of String) = New List(Of String)

            Dim strQuery As String = _
            "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
            "FROM [PosSafeDrop]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' The choice follows the runtime type of Value, not the parameter's SqlDbType. A
                ' VarChar parameter whose Value is DBNull or was never set therefore falls through
                ' to '='.
                If TypeOf spParam.Value Is String Then
                    strColumnCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumnCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            If strColumnCriteria.Count > 0 Then strQuery &= " WHERE " & Join(strColumnCriteria.ToArray, " AND ")

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strQuery, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daToExecute As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dtPosSafeDrop As clsDbPosSafeDrop.clsDtPosSafeDrop = New clsDbPosSafeDrop.clsDtPosSafeDrop

                            daToExecute.Fill(dtPosSafeDrop)

                            If dtPosSafeDrop.Rows.Count > 0 Then drPosSafeDrop = CType(dtPosSafeDrop.Rows(0), clsDbPosSafeDrop.clsDrPosSafeDrop)

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataRow: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

        Return drPosSafeDrop

    End Function

    ''' <summary>
    ''' Looks up one record by key and returns its row, or Nothing when no row has this Guid.
    ''' AddWithValue infers UniqueIdentifier from the Guid, the same type the Update overloads set
    ''' explicitly.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal guidSafeDropGuid As System.Guid) As clsDbPosSafeDrop.clsDrPosSafeDrop

        Dim drPosSafeDrop As clsDbPosSafeDrop.clsDrPosSafeDrop = Nothing

        Try

            Dim strQuery As String = _
            "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
            "FROM [PosSafeDrop] " & _
            "WHERE [SafeDropGuid] = @SafeDropGuid"

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strQuery, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                    Using daToExecute As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dtPosSafeDrop As clsDbPosSafeDrop.clsDtPosSafeDrop = New clsDbPosSafeDrop.clsDtPosSafeDrop

                            daToExecute.Fill(dtPosSafeDrop)

                            If dtPosSafeDrop.Rows.Count > 0 Then drPosSafeDrop = CType(dtPosSafeDrop.Rows(0), clsDbPosSafeDrop.clsDrPosSafeDrop)

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataRow: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

        Return drPosSafeDrop

    End Function

    ''' <summary>
    ''' Returns every row of the table in a new clsDtPosSafeDrop, which is empty rather than Nothing
    ''' when there are no rows. Unlike in the row readers, the table is not inside a Using block, so
    ''' it outlives the call and the caller owns it.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable() As clsDbPosSafeDrop.clsDtPosSafeDrop

        Dim dtPosSafeDrop As clsDbPosSafeDrop.clsDtPosSafeDrop

        Try

            Dim strQuery As String = _
            "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
            "FROM [PosSafeDrop]"

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strQuery, scConnection)

                    cmdToExecute.CommandTimeout = 30

                    Using daToExecute As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(cmdToExecute)

                        ' If anything throws before or during Fill, the catch rethrows, so Return
                        ' is reached only with a filled table.
                        dtPosSafeDrop = New clsDbPosSafeDrop.clsDtPosSafeDrop
                        daToExecute.Fill(dtPosSafeDrop)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

        Return dtPosSafeDrop

    End Function

    ''' <summary>
    ''' Works like GetDataTable but orders the rows by strOrderBy. ORDER BY cannot take a parameter,
    ''' so the clause is written into the SQL text as given, which is why it is checked first.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String) As clsDbPosSafeDrop.clsDtPosSafeDrop

        Dim dtPosSafeDrop As clsDbPosSafeDrop.clsDtPosSafeDrop

        Try

            ' The check runs before any connection opens, so a rejected clause costs no round
            ' trip. The catch below wraps this exception again, so callers see the GetDataTable
            ' prefix with this message nested inside it.
            If Not IsValidOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            Dim strQuery As String = _
            "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
            "FROM [PosSafeDrop] " & _
            "ORDER BY " & strOrderBy

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strQuery, scConnection)

                    cmdToExecute.CommandTimeout = 30

                    Using daToExecute As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(cmdToExecute)

                        dtPosSafeDrop = New clsDbPosSafeDrop.clsDtPosSafeDrop
                        daToExecute.Fill(dtPosSafeDrop)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

        Return dtPosSafeDrop

    End Function

    ''' <summary>
    ''' Returns every row that meets all the equality criteria, built the same way as in the
    ''' filtered GetDataRow; with no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosSafeDrop.clsDtPosSafeDrop

        Dim dtPosSafeDrop As clsDbPosSafeDrop.clsDtPosSafeDrop

        Try

            Dim strColumnCriteria As List(Of String) = New List(Of String)

            Dim strQuery As String = _
            "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
            "FROM [PosSafeDrop]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                strColumnCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            If strColumnCriteria.Count > 0 Then strQuery &= " WHERE " & Join(strColumnCriteria.ToArray, " AND ")

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strQuery, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daToExecute As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(cmdToExecute)

                        dtPosSafeDrop = New clsDbPosSafeDrop.clsDtPosSafeDrop
                        daToExecute.Fill(dtPosSafeDrop)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

        Return dtPosSafeDrop

    End Function

    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosSafeDrop.clsDtPosSafeDrop

        Dim dtPosSafeDrop As clsDbPosSafeDrop.clsDtPosSafeDrop

        Try

            Dim strColumnCriteria As List(Of String) = New List(Of String)

            Dim strQuery As String = _
            "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
            "FROM [PosSafeDrop]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                strColumnCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            If strColumnCriteria.Count > 0 Then strQuery &= " WHERE " & Join(strColumnCriteria.ToArray, " AND ")

            ' This check comes after the WHERE text is built but before any connection opens, so
            ' an invalid clause still sends nothing to the server.
            If Not IsValidOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            strQuery &= " ORDER BY " & strOrderBy

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strQuery, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daToExecute As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(cmdToExecute)

                        dtPosSafeDrop = New clsDbPosSafeDrop.clsDtPosSafeDrop
                        daToExecute.Fill(dtPosSafeDrop)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

        Return dtPosSafeDrop

    End Function

    ''' <summary>
    ''' Returns every row that matches the criteria, using LIKE for String values and '=' for all
    ''' others, as GetDataRowLike does.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosSafeDrop.clsDtPosSafeDrop

        Dim dtPosSafeDrop As clsDbPosSafeDrop.clsDtPosSafeDrop

        Try

            Dim strColumnCriteria As List(Of String) = New List(Of String)

            Dim strQuery As String = _
            "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
            "FROM [PosSafeDrop]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    strColumnCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumnCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            If strColumnCriteria.Count > 0 Then strQuery &= " WHERE " & Join(strColumnCriteria.ToArray, " AND ")

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strQuery, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daToExecute As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(cmdToExecute)

                        dtPosSafeDrop = New clsDbPosSafeDrop.clsDtPosSafeDrop
                        daToExecute.Fill(dtPosSafeDrop)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

        Return dtPosSafeDrop

    End Function

    ''' <summary>
    ''' Applies the LIKE filter of GetDataTableLike followed by a checked ORDER BY, in the same
    ''' order as the filtered GetDataTableSort.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosSafeDrop.clsDtPosSafeDrop

        Dim dtPosSafeDrop As clsDbPosSafeDrop.clsDtPosSafeDrop

        Try

            Dim strColumnCriteria As List(Of String) = New List(Of String)

            Dim strQuery As String = _
            "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
            "FROM [PosSafeDrop]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    strColumnCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strColumnCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            If strColumnCriteria.Count > 0 Then strQuery &= " WHERE " & Join(strColumnCriteria.ToArray, " AND ")

            If Not IsValidOrderByClause(strOrderBy) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            strQuery &= " ORDER BY " & strOrderBy

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strQuery, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daToExecute As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(cmdToExecute)

                        dtPosSafeDrop = New clsDbPosSafeDrop.clsDtPosSafeDrop
                        daToExecute.Fill(dtPosSafeDrop)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

        Return dtPosSafeDrop

    End Function

    ''' <summary>
    ''' Looks up by key but returns a table instead of a row: an empty table means no record has
    ''' this Guid.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal guidSafeDropGuid As System.Guid) As clsDbPosSafeDrop.clsDtPosSafeDrop

        Dim dtPosSafeDrop As clsDbPosSafeDrop.clsDtPosSafeDrop

        Try

            Dim strQuery As String = _
            "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
            "FROM [PosSafeDrop] " & _
            "WHERE [SafeDropGuid] = @SafeDropGuid"

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmdToExecute As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strQuery, scConnection)

                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                    Using daToExecute As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(cmdToExecute)

                        dtPosSafeDrop = New clsDbPosSafeDrop.clsDtPosSafeDrop
                        daToExecute.Fill(dtPosSafeDrop)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch _
            ex As System.Threading.ThreadAbortException
            Throw
        Catch _
            ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)
        End Try

        Return dtPosSafeDrop

    End Function

    ' Accepts only a comma-separated list of column names, each optionally bracketed and followed by ASC or DESC.
    Private Shared Function IsValidOrderByClause(ByVal strOrderBy As String) As Boolean

        ' A Nothing clause is rejected here instead of being passed to Regex.IsMatch, which would
        ' throw ArgumentNullException. Callers turn False into their "Invalid ORDER BY clause"
        ' error.
        If strOrderBy Is Nothing Then Return False

        ' The pattern is anchored at both ends, so the whole string must match. \w allows only
        ' letters, digits and underscore, and IgnoreCase accepts "asc" or "Desc". For example,
        ' "SafeDropDate DESC, [SafeDropUser]" passes, "SafeDropDate DESC;" fails on the semicolon,
        ' and "dbo.SafeDropDate" fails on the dot. An empty or blank string fails because \w+
        ' needs at least one character.
        Return System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, _
            "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)

    End Function

End Class
