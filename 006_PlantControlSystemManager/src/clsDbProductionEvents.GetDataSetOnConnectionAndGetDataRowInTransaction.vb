' Reads rows of the ProductionEvents table into typed containers: a whole typed DataSet, a typed
' DataTable or a single typed row. Every query selects the same five columns. Each filter comes
' either from one key value bound as @fldProductionEventID or from caller-supplied SqlParameters
' whose names double as column names; these are joined with AND and compared by =, or by LIKE for
' string values in the Like variants. Sort variants append an ORDER BY clause that SafeOrderBy
' checks against the column list first. Row and DataTable readers run inside the caller's
' SqlTransaction, while the DataSet readers use the bare connection.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsDbProductionEvents

Partial Friend NotInheritable Class clsDbProductionEvents

#Region "Table Methods"

#Region "Get Data sets"

    ' ************************************************************
    ' * Function GetDataSet
    ' * Returns all records from the ProductionEvents table
    ' Returns: Typed DataSet
    ' ************************************************************
    Friend Shared Function GetDataSet( _
       ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter _
       ) As clsDsProductionEvents

        ' Returns every row when aspParams is empty, otherwise only rows matching all parameters
        ' at once. For example, parameters @fldOperatorCode and @fldProductionEventAcknowledged
        ' produce WHERE [fldOperatorCode] = @fldOperatorCode AND [fldProductionEventAcknowledged]
        ' = @fldProductionEventAcknowledged.
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim strParamList As New List(Of String)
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"

            ' Add WHERE clause using parameter list.
            ' Note: This logic assumes the SqlParameter.ParameterNames are named 
            ' the same as the table field names that they filter. 
            ' For example: WHERE [field1] = @field1 AND [field2] = @field2

            For Each aspParam In aspParams
                ' The name check runs before any SQL is built, so one badly named parameter aborts
                ' the whole query. The ApplicationException raised here is caught by the general
                ' handler below and comes back wrapped inside a second ApplicationException.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Trim strips '@' from both ends of the name to get the column, so
                ' @fldOperatorCode becomes [fldOperatorCode] = @fldOperatorCode. The parameter
                ' name must therefore spell a real column of the table, or the server rejects the
                ' statement.
                strParamList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' With no parameters the list stays empty and no WHERE is appended, so the call
            ' returns the whole table.
            If strParamList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds; a query that runs longer raises a timeout error,
                ' which ends up in the wrapped ApplicationException below.
                scmdCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects to this command. ADO.NET
                ' will not add a parameter that already belongs to another command's collection,
                ' so reusing the same objects in a later call fails with an ArgumentException.
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSet = New clsDsProductionEvents

                    ' The table name makes the rows go into the DataTable named ProductionEvents
                    ' inside the dataset instead of the default name Table. Fill opens a closed
                    ' connection and closes it again afterwards, but leaves an open one open. No
                    ' transaction is set on this command, so the call fails if the connection has
                    ' a pending local transaction.
                    sdaAdapter.Fill(GetDataSet, "ProductionEvents")
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, so callers see the abort itself rather than
            ' an ApplicationException.
            Throw

        Catch expError As Exception
            ' Every other error is wrapped here, with the original kept as InnerException so that
            ' its details and stack stay reachable. This includes the '@' check above, SQL errors
            ' and timeouts.
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

    ' ************************************************************
    ' * Function GetDataSetSort
    ' * Returns all records from the ProductionEvents table
    ' Returns: Typed DataSet
    ' ************************************************************
    Friend Shared Function GetDataSetSort( _
       ByVal strOrderBy As String, _
       ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter _
       ) As clsDsProductionEvents

        ' The filter is built the same way as in GetDataSet, and then ORDER BY is appended after
        ' the WHERE clause, which is the clause order SQL requires.
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim strParamList As New List(Of String)
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"

            ' Add WHERE clause using parameter list.
            ' Note: This logic assumes the SqlParameter.ParameterNames are named 
            ' the same as the table field names that they filter. 
            ' For example: WHERE [field1] = @field1 AND [field2] = @field2

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                strParamList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If strParamList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            ' SafeOrderBy throws for any term it cannot match to a column, so a bad sort string
            ' fails before the command is created. A sort order is required here, because an empty
            ' string is rejected.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetSort = New clsDsProductionEvents

                    sdaAdapter.Fill(GetDataSetSort, "ProductionEvents")
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

    ' ************************************************************
    ' * Function GetDataSetLike
    ' * Returns all records from the ProductionEvents table
    ' Returns: Typed DataSet
    ' ************************************************************
    Friend Shared Function GetDataSetLike( _
       ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter _
       ) As clsDsProductionEvents

        ' Works like the parameter overload of GetDataSet, except that each string-valued
        ' parameter becomes a LIKE condition instead of an equality.
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim strParamList As New List(Of String)
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"

            ' Add WHERE clause using parameter list.
            ' Note: This logic assumes the SqlParameter.ParameterNames are named 
            ' the same as the table field names that they filter. 
            ' For example: WHERE [field1] = @field1 AND [field2] = @field2

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                If TypeOf aspParam.Value Is String Then
                    strParamList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Numbers, dates, Booleans and DBNull.Value fall through to =. Under SQL
                    ' Server's default ANSI_NULLS behaviour, a DBNull value compared with =
                    ' matches no rows.
                    strParamList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If strParamList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetLike = New clsDsProductionEvents

                    sdaAdapter.Fill(GetDataSetLike, "ProductionEvents")
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

    ' ************************************************************
    ' * Function GetDataSetLikeSort
    ' * Returns all records from the ProductionEvents table
    ' Returns: Typed DataSet
    ' ************************************************************
    Friend Shared Function GetDataSetLikeSort( _
       ByVal strOrderBy As String, _
       ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter _
       ) As clsDsProductionEvents

        ' Combines the LIKE filter of GetDataSetLike with the ORDER BY of GetDataSetSort. The
        ' filter is built first, so the clauses come out in SELECT, WHERE, ORDER BY order.
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim strParamList As New List(Of String)
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"

            ' Add WHERE clause using parameter list.
            ' Note: This logic assumes the SqlParameter.ParameterNames are named 
            ' the same as the table field names that they filter. 
            ' For example: WHERE [field1] = @field1 AND [field2] = @field2

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' The type test looks at the parameter's Value, not its SqlDbType, so a parameter
                ' declared as NVarChar but holding DBNull.Value still gets =.
                If TypeOf aspParam.Value Is String Then
                    strParamList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    strParamList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If strParamList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            ' For 'fldProductionEventDate DESC' the appended text is ' ORDER BY
            ' fldProductionEventDate DESC', exactly as the caller wrote it, because SafeOrderBy
            ' only validates its input and returns it.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetLikeSort = New clsDsProductionEvents

                    sdaAdapter.Fill(GetDataSetLikeSort, "ProductionEvents")
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

    ' ************************************************************
    ' * Function GetDataSet
    ' * Get a Typed DataSet representation
    ' Returns: Typed DataSet
    ' ************************************************************
    Friend Shared Function GetDataSet( _
       ByVal scConnection As SqlConnection, _
       ByVal lngfldProductionEventID As Long _
       ) As clsDsProductionEvents

        ' The key lookup binds the Long as @fldProductionEventID, so the filter text is fixed and
        ' no parameter-name checks are needed.
        Try
            Dim strSql As String
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]" & _
                " WHERE [fldProductionEventID] = @fldProductionEventID"

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
                scmdCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSet = New clsDsProductionEvents

                    ' When no event has this ID the dataset simply holds zero rows; on success a
                    ' dataset is always returned, never Nothing.
                    sdaAdapter.Fill(GetDataSet, "ProductionEvents")
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

    ' ************************************************************
    ' * Function GetDataSetSort
    ' * Get a Typed DataSet representation
    ' Returns: Typed DataSet
    ' ************************************************************
    Friend Shared Function GetDataSetSort( _
       ByVal strOrderBy As String, _
       ByVal scConnection As SqlConnection, _
       ByVal lngfldProductionEventID As Long _
       ) As clsDsProductionEvents

        ' The ORDER BY is built in the same expression as the key filter, so SafeOrderBy runs
        ' while the SQL string is assembled and its exception is wrapped like any query error.
        Try
            Dim strSql As String
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]" & _
                " WHERE [fldProductionEventID] = @fldProductionEventID" & _
                " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30

                scmdCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetSort = New clsDsProductionEvents

                    sdaAdapter.Fill(GetDataSetSort, "ProductionEvents")
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

    ' ************************************************************
    ' * Function GetRecord
    ' * Returns a DataSet containing a single current record
    ' * based on the indicated key value.
    ' Returns: Typed DataSet
    ' ************************************************************
    Friend Shared Function GetRecord( _
       ByVal scConnection As SqlConnection, _
       ByVal lngfldProductionEventID As Long _
       ) As clsDsProductionEvents

        ' Issues the same query as the key overload of GetDataSet; only the prefix of the error
        ' message differs.
        Try
            Dim strSql As String
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]" & _
                " WHERE [fldProductionEventID] = @fldProductionEventID"

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30

                scmdCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetRecord = New clsDsProductionEvents

                    sdaAdapter.Fill(GetRecord, "ProductionEvents")
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetRecord: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function


    ' ************************************************************
    ' * Function GetRecord
    ' * Returns a DataSet containing the current records
    ' * that match the param list supplied.
    ' Returns: Typed DataSet
    ' ************************************************************
    Friend Shared Function GetRecord( _
       ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter _
       ) As clsDsProductionEvents

        ' Uses the same equality filter as the parameter overload of GetDataSet. Any number of
        ' rows can come back, including none, so callers must not assume exactly one record.
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim strParamList As New List(Of String)
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"

            ' Add WHERE clause using parameter list.
            ' Note: This logic assumes the SqlParameter.ParameterNames are named 
            ' the same as the table field names that they filter. 
            ' For example: WHERE [field1] = @field1 AND [field2] = @field2

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                strParamList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If strParamList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetRecord = New clsDsProductionEvents

                    sdaAdapter.Fill(GetRecord, "ProductionEvents")
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetRecord: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

    ' ************************************************************
    ' * Function GetRecordLike
    ' * Returns a DataSet containing the current records
    ' * that match the param list supplied.
    ' Returns: Typed DataSet
    ' ************************************************************
    Friend Shared Function GetRecordLike( _
       ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter _
       ) As clsDsProductionEvents

        ' A parameter-driven search in which string values use LIKE and all other values use =,
        ' returned as a typed dataset.
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim strParamList As New List(Of String)
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"

            ' Add WHERE clause using parameter list.
            ' Note: This logic assumes the SqlParameter.ParameterNames are named 
            ' the same as the table field names that they filter. 
            ' For example: WHERE [field1] = @field1 AND [field2] = @field2

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' For example, @fldOperatorCode = 'K%' and @fldProductionEventAcknowledged = False
                ' give WHERE [fldOperatorCode] LIKE @fldOperatorCode AND
                ' [fldProductionEventAcknowledged] = @fldProductionEventAcknowledged.
                If TypeOf aspParam.Value Is String Then
                    strParamList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    strParamList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If strParamList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetRecordLike = New clsDsProductionEvents

                    sdaAdapter.Fill(GetRecordLike, "ProductionEvents")
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetRecord: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

