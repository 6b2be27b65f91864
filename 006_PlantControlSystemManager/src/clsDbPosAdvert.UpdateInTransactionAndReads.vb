Partial Friend NotInheritable Class clsDbPosAdvert

    '**********************************************************************************
    ' Column name constants for table "PosAdvert"
    '**********************************************************************************
    '

    '**********************************************************************************
    '** Update method
    '**********************************************************************************
    '
    ' Update data row in table "PosAdvert"
    ' Takes database transaction
    ' Parameters: 
    '   scConnection: SqlConnection object
    '   stTransaction: SqlTransaction object
    '   drRow: row to be updated
    ' Returns: Nothing
    '
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrPosAdvert)

        ' Update data row
        Try

            ' Define SQL statement
            Const strSQL As String = "UPDATE [PosAdvert] SET" & _
                                        " [AdvertLength] = @AdvertLength" & _
                                        ", [AdvertFrequency] = @AdvertFrequency" & _
                                        ", [AdvertDisplayCount] = @AdvertDisplayCount" & _
                                        ", [AdvertFileName] = @AdvertFileName" & _
                                        ", [AdvertEnabled] = @AdvertEnabled" & _
                                    " WHERE [AdvertGuid] = @AdvertGuid"

            ' Create the command object and parameters
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set timeout
                cmdTemp.CommandTimeout = 30

                ' Add parameters
                cmdTemp.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameAdvertGuid)
                ' The datetime column accepts only 1753-01-01 to 9999-12-31, so a
                ' DateTime.MinValue left in the row fails when the command runs. It is then
                ' wrapped by the catch below.
                cmdTemp.Parameters.Add("@AdvertLength", SqlDbType.DateTime).Value = drRow.Item(FieldNameAdvertLength)
                ' The value is taken from the row as is. The column allows no NULL, so a DBNull
                ' here makes the update fail.
                cmdTemp.Parameters.Add("@AdvertFrequency", SqlDbType.Float).Value = drRow.Item(FieldNameAdvertFrequency)
                ' The column is not nullable, so the row must hold an Int32 value, not DBNull.
                cmdTemp.Parameters.Add("@AdvertDisplayCount", SqlDbType.Int).Value = drRow.Item(FieldNameAdvertDisplayCount)
                ' No size is given, so the parameter takes its size from the value. DBNull is
                ' allowed here because the column is nullable.
                cmdTemp.Parameters.Add("@AdvertFileName", SqlDbType.VarChar).Value = drRow.Item(FieldNameAdvertFileName)
                ' The Boolean value from the row is sent as a bit.
                cmdTemp.Parameters.Add("@AdvertEnabled", SqlDbType.Bit).Value = drRow.Item(FieldNameAdvertEnabled)

                ' Execute query
                cmdTemp.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown unwrapped so the Exception catch below cannot turn it into an
            ' ApplicationException.
            Throw

        Catch ex As Exception
            ' Any failure is rethrown as an ApplicationException naming the method and table, with
            ' the original kept as the inner exception. If no row has the given AdvertGuid,
            ' nothing is changed and the call returns normally.
            Throw New System.ApplicationException("clsDbPosAdvert.Update: Error updating record in table ""PosAdvert"": " & ex.Message, ex)

        End Try

    End Sub

    ' Update data row (only specified columns) in table "PosAdvert"
    ' Takes database transaction
    ' Parameters: 
    '   scConnection: SqlConnection object
    '   stTransaction: SqlTransaction object
    '   guidAdvertGuid: primary key value
    '   aspParams: list of columns and values to update
    ' Returns: Nothing
    '
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidAdvertGuid As System.Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Update data row
        Try

            ' Create a list for the Set statements and parameters
            Dim lstSet As New List(Of String)

            ' Loop through the parameters adding to the list
            For Each spTemp As SqlClient.SqlParameter In aspParams

                ' Ensure parameter name has a leading @
                If spTemp.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)

                ' Add to the set list
                lstSet.Add("[" & spTemp.ParameterName.TrimStart("@"c) & "] = " & spTemp.ParameterName)

            Next

            ' Define SQL update statement
            Dim strSQL As String = "UPDATE [PosAdvert] SET " & String.Join(", ", lstSet.ToArray) & " WHERE [AdvertGuid] = @AdvertGuid"

            ' Create the command object
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set timeout
                cmdTemp.CommandTimeout = 30

                ' Add key parameter
                cmdTemp.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = guidAdvertGuid

                ' Add other parameters
                cmdTemp.Parameters.AddRange(aspParams)

                ' Execute query
                cmdTemp.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' As in the row-based overload, a thread abort passes through unwrapped.
            Throw

        Catch ex As Exception
            ' This also wraps the ApplicationException thrown for a parameter name without a
            ' leading '@'. Each parameter name must equal a column name plus '@', since the SET
            ' list is built from the names. Passing no parameters leaves an empty SET list, which
            ' the server rejects and which ends up here. A parameter named @AdvertGuid clashes
            ' with the key parameter already added.
            Throw New System.ApplicationException("clsDbPosAdvert.Update: Error updating record in table ""PosAdvert"": " & ex.Message, ex)

        End Try

    End Sub

    '**********************************************************************************
    '** GetDataRow methods
    '**********************************************************************************
    '
    ' To select the first row for this table and return it as a data row object
    ' Parameters: none
    ' Returns: data row object
    '
    Friend Shared Function GetDataRow() As clsDrPosAdvert

        ' Set return value to nothing
        GetDataRow = Nothing

        ' Get data row from database
        Try

            ' Define SQL statement
            Const strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert]"

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data table object
                        Using dtTemp As New clsDtPosAdvert

                            ' Fill data table
                            daTemp.Fill(dtTemp)

                            ' If we got a record, move to the return variable
                            If dtTemp.Rows.Count > 0 Then
                                ' Without an ORDER BY, "first" means whichever row the server
                                ' returns first, and that order is not fixed. The cast relies on
                                ' clsDtPosAdvert producing clsDrPosAdvert rows. When the table is
                                ' empty, the function returns Nothing.
                                GetDataRow = CType(dtTemp.Rows(0), clsDrPosAdvert)
                            End If

                        End Using

                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped.
            Throw

        Catch ex As Exception
            ' Connection and query errors reach the caller only as this ApplicationException, with
            ' the original as the inner exception.
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataRow: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

    End Function

    ' To select a single record or the first record for this table and return it as a data row object
    ' Parameters: array of sql parameters
    ' Returns: data row object
    ' Sample: "SELECT * FROM table WHERE (id = @id) AND (description LIKE @description)"
    '
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosAdvert

        ' Set return value to nothing
        GetDataRow = Nothing

        ' Get data row from database
        Try

            ' Create a list for the WHERE statements and parameters
            Dim lstWhere As New List(Of String)

            ' Define SQL statement
            Dim strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert]"

            ' Loop through the parameters adding to the list
            For Each spTemp As SqlClient.SqlParameter In aspParams

                ' Ensure parameter name has a leading @
                If spTemp.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)

                ' Add to the where list
                lstWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)

            Next

            ' If we have any where parameters, append to the SQL statement
            If lstWhere.Count > 0 Then
                ' Each parameter becomes one equality, joined with AND. For example,
                ' @AdvertEnabled and @AdvertDisplayCount give " WHERE [AdvertEnabled] =
                ' @AdvertEnabled AND [AdvertDisplayCount] = @AdvertDisplayCount". With no
                ' parameters there is no WHERE, and the first row of the whole table is returned.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Add the where parameters
                    cmdTemp.Parameters.AddRange(aspParams)

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data table object
                        Using dtTemp As New clsDtPosAdvert

                            ' Fill data table
                            daTemp.Fill(dtTemp)

                            ' If we got a record, move to the return variable
                            If dtTemp.Rows.Count > 0 Then
                                ' With filters, the first matching row is returned, or Nothing
                                ' when nothing matches. With several matches, which one comes
                                ' first is not fixed.
                                GetDataRow = CType(dtTemp.Rows(0), clsDrPosAdvert)
                            End If

                        End Using

                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped.
            Throw

        Catch ex As Exception
            ' This also wraps the ApplicationException thrown for a parameter name without a
            ' leading '@', so that message appears after this prefix.
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataRow: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

    End Function

    ' To select a single record or the first record for this table and return it as a data row object
    ' Parameters: array of sql parameters
    ' Returns: data row object
    ' Sample: "SELECT * FROM table WHERE (id = @id) AND (description LIKE @description)"
    '
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosAdvert

        ' Set return value to nothing
        GetDataRowLike = Nothing

        ' Get data row from database
        Try

            ' Create a list for the WHERE statements and parameters
            Dim lstWhere As New List(Of String)

            ' Define SQL statement
            Dim strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert]"

            ' Loop through the parameters adding to the list
            For Each spTemp As SqlClient.SqlParameter In aspParams

                ' Ensure parameter name has a leading @
                If spTemp.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)

                ' Add to the where list
                If TypeOf spTemp.Value Is String Then
                    ' Only a parameter whose Value is a .NET String is matched with LIKE, so the
                    ' caller supplies any wildcards, for example "ad%" to match names starting
                    ' with "ad". A string with no % or _ behaves like an exact match.
                    lstWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] LIKE " & spTemp.ParameterName)
                Else
                    ' Every other value, including Guid, Boolean, numbers, DateTime and DBNull, is
                    ' matched with "=". A DBNull value compares to NULL and matches no row.
                    lstWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)
                End If

            Next

            ' If we have any where parameters, append to the SQL statement
            If lstWhere.Count > 0 Then
                ' For example, a string @AdvertFileName and a Boolean @AdvertEnabled give " WHERE
                ' [AdvertFileName] LIKE @AdvertFileName AND [AdvertEnabled] = @AdvertEnabled".
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Add the where parameters
                    cmdTemp.Parameters.AddRange(aspParams)

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data table object
                        Using dtTemp As New clsDtPosAdvert

                            ' Fill data table
                            daTemp.Fill(dtTemp)

                            ' If we got a record, move to the return variable
                            If dtTemp.Rows.Count > 0 Then
                                ' Same rules as GetDataRow: the first match in server order, or
                                ' Nothing.
                                GetDataRowLike = CType(dtTemp.Rows(0), clsDrPosAdvert)
                            End If

                        End Using

                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped.
            Throw

        Catch ex As Exception
            ' This also covers a parameter name missing its '@' and a server error such as a
            ' column name that does not exist.
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataRow: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

    End Function

    ' To select a single record for this table by primary key and return it as a data row object
    ' Parameters: primary key
    ' Returns: data row object
    '
    Friend Shared Function GetDataRow(ByVal guidAdvertGuid As System.Guid) As clsDrPosAdvert

        ' Set return value to nothing
        GetDataRow = Nothing

        ' Get data row from database
        Try

            ' Define SQL statement
            Const strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert]" & _
                                     " WHERE [AdvertGuid] = @AdvertGuid"

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Add the where parameters
                    cmdTemp.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data table object
                        Using dtTemp As New clsDtPosAdvert

                            ' Fill data table
                            daTemp.Fill(dtTemp)

                            ' If we got a record, move to the return variable
                            If dtTemp.Rows.Count > 0 Then
                                ' AddWithValue infers UniqueIdentifier from the Guid. Since
                                ' AdvertGuid is the key, at most one row can match. If none
                                ' matches, the function returns Nothing.
                                GetDataRow = CType(dtTemp.Rows(0), clsDrPosAdvert)
                            End If

                        End Using

                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped.
            Throw

        Catch ex As Exception
            ' An unreachable server or a timeout after 30 seconds arrives here and is wrapped.
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataRow: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

    End Function

    '**********************************************************************************
    '** GetDataTable methods
    '**********************************************************************************
    '
    ' To select all records for this table and return them as a data table object
    ' Parameters: none
    ' Returns: data table object
    '
    Friend Shared Function GetDataTable() As clsDtPosAdvert

        ' Get data table from database
        Try

            ' Define SQL statement
            Const strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert]"

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data table object
                        GetDataTable = New clsDtPosAdvert

                        ' Fill data table
                        daTemp.Fill(GetDataTable)
                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' On success the table is never Nothing. With no rows, it is returned empty.
            Throw

        Catch ex As Exception
            ' Connection and query errors are wrapped, with the original kept as the inner
            ' exception.
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

        End Try

    End Function

    ' To select all records for this table and return them as a data table object
    ' Parameters: strOrderBy -> Comma separated list of fields to sort by, including ASC or DESC
    ' Returns: data table object
    '
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPosAdvert

        ' Get data table from database
        Try

            ' Define SQL statement
            Dim strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data table object
                        GetDataTableSort = New clsDtPosAdvert

                        ' Fill data table
                        daTemp.Fill(GetDataTableSort)
                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped.
            Throw

        Catch ex As Exception
            ' strOrderBy is inserted into the statement as plain text, so it must be valid SQL
            ' after "ORDER BY", such as "[AdvertDisplayCount] DESC, [AdvertFileName] ASC".
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

        End Try

    End Function

    ' To select records for this table using parameters and return them as a data table object
    ' Parameters: array of sql parameters
    ' Returns: data table object
    ' Sample: "SELECT * FROM table WHERE (id = @id) AND (description LIKE @description)"
    '
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosAdvert

        ' Get data table from database
        Try

            ' Create a list for the WHERE statements and parameters
            Dim lstWhere As New List(Of String)

            ' Define SQL statement
            Dim strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert]"

            ' Loop through the parameters adding to the list
            For Each spTemp As SqlClient.SqlParameter In aspParams

                ' Ensure parameter name has a leading @
                If spTemp.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)

                ' Add to the where list
                lstWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)

            Next

            ' If we have any where parameters, append to the SQL statement
            If lstWhere.Count > 0 Then
                ' The filters are equality only, even for strings. Use GetDataTableLike for
                ' pattern matching.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Add the where parameters
                    cmdTemp.Parameters.AddRange(aspParams)

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data table object
                        GetDataTable = New clsDtPosAdvert

                        ' Fill data table
                        daTemp.Fill(GetDataTable)
                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped.
            Throw

        Catch ex As Exception
            ' This also wraps the error raised when a parameter name, minus its '@', is not a
            ' column of the table.
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

        End Try

    End Function

    ' To select records for this table using parameters and return them as a data table object. Sorted as specified.
    ' Parameters: strOrderBy -> Comma separated list of fields to sort by, including ASC or DESC
    ' Parameters: array of sql parameters
    ' Returns: data table object
    ' Sample: "SELECT * FROM table WHERE (id = @id) AND (description LIKE @description)"
    '
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosAdvert

        ' Get data table from database
        Try

            ' Create a list for the WHERE statements and parameters
            Dim lstWhere As New List(Of String)

            ' Define SQL statement
            Dim strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert]"

            ' Loop through the parameters adding to the list
            For Each spTemp As SqlClient.SqlParameter In aspParams

                ' Ensure parameter name has a leading @
                If spTemp.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)

                ' Add to the where list
                lstWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)

            Next

            ' If we have any where parameters, append to the SQL statement
            If lstWhere.Count > 0 Then
                ' The WHERE clause must be appended before ORDER BY, or the statement is not valid
                ' SQL.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Add Order By
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Add the where parameters
                    cmdTemp.Parameters.AddRange(aspParams)

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data table object
                        GetDataTableSort = New clsDtPosAdvert

                        ' Fill data table
                        daTemp.Fill(GetDataTableSort)
                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped.
            Throw

        Catch ex As Exception
            ' This covers both an invalid filter parameter and an invalid strOrderBy.
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

        End Try

    End Function

    ' To select records for this table using parameters and return them as a data table object. Uses like statements.
    ' Parameters: array of sql parameters
    ' Returns: data table object
    ' Sample: "SELECT * FROM table WHERE (id = @id) AND (description LIKE @description)"
    '
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosAdvert

        ' Get data table from database
        Try

            ' Create a list for the WHERE statements and parameters
            Dim lstWhere As New List(Of String)

            ' Define SQL statement
            Dim strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert]"

            ' Loop through the parameters adding to the list
            For Each spTemp As SqlClient.SqlParameter In aspParams

                ' Ensure parameter name has a leading @
                If spTemp.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)

                ' Add to the where list
                If TypeOf spTemp.Value Is String Then
                    lstWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] LIKE " & spTemp.ParameterName)
                Else
                    lstWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)
                End If

            Next

            ' If we have any where parameters, append to the SQL statement
            If lstWhere.Count > 0 Then
                ' String parameters become LIKE conditions and all others become "=", all joined
                ' with AND. With no parameters, every row is returned.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Add the where parameters
                    cmdTemp.Parameters.AddRange(aspParams)

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data table object
                        GetDataTableLike = New clsDtPosAdvert

                        ' Fill data table
                        daTemp.Fill(GetDataTableLike)
                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped.
            Throw

        Catch ex As Exception
            ' This also wraps the ApplicationException thrown for a parameter name without a
            ' leading '@'.
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

        End Try

    End Function

    ' To select records for this table using parameters and return them as a data table object. Sorted as specified. Uses like statements.
    ' Parameters: strOrderBy -> Comma separated list of fields to sort by, including ASC or DESC
    ' Parameters: array of sql parameters
    ' Returns: data table object
    ' Sample: "SELECT * FROM table WHERE (id = @id) AND (description LIKE @description)"
    '
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosAdvert

        ' Get data table from database
        Try

            ' Create a list for the WHERE statements and parameters
            Dim lstWhere As New List(Of String)

            ' Define SQL statement
            Dim strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert]"

            ' Loop through the parameters adding to the list
            For Each spTemp As SqlClient.SqlParameter In aspParams

                ' Ensure parameter name has a leading @
                If spTemp.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)

                ' Add to the where list
                If TypeOf spTemp.Value Is String Then
                    lstWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] LIKE " & spTemp.ParameterName)
                Else
                    lstWhere.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)
                End If

            Next

            ' If we have any where parameters, append to the SQL statement
            If lstWhere.Count > 0 Then
                ' The WHERE clause must come before the ORDER BY appended next.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Add Order By
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Add the where parameters
                    cmdTemp.Parameters.AddRange(aspParams)

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data table object
                        GetDataTableLikeSort = New clsDtPosAdvert

                        ' Fill data table
                        daTemp.Fill(GetDataTableLikeSort)
                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped.
            Throw

        Catch ex As Exception
            ' This covers both an invalid filter parameter and an invalid strOrderBy.
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

        End Try

    End Function

    ' To select a single record or the first record for this table and return it as a data table object
    ' Parameters: primary key
    ' Returns: data table object
    '
    Friend Shared Function GetDataTable(ByVal guidAdvertGuid As System.Guid) As clsDtPosAdvert

        ' Get data table from database
        Try

            ' Define SQL statement
            Const strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert]" & _
                                     " WHERE [AdvertGuid] = @AdvertGuid"

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Add the where parameters
                    cmdTemp.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data table object
                        GetDataTable = New clsDtPosAdvert

                        ' Fill data table
                        daTemp.Fill(GetDataTable)

                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' The key matches at most one row. If none matches, the table is returned empty, not
            ' Nothing.
            Throw

        Catch ex As Exception
            ' Connection and query errors are wrapped, with the original kept as the inner
            ' exception.
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

    End Function

    ' To select a single record for this table by the primary key and return it as a data table object. Sorted as specified.
    ' Parameters: strOrderBy -> Comma separated list of fields to sort by, including ASC or DESC
    ' Parameters: primary key
    ' Returns: data table object
    '
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidAdvertGuid As System.Guid) As clsDtPosAdvert

        ' Get data table from database
        Try

            ' Define SQL statement
            Dim strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert]" & _
                                     " WHERE [AdvertGuid] = @AdvertGuid ORDER BY " & OrderByTerm(strOrderBy)

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Add the where parameters
                    cmdTemp.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data table object
                        GetDataTableSort = New clsDtPosAdvert

                        ' Fill data table
                        daTemp.Fill(GetDataTableSort)

                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Sorting at most one row changes nothing, but strOrderBy must still be valid SQL or
            ' the query fails.
            Throw

        Catch ex As Exception
            ' This also wraps the server error caused by an invalid strOrderBy.
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

    End Function

    '**********************************************************************************
    '** GetDataSet methods
    '**********************************************************************************
    '
    ' To select all records for this table and return them as a data set object
    ' Parameters: none
    ' Returns: data set object
    '
    Friend Shared Function GetDataSet() As clsDsPosAdvert

        ' Get data set from database
        Try

            ' Define SQL statement
            Const strSQL As String = "SELECT [AdvertGuid]" & _
                                        ", [AdvertLength]" & _
                                        ", [AdvertFrequency]" & _
                                        ", [AdvertDisplayCount]" & _
                                        ", [AdvertFileName]" & _
                                        ", [AdvertEnabled]" & _
                                     " FROM [PosAdvert]"

            ' Create connection object
            Using cnTemp As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                cnTemp.Open()

                ' Create the command object
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' Set timeout
                    cmdTemp.CommandTimeout = 30

                    ' Create the data adapter object
                    Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)

                        ' Create the data set object
                        GetDataSet = New clsDsPosAdvert

                        ' Fill data table
                        daTemp.Fill(GetDataSet, "PosAdvert")
                    End Using

                End Using

                ' Close database connection
                cnTemp.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' Fill puts the rows into the data set table named "PosAdvert". It uses the matching
            ' table already in clsDsPosAdvert, or creates one with that name if none exists.
            Throw

        Catch ex As Exception
            ' Connection and query errors are wrapped, with the original kept as the inner
            ' exception.
            Throw New System.ApplicationException("clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

        End Try

    End Function

End Class
