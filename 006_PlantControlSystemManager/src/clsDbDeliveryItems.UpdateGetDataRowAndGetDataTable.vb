Partial Friend NotInheritable Class clsDbDeliveryItems

#Region "Public Constants"

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Sets only the columns named by the supplied parameters on the record matched by both key
    ''' values, on a connection opened and closed here. Each parameter name must be "@" followed by
    ''' the column name. At least one parameter is needed, since with none the SET clause is empty
    ''' and the statement cannot run. A missing key pair updates nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update(lngfldDeliveryID As Long, intID As Integer, ParamArray aspParams() As SqlClient.SqlParameter)

        'A list to store field name = parameter name strings.
        Dim strFieldParamPairs As New List(Of String)

        Try   'Trap for errors updating the database.

            ' Names are checked and the SQL is built before any connection is opened, so a bad
            ' name fails without reaching the database.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only leading "@" characters are removed to get the column, so "@fldSide" becomes
                ' "[fldSide] = @fldSide". The parameter keeps its own name, which is why that name
                ' has to match a column exactly.
                strFieldParamPairs.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            'SQL for an update statement to update the supplied fields in the DeliveryItems.
            Dim strSql As String = "UPDATE [DeliveryItems]" &
             " SET " & String.Join(", ", strFieldParamPairs.ToArray) &
             " WHERE [" & FieldNamefldDeliveryID & "] = @" & FieldNamefldDeliveryID & " AND [" & FieldNameID & "] = @" & FieldNameID

            'Create a connection. 
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection.
                scConnection.Open()

                'Create a command object with the SQL and connection.
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    ' The timeout is thirty seconds. A statement that runs longer raises a
                    ' timeout, which is wrapped like any other failure.
                    scCommand.CommandTimeout = 30

                    'Add parameters for the primary key fields.
                    scCommand.Parameters.Add("@" & FieldNamefldDeliveryID, SqlDbType.BigInt).Value = lngfldDeliveryID
                    ' The key parameters are added under the same names the WHERE clause uses, so
                    ' aspParams must not also carry "@fldDeliveryID" or "@ID". A SqlParameter
                    ' already held by another command's collection is rejected when the field
                    ' parameters are added below.
                    scCommand.Parameters.Add("@" & FieldNameID, SqlDbType.Int).Value = intID

                    'Add the field parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    'Execute the SQL on the database connection.
                    scCommand.ExecuteNonQuery()

                End Using  'Dispose of the command object.

                'Close the connection.
                scConnection.Close()

            End Using  'Dispose of the conection.

        Catch exThread As Threading.ThreadAbortException

            ' Rethrown unchanged so an aborting thread is not reported as a database error by the
            ' wrapper below.
            Throw

        Catch ex As Exception

            ' Every other failure is wrapped in an ApplicationException that names this method and
            ' keeps the original as InnerException. This includes the "@" check above, timeouts
            ' and server errors, so callers cannot tell them apart by exception type alone.
            Throw New ApplicationException("clsDbDeliveryItems.Update: Error updating record in table ""DeliveryItems"": " &
             ex.Message, ex)

        End Try

    End Sub   'Update


    ''' <summary>
    ''' Writes all six non-key columns of the record matched by both key values. The connection
    ''' comes from the caller and must already be open; it is neither opened nor closed here. It
    ''' must also have no pending local transaction, because a command on such a connection needs
    ''' that transaction assigned. The affected row count is not checked, so a missing key pair
    ''' changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, lngfldDeliveryID As Long, intID As Integer,
     lngfldKillNumber As Long?, lngfldTransactionID As Long?, decfldProductDeliveryQty As Decimal?, decfldDeliveryWeight As Decimal?, strfldSide As String,
     decfldDeliveryPrice As Decimal?)
        '-----------------------------------------------------------------------------------
        ' Updates DeliveryItems in an existing DeliveryItems table.
        '-----------------------------------------------------------------------------------

        Try   'Trap for errors updating the database.

            'SQL for an update statement to update all fields in the DeliveryItems.
            Dim strSql As String = "UPDATE [DeliveryItems]" &
             " SET [" & FieldNamefldKillNumber & "] = @" & FieldNamefldKillNumber &
             ", [" & FieldNamefldTransactionID & "] = @" & FieldNamefldTransactionID &
             ", [" & FieldNamefldProductDeliveryQty & "] = @" & FieldNamefldProductDeliveryQty &
             ", [" & FieldNamefldDeliveryWeight & "] = @" & FieldNamefldDeliveryWeight &
             ", [" & FieldNamefldSide & "] = @" & FieldNamefldSide &
             ", [" & FieldNamefldDeliveryPrice & "] = @" & FieldNamefldDeliveryPrice &
             " WHERE [" & FieldNamefldDeliveryID & "] = @" & FieldNamefldDeliveryID & " AND [" & FieldNameID & "] = @" & FieldNameID

            'Create a command object with the SQL and connection.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                'Add parameters for all fields.
                scCommand.Parameters.Add("@" & FieldNamefldDeliveryID, SqlDbType.BigInt).Value = lngfldDeliveryID
                scCommand.Parameters.Add("@" & FieldNameID, SqlDbType.Int).Value = intID

                ' A Nothing value is sent as DBNull because a parameter whose Value is Nothing
                ' counts as not supplied, and the command then fails. DBNull sets the column to
                ' NULL, so passing Nothing clears the column rather than leaving it unchanged.
                If lngfldKillNumber Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldKillNumber, SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldKillNumber, SqlDbType.BigInt).Value = lngfldKillNumber
                End If

                If lngfldTransactionID Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldTransactionID, SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldTransactionID, SqlDbType.BigInt).Value = lngfldTransactionID
                End If

                If decfldProductDeliveryQty Is Nothing Then
                    ' Money keeps four decimal places, so a quantity or weight with more places is
                    ' rounded when sent, e.g. 12.34567 is stored as 12.3457. A value outside the
                    ' money range fails and is wrapped below.
                    scCommand.Parameters.Add("@" & FieldNamefldProductDeliveryQty, SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldProductDeliveryQty, SqlDbType.Money).Value = decfldProductDeliveryQty
                End If

                If decfldDeliveryWeight Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldDeliveryWeight, SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldDeliveryWeight, SqlDbType.Money).Value = decfldDeliveryWeight
                End If

                If strfldSide Is Nothing Then
                    ' No size is given, so the VarChar size is taken from the length of the value
                    ' sent.
                    scCommand.Parameters.Add("@" & FieldNamefldSide, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldSide, SqlDbType.VarChar).Value = strfldSide
                End If

                If decfldDeliveryPrice Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldDeliveryPrice, SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldDeliveryPrice, SqlDbType.Money).Value = decfldDeliveryPrice
                End If

                'Execute the SQL on the database connection.
                scCommand.ExecuteNonQuery()

            End Using    'Dispose of the command object.

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.Update: Error updating record in table ""DeliveryItems"": " &
             ex.Message, ex)

        End Try

    End Sub   'Update


    ''' <summary>
    ''' Every value, including both key values, is read from the row's current values. If a key was
    ''' changed in memory, a different record or none is updated, and nothing reports it. DBNull
    ''' values in the row go through unchanged and set the column to NULL. The row must hold all
    ''' eight columns. The connection must already be open and must have no pending local
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, drRow As clsDbDeliveryItems.clsDrDeliveryItems)
        '-------------------------------------------------------------------------------
        ' Updates DeliveryItems in an existing DeliveryItems table.
        '-------------------------------------------------------------------------------

        Try   'Trap for errors updating the database.

            'SQL for an update statement to update all fields in the DeliveryItems.
            Dim strSql As String = "UPDATE [DeliveryItems]" &
             " SET [" & FieldNamefldKillNumber & "] = @" & FieldNamefldKillNumber &
             ", [" & FieldNamefldTransactionID & "] = @" & FieldNamefldTransactionID &
             ", [" & FieldNamefldProductDeliveryQty & "] = @" & FieldNamefldProductDeliveryQty &
             ", [" & FieldNamefldDeliveryWeight & "] = @" & FieldNamefldDeliveryWeight &
             ", [" & FieldNamefldSide & "] = @" & FieldNamefldSide &
             ", [" & FieldNamefldDeliveryPrice & "] = @" & FieldNamefldDeliveryPrice &
             " WHERE [" & FieldNamefldDeliveryID & "] = @" & FieldNamefldDeliveryID & " AND [" & FieldNameID & "] = @" & FieldNameID

            'Create a command object with the SQL and connection.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                'Add parameters for all fields.
                scCommand.Parameters.Add("@" & FieldNamefldDeliveryID, SqlDbType.BigInt).Value = drRow(FieldNamefldDeliveryID)
                ' Values are taken from the row as stored, so a DBNull in any column, key columns
                ' included, goes to the server as NULL. A NULL key matches no record.
                scCommand.Parameters.Add("@" & FieldNameID, SqlDbType.Int).Value = drRow(FieldNameID)
                scCommand.Parameters.Add("@" & FieldNamefldKillNumber, SqlDbType.BigInt).Value = drRow(FieldNamefldKillNumber)
                scCommand.Parameters.Add("@" & FieldNamefldTransactionID, SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
                scCommand.Parameters.Add("@" & FieldNamefldProductDeliveryQty, SqlDbType.Money).Value = drRow(FieldNamefldProductDeliveryQty)
                scCommand.Parameters.Add("@" & FieldNamefldDeliveryWeight, SqlDbType.Money).Value = drRow(FieldNamefldDeliveryWeight)
                scCommand.Parameters.Add("@" & FieldNamefldSide, SqlDbType.VarChar).Value = drRow(FieldNamefldSide)
                scCommand.Parameters.Add("@" & FieldNamefldDeliveryPrice, SqlDbType.Money).Value = drRow(FieldNamefldDeliveryPrice)

                'Execute the SQL on the database connection.
                scCommand.ExecuteNonQuery()

            End Using    'Dispose of the command object.

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.Update: Error updating record in table ""DeliveryItems"": " &
             ex.Message, ex)

        End Try

    End Sub   'Update


    ''' <summary>
    ''' Same as the field-list update above, but it runs on the caller's open connection, which is
    ''' left open. The name rules are the same: "@" plus the column, at least one parameter, and no
    ''' key parameters.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, lngfldDeliveryID As Long, intID As Integer,
     ParamArray aspParams() As SqlClient.SqlParameter)

        'A list to store field name = parameter name strings.
        Dim strFieldParamPairs As New List(Of String)

        Try   'Trap for errors updating the database.

            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strFieldParamPairs.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            'SQL for an update statement to update the supplied fields in the DeliveryItems.
            Dim strSql As String = "UPDATE [DeliveryItems]" &
             " SET " & String.Join(", ", strFieldParamPairs.ToArray) &
             " WHERE [" & FieldNamefldDeliveryID & "] = @" & FieldNamefldDeliveryID & " AND [" & FieldNameID & "] = @" & FieldNameID

            'Create a command object with the SQL and connection.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                'Add parameters for the primary key fields.
                scCommand.Parameters.Add("@" & FieldNamefldDeliveryID, SqlDbType.BigInt).Value = lngfldDeliveryID
                scCommand.Parameters.Add("@" & FieldNameID, SqlDbType.Int).Value = intID

                'Add the field parameters.
                scCommand.Parameters.AddRange(aspParams)

                'Execute the SQL on the database connection.
                scCommand.ExecuteNonQuery()

            End Using    'Dispose of the command object.

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.Update: Error updating record in table ""DeliveryItems"": " &
             ex.Message, ex)

        End Try

    End Sub   'Update


    ''' <summary>
    ''' The transaction must belong to scConnection. Committing or rolling back is left to the
    ''' caller, so the change stays pending until then. Nothing values clear their columns, as in
    ''' the overload without a transaction.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction,
     lngfldDeliveryID As Long, intID As Integer, lngfldKillNumber As Long?, lngfldTransactionID As Long?,
     decfldProductDeliveryQty As Decimal?, decfldDeliveryWeight As Decimal?, strfldSide As String, decfldDeliveryPrice As Decimal?)
        '------------------------------------------------------------------------------------------------
        ' Updates DeliveryItems in an existing DeliveryItems table, with transaction.
        '------------------------------------------------------------------------------------------------

        Try   'Trap for errors updating the database.

            'SQL for an update statement to update all fields in the DeliveryItems.
            Dim strSql As String = "UPDATE [DeliveryItems]" &
             " SET [" & FieldNamefldKillNumber & "] = @" & FieldNamefldKillNumber &
             ", [" & FieldNamefldTransactionID & "] = @" & FieldNamefldTransactionID &
             ", [" & FieldNamefldProductDeliveryQty & "] = @" & FieldNamefldProductDeliveryQty &
             ", [" & FieldNamefldDeliveryWeight & "] = @" & FieldNamefldDeliveryWeight &
             ", [" & FieldNamefldSide & "] = @" & FieldNamefldSide &
             ", [" & FieldNamefldDeliveryPrice & "] = @" & FieldNamefldDeliveryPrice &
             " WHERE [" & FieldNamefldDeliveryID & "] = @" & FieldNamefldDeliveryID & " AND [" & FieldNameID & "] = @" & FieldNameID

            'Create a command object with the SQL, connection, and transaction.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Add parameters for the primary key fields.
                scCommand.Parameters.Add("@" & FieldNamefldDeliveryID, SqlDbType.BigInt).Value = lngfldDeliveryID
                scCommand.Parameters.Add("@" & FieldNameID, SqlDbType.Int).Value = intID

                'Add parameters for the remaining fields.
                If lngfldKillNumber Is Nothing Then
                    ' DBNull is used for the same reason as in the overload without a transaction:
                    ' a Nothing Value would count as a missing parameter.
                    scCommand.Parameters.Add("@" & FieldNamefldKillNumber, SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldKillNumber, SqlDbType.BigInt).Value = lngfldKillNumber
                End If

                If lngfldTransactionID Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldTransactionID, SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldTransactionID, SqlDbType.BigInt).Value = lngfldTransactionID
                End If

                If decfldProductDeliveryQty Is Nothing Then
                    ' Money rounds to four decimal places here as well, e.g. 12.34567 becomes
                    ' 12.3457.
                    scCommand.Parameters.Add("@" & FieldNamefldProductDeliveryQty, SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldProductDeliveryQty, SqlDbType.Money).Value = decfldProductDeliveryQty
                End If

                If decfldDeliveryWeight Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldDeliveryWeight, SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldDeliveryWeight, SqlDbType.Money).Value = decfldDeliveryWeight
                End If

                If strfldSide Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldSide, SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldSide, SqlDbType.VarChar).Value = strfldSide
                End If

                If decfldDeliveryPrice Is Nothing Then
                    scCommand.Parameters.Add("@" & FieldNamefldDeliveryPrice, SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNamefldDeliveryPrice, SqlDbType.Money).Value = decfldDeliveryPrice
                End If

                'Execute the SQL on the database connection.
                scCommand.ExecuteNonQuery()

            End Using    'Dispose of the command object.

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.Update: Error updating record in table ""DeliveryItems"": " &
             ex.Message, ex)

        End Try

    End Sub   'Update


    ''' <summary>
    ''' Same rules as the data row overload without a transaction: all values, keys included, come
    ''' from the row's current values. The transaction must belong to scConnection and is not
    ''' committed here.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction,
     drRow As clsDbDeliveryItems.clsDrDeliveryItems)
        '-------------------------------------------------------------------------------------------
        ' Updates DeliveryItems in an existing DeliveryItems table, with transaction.
        '-------------------------------------------------------------------------------------------

        Try   'Trap for errors updating the database.

            'SQL for an update statement to update all fields in the DeliveryItems.
            Dim strSql As String = "UPDATE [DeliveryItems]" &
             " SET [" & FieldNamefldKillNumber & "] = @" & FieldNamefldKillNumber &
             ", [" & FieldNamefldTransactionID & "] = @" & FieldNamefldTransactionID &
             ", [" & FieldNamefldProductDeliveryQty & "] = @" & FieldNamefldProductDeliveryQty &
             ", [" & FieldNamefldDeliveryWeight & "] = @" & FieldNamefldDeliveryWeight &
             ", [" & FieldNamefldSide & "] = @" & FieldNamefldSide &
             ", [" & FieldNamefldDeliveryPrice & "] = @" & FieldNamefldDeliveryPrice &
             " WHERE [" & FieldNamefldDeliveryID & "] = @" & FieldNamefldDeliveryID & " AND [" & FieldNameID & "] = @" & FieldNameID

            'Create a command object with the SQL, connection, and transaction.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Add parameters for the primary key fields.
                scCommand.Parameters.Add("@" & FieldNamefldDeliveryID, SqlDbType.BigInt).Value = drRow(FieldNamefldDeliveryID)
                scCommand.Parameters.Add("@" & FieldNameID, SqlDbType.Int).Value = drRow(FieldNameID)

                'Add parameters for the remaining fields.
                scCommand.Parameters.Add("@" & FieldNamefldKillNumber, SqlDbType.BigInt).Value = drRow(FieldNamefldKillNumber)
                scCommand.Parameters.Add("@" & FieldNamefldTransactionID, SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
                scCommand.Parameters.Add("@" & FieldNamefldProductDeliveryQty, SqlDbType.Money).Value = drRow(FieldNamefldProductDeliveryQty)
                scCommand.Parameters.Add("@" & FieldNamefldDeliveryWeight, SqlDbType.Money).Value = drRow(FieldNamefldDeliveryWeight)
                scCommand.Parameters.Add("@" & FieldNamefldSide, SqlDbType.VarChar).Value = drRow(FieldNamefldSide)
                scCommand.Parameters.Add("@" & FieldNamefldDeliveryPrice, SqlDbType.Money).Value = drRow(FieldNamefldDeliveryPrice)

                'Execute the SQL on the database connection.
                scCommand.ExecuteNonQuery()

            End Using    'Dispose of the command object.

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.Update: Error updating record in table ""DeliveryItems"": " &
             ex.Message, ex)

        End Try

    End Sub   'Update


    ''' <summary>
    ''' Same name rules as the other field-list updates: each name is "@" plus the column, at least
    ''' one parameter is needed, and the key names are excluded. The transaction must belong to
    ''' scConnection and is not committed here.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction,
     lngfldDeliveryID As Long, intID As Integer, ParamArray aspParams() As SqlClient.SqlParameter)

        'A list to store field name = parameter name strings.
        Dim strFieldParamPairs As New List(Of String)

        Try   'Trap for errors updating the database.

            ' This check throws inside the Try, so its message reaches the caller wrapped in the
            ' ApplicationException raised below. The transaction is left as it was.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strFieldParamPairs.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            'SQL for an update statement to update the supplied fields in the DeliveryItems.
            Dim strSql As String = "UPDATE [DeliveryItems]" &
             " SET " & String.Join(", ", strFieldParamPairs.ToArray) &
             " WHERE [" & FieldNamefldDeliveryID & "] = @" & FieldNamefldDeliveryID & " AND [" & FieldNameID & "] = @" & FieldNameID

            'Create a command object with the SQL, connection, and transaction.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Add parameters for the primary key fields.
                scCommand.Parameters.Add("@" & FieldNamefldDeliveryID, SqlDbType.BigInt).Value = lngfldDeliveryID
                scCommand.Parameters.Add("@" & FieldNameID, SqlDbType.Int).Value = intID

                'Add the field parameters.
                scCommand.Parameters.AddRange(aspParams)

                'Execute the SQL on the database connection.
                scCommand.ExecuteNonQuery()

            End Using    'Dispose of the command object.

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.Update: Error updating record in table ""DeliveryItems"": " &
             ex.Message, ex)

        End Try

    End Sub   'Update


    ''' <summary>
    ''' There is no ORDER BY, so the "first" record is whichever one the server returns first, and
    ''' it may differ between calls. The whole table is read in order to keep one row.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDbDeliveryItems.clsDrDeliveryItems
        '----------------------------------------------------------------------------------------
        ' Retrieves a data row containing values from the first record in the DeliveryItems table.
        ' Returns: clsDbDeliveryItems.clsDrDeliveryItems.
        ' If the table holds no records, returns Nothing.
        '----------------------------------------------------------------------------------------

        Dim drDeliveryItems As clsDbDeliveryItems.clsDrDeliveryItems = Nothing

        Try   'Trap for errors retrieving the data row.

            'SQL string to retrieve the record.
            Dim strSql As String = "SELECT [" & FieldNamefldDeliveryID &
             "], [" & FieldNameID &
             "], [" & FieldNamefldKillNumber &
             "], [" & FieldNamefldTransactionID &
             "], [" & FieldNamefldProductDeliveryQty &
             "], [" & FieldNamefldDeliveryWeight &
             "], [" & FieldNamefldSide &
             "], [" & FieldNamefldDeliveryPrice &
             "] FROM [DeliveryItems]"

            'Create a connection object.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection.
                scConnection.Open()

                'Create a command object.
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    'Create a data adapter.
                    Using daDeliveryItems As New SqlClient.SqlDataAdapter(scCommand)

                        'Create a table object.
                        Using dtDeliveryItems As New clsDbDeliveryItems.clsDtDeliveryItems

                            'Execute the command and retrieve the data row.
                            daDeliveryItems.Fill(dtDeliveryItems)

                            'Test for record found.
                            If dtDeliveryItems.Rows.Count > 0 Then

                                ' The cast relies on clsDtDeliveryItems producing rows of type
                                ' clsDrDeliveryItems; any other row type makes the cast fail, and
                                ' the failure is wrapped below.
                                drDeliveryItems = CType(dtDeliveryItems.Rows(0), clsDbDeliveryItems.clsDrDeliveryItems)

                            End If    'Test for record found.

                        End Using  'Dispose of the table object.

                    End Using  'Dispose of the data adapter.

                End Using  'Dispose of the command object.

                'Close the connection.
                scConnection.Close()

            End Using  'Dispose of the conection.

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.GetDataRow: Error retrieving data from table ""DeliveryItems"": " &
             ex.Message, ex)

        End Try

        'Return the data row.
        Return drDeliveryItems

    End Function   'GetDataRow


    ''' <summary>
    ''' Filters are joined with AND and only the first match is kept, in no set order, so a filter
    ''' that matches several records returns any one of them. With no parameters there is no WHERE
    ''' clause, and this acts like GetDataRow() with no arguments. Returns Nothing when no record
    ''' matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlClient.SqlParameter) As clsDbDeliveryItems.clsDrDeliveryItems
        '----------------------------------------------------------------------------------------
        ' Retrieves a data row containing values from a record in the DeliveryItems
        ' based on the parameter values.
        '----------------------------------------------------------------------------------------

        Dim drDeliveryItems As clsDbDeliveryItems.clsDrDeliveryItems = Nothing

        Try   'Trap for errors retrieving the data row.

            'SQL string to retrieve the record with specified values.
            Dim strSql As String = "SELECT [" & FieldNamefldDeliveryID &
             "], [" & FieldNameID &
             "], [" & FieldNamefldKillNumber &
             "], [" & FieldNamefldTransactionID &
             "], [" & FieldNamefldProductDeliveryQty &
             "], [" & FieldNamefldDeliveryWeight &
             "], [" & FieldNamefldSide &
             "], [" & FieldNamefldDeliveryPrice &
             "] FROM [DeliveryItems]"

            'A list to store field name / parameter name pairs.
            Dim aslFieldParamPairs As New List(Of String)

            'Loop through the array of parameters, constructing the field name /
            'parameter name pairs.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A parameter whose Value is DBNull produces "= NULL", which under SQL Server's
                ' default null handling matches no rows.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name, unlike the Update methods, which
                ' remove it only from the start. For example, "@fldKillNumber" gives
                ' "[fldKillNumber] = @fldKillNumber".
                aslFieldParamPairs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            'If there are parameters for which values are to be supplied, add a WHERE
            'clause to the SQL.
            If aslFieldParamPairs.Count > 0 Then

                'Add a WHERE clause listing the field name / parameter name pairs using
                'the = operator.
                strSql = strSql & " WHERE " & Join(aslFieldParamPairs.ToArray, " AND ")

            End If

            'Create a connection object.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection.
                scConnection.Open()

                'Create a command object.
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    'Add the parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    'Create a data adapter.
                    Using daDeliveryItems As New SqlClient.SqlDataAdapter(scCommand)

                        'Create a table object.
                        Using dtDeliveryItems As New clsDbDeliveryItems.clsDtDeliveryItems

                            'Execute the command and retrieve the data row.
                            daDeliveryItems.Fill(dtDeliveryItems)

                            'Test for record found.
                            If dtDeliveryItems.Rows.Count > 0 Then

                                drDeliveryItems = CType(dtDeliveryItems.Rows(0), clsDbDeliveryItems.clsDrDeliveryItems)

                            End If    'Test for record found.

                        End Using  'Dispose of the table object.

                    End Using  'Dispose of the data adapter.

                End Using  'Dispose of the command object.

                'Close the connection.
                scConnection.Close()

            End Using  'Dispose of the connection.

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.GetDataRow: Error retrieving data from table ""DeliveryItems"": " &
             ex.Message, ex)

        End Try

        'Return the data row.
        Return drDeliveryItems

    End Function   'GetDataRow


    ''' <summary>
    ''' With no parameters there is no WHERE clause, and the first row of the whole table is
    ''' returned. Several matches return any one of them, and no match returns Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDbDeliveryItems.clsDrDeliveryItems
        '----------------------------------------------------------------------------------------
        ' Retrieves a data row containing values from a record in the DeliveryItems
        ' based on the parameter values. If the parameter is a string, uses a LIKE
        ' comparison.
        '----------------------------------------------------------------------------------------

        Dim drDeliveryItems As clsDbDeliveryItems.clsDrDeliveryItems = Nothing

        Try   'Trap for errors retrieving the data row.

            'SQL string to retrieve the record with specified values.
            Dim strSql As String = "SELECT [" & FieldNamefldDeliveryID &
             "], [" & FieldNameID &
             "], [" & FieldNamefldKillNumber &
             "], [" & FieldNamefldTransactionID &
             "], [" & FieldNamefldProductDeliveryQty &
             "], [" & FieldNamefldDeliveryWeight &
             "], [" & FieldNamefldSide &
             "], [" & FieldNamefldDeliveryPrice &
             "] FROM [DeliveryItems]"

            'A list to store field name / parameter name pairs.
            Dim aslFieldParamPairs As New List(Of String)

            'Loop through the array of parameters, constructing the field name /
            'parameter name pairs.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value when this method is called, and
                ' only a .NET String switches to LIKE. The caller supplies any wildcards. For
                ' example, Value "L%" on "@fldSide" gives "[fldSide] LIKE @fldSide". Without
                ' wildcards, LIKE must match the whole value.
                If TypeOf spParam.Value Is String Then
                    aslFieldParamPairs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslFieldParamPairs.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            'If there are parameters for which values are to be supplied, add a WHERE
            'clause to the SQL.
            If aslFieldParamPairs.Count > 0 Then

                'Add a WHERE clause listing the field name / parameter name pairs using
                'the = or LIKE operator.
                strSql = strSql & " WHERE " & Join(aslFieldParamPairs.ToArray, " AND ")

            End If

            'Create a connection object.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection.
                scConnection.Open()

                'Create a command object.
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    'Add the parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    'Create a data adapter.
                    Using daDeliveryItems As New SqlClient.SqlDataAdapter(scCommand)

                        'Create a table object.
                        Using dtDeliveryItems As New clsDbDeliveryItems.clsDtDeliveryItems

                            'Execute the command and retrieve the data row.
                            daDeliveryItems.Fill(dtDeliveryItems)

                            'Test for record found.
                            If dtDeliveryItems.Rows.Count > 0 Then

                                drDeliveryItems = CType(dtDeliveryItems.Rows(0), clsDbDeliveryItems.clsDrDeliveryItems)

                            End If    'Test for record found.

                        End Using  'Dispose of the table object.

                    End Using  'Dispose of the data adapter.

                End Using  'Dispose of the command object.

                'Close the connection.
                scConnection.Close()

            End Using  'Dispose of the connection.

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.GetDataRow: Error retrieving data from table ""DeliveryItems"": " &
             ex.Message, ex)

        End Try

        'Return the data row.
        Return drDeliveryItems

    End Function   'GetDataRowLike


    ''' <summary>
    ''' Both key values must match. Returns Nothing when no record has this key pair.
    ''' </summary>
    Friend Shared Function GetDataRow(lngfldDeliveryID As Long, intID As Integer) As clsDbDeliveryItems.clsDrDeliveryItems
        '----------------------------------------------------------------------------------------
        ' Retrieves a data row containing values from a record in the DeliveryItems table.
        ' Uses the primary key to retrieve the record.
        ' Parameters: Values for the primary key fields.
        ' Returns: clsDbDeliveryItems.clsDrDeliveryItems.
        ' If the record for the requested primary key is not found,
        ' returns Nothing.
        '----------------------------------------------------------------------------------------

        Dim drDeliveryItems As clsDbDeliveryItems.clsDrDeliveryItems = Nothing

        Try   'Trap for errors retrieving the data row.

            'SQL string to retrieve the record.
            Dim strSql As String = "SELECT [" & FieldNamefldDeliveryID &
             "], [" & FieldNameID &
             "], [" & FieldNamefldKillNumber &
             "], [" & FieldNamefldTransactionID &
             "], [" & FieldNamefldProductDeliveryQty &
             "], [" & FieldNamefldDeliveryWeight &
             "], [" & FieldNamefldSide &
             "], [" & FieldNamefldDeliveryPrice &
             "] FROM [DeliveryItems]" &
             " WHERE [" & FieldNamefldDeliveryID & "] = @" & FieldNamefldDeliveryID & " AND [" & FieldNameID & "] = @" & FieldNameID

            'Create a connection object.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection.
                scConnection.Open()

                'Create a command object.
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    'Add the parameters.
                    scCommand.Parameters.AddWithValue("@" & FieldNamefldDeliveryID, lngfldDeliveryID)
                    ' AddWithValue infers BigInt from Long and Int from Integer, which matches the
                    ' explicit types the Update methods give these keys.
                    scCommand.Parameters.AddWithValue("@" & FieldNameID, intID)

                    'Create a data adapter.
                    Using daDeliveryItems As New SqlClient.SqlDataAdapter(scCommand)

                        'Create a table object.
                        Using dtDeliveryItems As New clsDbDeliveryItems.clsDtDeliveryItems

                            'Execute the command and retrieve the data row.
                            daDeliveryItems.Fill(dtDeliveryItems)

                            'Test for record found.
                            If dtDeliveryItems.Rows.Count > 0 Then

                                drDeliveryItems = CType(dtDeliveryItems.Rows(0), clsDbDeliveryItems.clsDrDeliveryItems)

                            End If    'Test for record found.

                        End Using  'Dispose of the table object.

                    End Using  'Dispose of the data adapter.

                End Using  'Dispose of the command object.

                'Close the connection.
                scConnection.Close()

            End Using  'Dispose of the conection.

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.GetDataRow: Error retrieving data from table ""DeliveryItems"": " &
             ex.Message, ex)

        End Try

        'Return the data row.
        Return drDeliveryItems

    End Function   'GetDataRow


    ''' <summary>
    ''' Unlike the GetDataRow methods, no records yields an empty table, not Nothing. The table is
    ''' not disposed here, because it is returned and the caller owns it. All rows are loaded in no
    ''' set order.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDbDeliveryItems.clsDtDeliveryItems
        '-------------------------------------------------------------------------------------------
        ' Retrieves a data table containing all rows in the DeliveryItems table.
        ' Returns: clsDbDeliveryItems.clsDtDeliveryItems.
        '-------------------------------------------------------------------------------------------

        Dim dtDeliveryItems As clsDbDeliveryItems.clsDtDeliveryItems

        Try   'Trap for errors retrieving the data table.

            'SQL string to retrieve all records.
            Dim strSql As String = "SELECT [" & FieldNamefldDeliveryID &
             "], [" & FieldNameID &
             "], [" & FieldNamefldKillNumber &
             "], [" & FieldNamefldTransactionID &
             "], [" & FieldNamefldProductDeliveryQty &
             "], [" & FieldNamefldDeliveryWeight &
             "], [" & FieldNamefldSide &
             "], [" & FieldNamefldDeliveryPrice &
             "] FROM [DeliveryItems]"

            'Create a connection object.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection.
                scConnection.Open()

                'Create a command object.
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    'Create a data adapter.
                    Using daDeliveryItems As New SqlClient.SqlDataAdapter(scCommand)

                        'Create a table object.
                        dtDeliveryItems = New clsDbDeliveryItems.clsDtDeliveryItems

                        'Execute the command and fill the table.
                        daDeliveryItems.Fill(dtDeliveryItems)

                    End Using  'Dispose of the data adapter.

                End Using  'Dispose of the command.

                'Close the connection.
                scConnection.Close()

            End Using  'Dispose of the connection.

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " &
             ex.Message, ex)

        End Try

        'Return the data table.
        Return dtDeliveryItems

    End Function   'GetDataTable

#End Region


End Class   'clsDbDeliveryItems