#End Region

#Region "Get DataRow"

    ' ************************************************************
    ' * Function GetDataRow
    ' * Get the first DataRow of the table
    ' ************************************************************
    Friend Shared Function GetDataRow( _
       ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction _
       ) As clsDrProductionEvents

        Dim strSql As String


        ' Starts as Nothing, so an empty table yields Nothing instead of an error; callers must
        ' test for Nothing before using the row.
        GetDataRow = Nothing
        Try
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"

            ' The transaction is attached to the command so the read runs inside it. SqlCommand
            ' requires this when the connection has a pending local transaction; stTransaction can
            ' be Nothing when none is open.
            Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtDataTable As New clsDtProductionEvents
                        sdaAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            ' No ORDER BY is sent, so which row counts as first depends on the
                            ' order the server returns. With Option Strict Off, the DataRow from
                            ' Rows(0) is converted to clsDrProductionEvents at run time.
                            GetDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataRow: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

    ' ************************************************************
    ' * Function GetDataRow
    ' * Get the first matching DataRow
    ' ************************************************************
    Friend Shared Function GetDataRow( _
       ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction, _
       ByVal ParamArray aspParams() As SqlParameter _
       ) As clsDrProductionEvents

        Dim strSql As String
        Dim aspParam As SqlParameter
        Dim strParamList As New List(Of String)

        ' Stays Nothing when the parameters match no row.
        GetDataRow = Nothing
        Try
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"

            ' Add WHERE clause using parameter list.
            ' Note: This logic assumes the SqlParameter.ParameterNames are named 
            ' the same as the table field names that they filter. 
            ' For example: WHERE [field1] = @field1 AND [field2] = @field2

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                strParamList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If strParamList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            ' Uses the same equality filter as GetRecord, but runs inside the caller's
            ' transaction, so rows written earlier in that transaction are visible to this read.
            Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtDataTable As New clsDtProductionEvents
                        sdaAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            ' Only the first matching row is returned; any further matches are
                            ' read from the server and left in the table created here.
                            GetDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataRow: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

    ' ************************************************************
    ' * Function GetDataRowLike
    ' * Get the first matching DataRow
    ' ************************************************************
    Friend Shared Function GetDataRowLike( _
       ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction, _
       ByVal ParamArray aspParams() As SqlParameter _
       ) As clsDrProductionEvents

        Dim strSql As String
        Dim aspParam As SqlParameter
        Dim strParamList As New List(Of String)

        ' Stays Nothing when no row satisfies the combined LIKE and = conditions.
        GetDataRowLike = Nothing
        Try
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"

            ' Add WHERE clause using parameter list.
            ' Note: This logic assumes the SqlParameter.ParameterNames are named 
            ' the same as the table field names that they filter. 
            ' For example: WHERE [field1] = @field1 AND [field2] = @field2

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' A pattern such as '%jam%' can match several rows. Only Rows(0) is kept, and with
                ' no ORDER BY, which of the matches it is can vary.
                If TypeOf aspParam.Value Is String Then
                    strParamList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    strParamList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If strParamList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamList.ToArray(), " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtDataTable As New clsDtProductionEvents
                        sdaAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRowLike = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataRow: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

    ' ************************************************************
    ' * Function GetDataRow
    ' * Get a DataRow representation based on key
    ' ************************************************************
    Friend Shared Function GetDataRow( _
       ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction, _
       ByVal lngfldProductionEventID As Long _
       ) As clsDrProductionEvents

        Dim strSql As String

        ' Returns the row for this ID, or Nothing when no row has it.
        GetDataRow = Nothing
        Try
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]" & _
                " WHERE [fldProductionEventID] = @fldProductionEventID"

            ' Reads through the caller's transaction, so a row inserted earlier in the same
            ' uncommitted transaction can be found here.
            Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30

                scmdCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    Using dtDataTable As New clsDtProductionEvents
                        sdaAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            GetDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataRow: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

