' Reads rows of the TransactionPC table into typed data containers. Data sets are read on a
' connection each method opens itself, while single rows and data tables are read on a connection
' the caller supplies. Every method selects the same four columns. The filtered overloads turn
' each SqlParameter into a WHERE condition named after the parameter without its '@', and the Like
' variants compare string values with LIKE instead of '='. Sorted variants append an ORDER BY
' clause only after SafeOrderBy has checked it against a pattern of field names, and failures
' other than a thread abort are rethrown as ApplicationException with the original error inside.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbTransactionPC

#Region "GetDataSet() functions"

    ''' <summary>
    ''' Returns every matching row in a new clsDsTransactionPC under the table name "TransactionPC",
    ''' opening and closing its own connection from Connection.PcsConnectionString. Each parameter
    ''' name must be a column name prefixed with '@', and the conditions are joined with AND, so all
    ''' of them must hold. With no parameters the query has no WHERE clause and returns the whole
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsTransactionPC
        Try
            Dim strSql As String
            ' Holds one condition per parameter, in the same order as aspParams.
            Dim aList As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                ", [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            For Each aspParam As SqlParameter In aspParams
                ' Names are checked before any SQL is sent. The ApplicationException thrown here
                ' is caught by the Catch below and wrapped again, so callers see it with the
                ' method prefix in front.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                     "Parameter: " & aspParam.ParameterName)
                End If
                ' The column name is taken from the parameter name itself, so
                ' "@fldTransactionPCName" yields "[fldTransactionPCName] = @fldTransactionPCName".
                ' Trim removes '@' from both ends of the name. A parameter whose Value is Nothing
                ' or DBNull still produces '=', which matches no row under SQL Server's default
                ' ANSI_NULLS setting.
                aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                 aspParam.ParameterName)
            Next
            ' Without this guard an empty parameter list would leave a bare WHERE, and the
            ' statement would fail to parse.
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' The connection is opened, used and disposed within this call, so the returned data
            ' set is disconnected from the database.
            Using scDB As New SqlClient.SqlConnection( _
             Connection.PcsConnectionString)
                scDB.Open()
                Using scCmd As New SqlClient.SqlCommand(strSql, scDB)
                    ' Thirty seconds bounds each query; a slower query fails with a timeout
                    ' SqlException, which the Catch wraps.
                    scCmd.CommandTimeout = 30
                    ' The same parameter objects whose names built the WHERE text are bound here,
                    ' so every placeholder in strSql has a value.
                    scCmd.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        ' The result object is created just before Fill. If Fill throws, the error
                        ' propagates through the Catch and no partly filled object reaches the
                        ' caller.
                        GetDataSet = New clsDsTransactionPC
                        daAdapter.Fill(GetDataSet, "TransactionPC")
                    End Using
                End Using
                scDB.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on as is instead of being wrapped in ApplicationException
            ' like other errors.
            Throw
        Catch ex As Exception
            ' Every other failure, including the parameter-name check above, becomes an
            ' ApplicationException whose message names the method and table and whose
            ' InnerException keeps the original error.
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters like the parameter overload of GetDataSet and then sorts the result. strOrderBy must
    ''' pass SafeOrderBy. For example, "fldTransactionPCName DESC, fldTransactionPC" is accepted,
    ''' while Nothing or an empty string raises an exception before any connection is opened.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
     ParamArray aspParams() As SqlParameter) As clsDsTransactionPC
        Try
            Dim strSql As String
            Dim aList As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                ", [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                     "Parameter: " & aspParam.ParameterName)
                End If
                aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                 aspParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' ORDER BY has to follow WHERE in the statement, so it is added only after the
            ' conditions. A sort list cannot be sent as a query parameter, which is why the text
            ' is checked by SafeOrderBy and concatenated instead.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
            Using scDB As New SqlClient.SqlConnection( _
             Connection.PcsConnectionString)
                scDB.Open()
                Using scCmd As New SqlClient.SqlCommand(strSql, scDB)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetDataSetSort = New clsDsTransactionPC
                        daAdapter.Fill(GetDataSetSort, "TransactionPC")
                    End Using
                End Using
                scDB.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsTransactionPC
        Try
            Dim strSql As String
            Dim aList As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                ", [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                     "Parameter: " & aspParam.ParameterName)
                End If
                ' The choice follows the runtime type of Value, not the parameter's SqlDbType, so
                ' a number held in a String is compared with LIKE.
                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                     aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                     aspParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scDB As New SqlClient.SqlConnection( _
             Connection.PcsConnectionString)
                scDB.Open()
                Using scCmd As New SqlClient.SqlCommand(strSql, scDB)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetDataSetLike = New clsDsTransactionPC
                        daAdapter.Fill(GetDataSetLike, "TransactionPC")
                    End Using
                End Using
                scDB.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE rules of GetDataSetLike with the sorting of GetDataSetSort: the conditions
    ''' come first, then the checked sort clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
     ParamArray aspParams() As SqlParameter) As clsDsTransactionPC
        Try
            Dim strSql As String
            Dim aList As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                ", [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                     "Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                     aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                     aspParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' An unacceptable strOrderBy throws here, inside the Try, so it reaches the caller
            ' wrapped in this method's ApplicationException.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
            Using scDB As New SqlClient.SqlConnection( _
             Connection.PcsConnectionString)
                scDB.Open()
                Using scCmd As New SqlClient.SqlCommand(strSql, scDB)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetDataSetLikeSort = New clsDsTransactionPC
                        daAdapter.Fill(GetDataSetLikeSort, "TransactionPC")
                    End Using
                End Using
                scDB.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads by a single key value with the filter fixed to [fldTransactionPC], so callers need not
    ''' build SqlParameter objects. The returned object is never Nothing; a key that matches nothing
    ''' simply leaves it without rows.
    ''' </summary>
    Friend Shared Function GetDataSet(strfldTransactionPC As String) As clsDsTransactionPC

        Try
            Dim strSql As String
            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                ", [fldTransactionPCIsRequestPC] FROM [TransactionPC] WHERE [fldTransactionPC] = " & _
                "@fldTransactionPC"
            Using scDB As New SqlClient.SqlConnection( _
             Connection.PcsConnectionString)
                scDB.Open()
                Using scCmd As New SqlClient.SqlCommand(strSql, scDB)
                    scCmd.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET String. A key of Nothing is
                    ' treated as a value that was not supplied rather than as NULL, so the command
                    ' fails, and the error is wrapped by the Catch.
                    scCmd.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetDataSet = New clsDsTransactionPC
                        daAdapter.Fill(GetDataSet, "TransactionPC")
                    End Using
                End Using
                scDB.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Applies the same equality filter on the key and appends the checked sort order. The ORDER BY
    ''' only affects the result when several rows share the same fldTransactionPC value.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, _
     strfldTransactionPC As String) As clsDsTransactionPC

        Try
            Dim strSql As String
            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                ", [fldTransactionPCIsRequestPC] FROM [TransactionPC] WHERE [fldTransactionPC] = " & _
                "@fldTransactionPC ORDER BY " & SafeOrderBy(strOrderBy)
            Using scDB As New SqlClient.SqlConnection( _
             Connection.PcsConnectionString)
                scDB.Open()
                Using scCmd As New SqlClient.SqlCommand(strSql, scDB)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetDataSetSort = New clsDsTransactionPC
                        daAdapter.Fill(GetDataSetSort, "TransactionPC")
                    End Using
                End Using
                scDB.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetRecord() functions"

    ''' <summary>
    ''' Runs the same keyed query as the String overload of GetDataSet and returns a full data set.
    ''' Only the method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(strfldTransactionPC As String) As clsDsTransactionPC

        Try
            Dim strSql As String
            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                ", [fldTransactionPCIsRequestPC] FROM [TransactionPC] WHERE [fldTransactionPC] = " & _
                "@fldTransactionPC"
            Using scDB As New SqlClient.SqlConnection( _
             Connection.PcsConnectionString)
                scDB.Open()
                Using scCmd As New SqlClient.SqlCommand(strSql, scDB)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetRecord = New clsDsTransactionPC
                        daAdapter.Fill(GetRecord, "TransactionPC")
                    End Using
                End Using
                scDB.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetRecord: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Sends the same SQL as the parameter overload of GetDataSet. Nothing here limits the row
    ''' count, so the result can hold zero, one or many rows.
    ''' </summary>
    Friend Shared Function GetRecord(ParamArray aspParams() As SqlParameter) As clsDsTransactionPC

        Try
            Dim strSql As String
            Dim aList As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                ", [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                     "Parameter: " & aspParam.ParameterName)
                End If
                aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                 aspParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scDB As New SqlClient.SqlConnection( _
             Connection.PcsConnectionString)
                scDB.Open()
                Using scCmd As New SqlClient.SqlCommand(strSql, scDB)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetRecord = New clsDsTransactionPC
                        daAdapter.Fill(GetRecord, "TransactionPC")
                    End Using
                End Using
                scDB.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetRecord: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Applies the LIKE-or-equals rule of GetDataSetLike and returns every matching row in a new
    ''' data set. With no parameters, it returns the whole table.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ParamArray aspParams() As SqlParameter) As clsDsTransactionPC
        Try
            Dim strSql As String
            Dim aList As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                ", [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                     "Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                     aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                     aspParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scDB As New SqlClient.SqlConnection( _
             Connection.PcsConnectionString)
                scDB.Open()
                Using scCmd As New SqlClient.SqlCommand(strSql, scDB)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetRecordLike = New clsDsTransactionPC
                        daAdapter.Fill(GetRecordLike, "TransactionPC")
                    End Using
                End Using
                scDB.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetRecord: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetDataRow() functions"

    ''' <summary>
    ''' Reads a single row from the TransactionPC table and returns its values in a clsDrTransactionPC data row.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object to the PCS database</param>
    ''' <returns>clsDrTransactionPC</returns>
    ''' <remarks>If there are no records to be read, Nothing is returned.</remarks>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection) As clsDrTransactionPC

        ' Set first because the only other assignment sits inside the row-count check below.
        GetDataRow = Nothing
        Try
            Dim strSql As String
            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                        ", [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            ' The caller owns scConnection; it is used here but never opened, closed or disposed.
            ' SqlDataAdapter.Fill opens a closed connection for the duration of the call and
            ' closes it again, and it leaves an already open connection open.
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)

                scCmd.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    Using dtTransactionPC As New clsDtTransactionPC
                        daAdapter.Fill(dtTransactionPC)
                        If dtTransactionPC.Rows.Count > 0 Then
                            ' Only the first row is kept. Because the query has no WHERE and no
                            ' ORDER BY, which row that is depends on the order the server returns
                            ' them; any further rows are discarded.
                            GetDataRow = CType(dtTransactionPC.Rows(0), clsDrTransactionPC)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataRow: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads a single row from the TransactionPC table and returns its values in a clsDrTransactionPC data row.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object to the PCS database</param>
    ''' <param name="aspParams">An array of SqlClient.SqlParameter objects.</param>
    ''' <returns>clsDrTransactionPC</returns>
    ''' <remarks>If there are no records to be read, Nothing is returned.</remarks>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, _
     ParamArray aspParams() As SqlClient.SqlParameter) As clsDrTransactionPC

        GetDataRow = Nothing
        Try

            Dim strSql As String
            Dim aList As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                        ", [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            ' Uses the same '@' check and equality conditions as the data-set overloads, but runs
            ' on the caller's connection. If several rows match, only the first one the server
            ' returns is kept.
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                     "Parameter: " & aspParam.ParameterName)
                End If
                aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                 aspParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)

                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    Using dtTransactionPC As New clsDtTransactionPC
                        daAdapter.Fill(dtTransactionPC)
                        If dtTransactionPC.Rows.Count > 0 Then
                            GetDataRow = CType(dtTransactionPC.Rows(0), clsDrTransactionPC)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataRow: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Single-row form of the LIKE filter: string values are matched with LIKE, others with '=',
    ''' and the first matching row is returned, or Nothing if none matches. A pattern such as "%"
    ''' matches every non-null value, so the row returned then depends only on the server's order.
    ''' </summary>
    Friend Shared Function GetDataRowLike(scConnection As SqlClient.SqlConnection, _
     ParamArray aspParams() As SqlClient.SqlParameter) As clsDrTransactionPC

        GetDataRowLike = Nothing
        Try

            Dim strSql As String
            Dim aList As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                        ", [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                     "Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                     aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                     aspParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)

                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    Using dtTransactionPC As New clsDtTransactionPC
                        daAdapter.Fill(dtTransactionPC)
                        If dtTransactionPC.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtTransactionPC.Rows(0), clsDrTransactionPC)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataRow: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads a single row from the TransactionPC table and returns its values in a clsDrTransactionPC data row.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object to the PCS database</param>
    ''' <returns>clsDrTransactionPC</returns>
    ''' <remarks>If there are no records to be read, Nothing is returned.</remarks>
    Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, _
     strfldTransactionPC As String) As clsDrTransactionPC

        GetDataRow = Nothing
        Try
            Dim strSql As String
            ' Filtering on [fldTransactionPC] limits the rows to that key, and the first of them
            ' is taken below.
            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                        ", [fldTransactionPCIsRequestPC] FROM [TransactionPC] WHERE [fldTransactionPC] = " & _
                        "@fldTransactionPC"

            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)

                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    Using dtTransactionPC As New clsDtTransactionPC
                        daAdapter.Fill(dtTransactionPC)
                        If dtTransactionPC.Rows.Count > 0 Then
                            GetDataRow = CType(dtTransactionPC.Rows(0), clsDrTransactionPC)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataRow: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetDataTable() functions"

    ''' <summary>
    ''' Reads all rows from the TransactionPC table and returns its values in a clsDtTransactionPC data table.
    ''' </summary>
    ''' <param name="scConnection">A SqlClient.SqlConnection object to the PCS database</param>
    ''' <returns>clsDtTransactionPC</returns>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection) As clsDtTransactionPC

        Try
            Dim strSql As String
            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                        ", [fldTransactionPCIsRequestPC] FROM [TransactionPC]"

            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)

                scCmd.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    ' This is the only assignment to the result. It happens before Fill, so a
                    ' normal return always yields a table, empty if TransactionPC has no rows.
                    GetDataTable = New clsDtTransactionPC
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads all rows from the TransactionPC table and returns its values in a clsDtTransactionPC data table.
    ''' </summary>
    ''' <param name="strOrderBy">A string containing a comma delimited list of fields to sort by.</param>
    ''' <param name="scConnection">A SqlClient.SqlConnection object to the PCS database</param>
    ''' <returns>clsDtTransactionPC</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, scConnection As SqlClient.SqlConnection) As clsDtTransactionPC

        Try
            Dim strSql As String
            ' SafeOrderBy runs while the SQL text is built, so an unacceptable sort string fails
            ' before the command is created and surfaces as this method's wrapped
            ' ApplicationException.
            strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive]" & _
                        ", [fldTransactionPCIsRequestPC] FROM [TransactionPC] ORDER BY " & _
                        SafeOrderBy(strOrderBy)

            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)

                scCmd.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    GetDataTableSort = New clsDtTransactionPC
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data " & _
             "from table ""TransactionPC"": " & ex.Message, ex)
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Accepts only a comma delimited list of field names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' Each item is a run of word characters, square brackets and dots, optionally followed by
        ' whitespace and ASC or DESC in any letter case, and items are separated by commas. For
        ' example, "[fldTransactionPCName] desc, fldTransactionPC" passes. "fldTransactionPCName
        ' DESCENDING", "LEN(fldTransactionPCName)" and an empty string fail, because other words,
        ' parentheses and empty items are outside the pattern.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, _
         "^\s*[\w\[\]\.]+(\s+(ASC|DESC))?(\s*,\s*[\w\[\]\.]+(\s+(ASC|DESC))?)*\s*$", _
         RegexOptions.IgnoreCase) Then
            ' Nothing is tested first with OrElse, so Regex.IsMatch is never called with Nothing.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' The accepted text is returned unchanged, so the ORDER BY clause holds exactly what the
        ' caller passed, surrounding whitespace included.
        Return strOrderBy
    End Function

End Class