#End Region

#Region "Get DataTable"

    ' ************************************************************
    ' * Function GetDataTable
    ' * Returns all records from the ProductionEvents table
    ' Returns: DataTable
    ' ************************************************************
    Friend Shared Function GetDataTable( _
       ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction _
       ) As clsDtProductionEvents

        ' Loads every row of the table within the caller's transaction. There is no filter, so the
        ' result grows with the table.
        Try
            Dim strSql As String
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]"

            Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' Unlike the row readers, the table is created outside any Using block and
                    ' handed to the caller, who then holds it and its rows.
                    GetDataTable = New clsDtProductionEvents

                    ' Without a table name, Fill loads straight into this typed table, matching
                    ' result columns to its columns by name.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

#End Region

#Region "Get DataTable Sort"

    ' ************************************************************
    ' * Function GetDataTableSort
    ' * Returns all records from the ProductionEvents table
    ' Returns: DataTable
    ' ************************************************************
    Friend Shared Function GetDataTableSort( _
       ByVal strOrderBy As String, _
       ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction _
       ) As clsDtProductionEvents

        Try
            Dim strSql As String
            ' ORDER BY is the only difference from GetDataTable. An invalid strOrderBy throws
            ' before the command exists, and that ApplicationException is wrapped again below.
            strSql = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] FROM [ProductionEvents]" & _
                " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataTableSort = New clsDtProductionEvents

                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch expError As System.Threading.ThreadAbortException
            Throw

        Catch expError As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                expError.Message, expError)
        End Try
    End Function

#End Region

#Region "Sort Order"

    ' ************************************************************
    ' * Function SafeOrderBy
    ' * Accepts only columns of the ProductionEvents table,
    ' * each with an optional ASC or DESC.
    ' ************************************************************
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' This is the list of the five selected columns. A column added to the SELECT lists must
        ' also be added here before callers can sort by it.
        Dim astrColumns() As String = {"fldProductionEventID", "fldProductionEventDate", "fldOperatorCode", "fldProductionEventNote", "fldProductionEventAcknowledged"}
        Dim strTerm As String
        Dim astrParts() As String
        Dim strColumn As String

        ' Microsoft.VisualBasic's Split returns one empty element for an empty or Nothing input. A
        ' blank sort string therefore reaches the length check below with zero parts and is
        ' rejected.
        For Each strTerm In Split(strOrderBy, ",")
            ' Spaces and tabs separate the column from its direction, and RemoveEmptyEntries drops
            ' runs of whitespace, so ' fldOperatorCode   DESC ' yields exactly two parts.
            astrParts = strTerm.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)

            ' Zero parts means an empty term, as with a trailing comma in 'fldOperatorCode,'.
            ' Three or more parts means extra words, as in 'fldOperatorCode DESC X'. Either case
            ' rejects the whole string.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            strColumn = astrParts(0)
            ' Brackets are removed only when both are present: '[fldOperatorCode]' becomes
            ' 'fldOperatorCode', while '[fldOperatorCode' keeps its bracket and then fails the
            ' column check.
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' The check ignores case, so 'FLDOPERATORCODE' passes. Qualified names such as
            ' 'ProductionEvents.fldOperatorCode' are not in the list and are rejected.
            If Not astrColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' A second word must be ASC or DESC, in any case. A single word is just a column,
            ' sorted in the server's default ascending order.
            If astrParts.Length = 2 AndAlso _
               Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                    String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The input is returned unchanged rather than rebuilt from its parts, so the ORDER BY text
        ' is exactly what the caller passed, after every term has passed the checks above. For
        ' example, 'fldProductionEventDate DESC, [fldOperatorCode]' splits into two valid terms
        ' and is returned as given.
        Return strOrderBy
    End Function

#End Region

#End Region


End Class
