Partial Friend NotInheritable Class clsDbPosReceiptOptions
    ''' <summary>
    ''' Update records in table "PosReceiptOptions".
    ''' </summary>
    ''' <param name="scConnection">
    ''' Scoped SqlConnection.
    ''' </param>
    ''' <param name="stTransaction">
    ''' Scoped SqlTransaction.
    ''' </param>
    ''' <param name="aspParams">
    ''' SqlParams containing column parameters.
    ''' </param>
    ''' <remarks>
    ''' Parameter names in the generated SQL must correspond to column names.
    ''' </remarks>
    Friend Shared Sub Update(
     ByVal scConnection As SqlClient.SqlConnection,
     ByVal stTransaction As SqlClient.SqlTransaction,
     ByVal strReceiptName As String,
     ByVal strReceiptOptionName As String,
     ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )
        Dim astrParams As New List(Of String)

        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A name without "@" is refused because the column name is derived by stripping
                ' that prefix and the same text is reused as the placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter name becomes both the column and its placeholder. For example,
                ' "@ReceiptOptionValue" yields "[ReceiptOptionValue] = @ReceiptOptionValue". A
                ' name that is not a column of PosReceiptOptions is not caught here; it fails only
                ' when the statement executes.
                astrParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no column parameters the SET list is empty and the statement cannot execute.
            ' The resulting SqlException is wrapped by the handler below.
            Dim strSQL As String = "UPDATE [PosReceiptOptions] SET " & String.Join(", ", astrParams.ToArray) & " WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"

            ' The command runs on the caller's connection and transaction. The caller opens the
            ' connection, commits or rolls back, and disposes both. SqlClient requires a command
            ' on a connection with a pending local transaction to carry that transaction, so
            ' stTransaction must be the one started on scConnection.
            Using cmdDb As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDb.CommandTimeout = 30

				' The keys are bound as VarChar. A Nothing argument leaves the parameter without a
				' value, and SQL Server rejects the statement because the parameter was not
				' supplied.
				cmdDb.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
				cmdDb.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = strReceiptOptionName
                ' The key parameters are added before the caller's ones. A caller parameter also
                ' named @ReceiptName or @ReceiptOptionName therefore declares the same name twice,
                ' and the command fails. A SqlParameter can belong to only one parameter
                ' collection at a time, so callers pass new instances on each call.
                cmdDb.Parameters.AddRange(aspParams)

                ' The affected-row count is not read, so a key pair that matches no row completes
                ' without any error.
                cmdDb.ExecuteNonQuery()
            End Using

        Catch excThread As Threading.ThreadAbortException
            ' This is rethrown as is so that an abort is not reported as a data error inside an
            ' ApplicationException.
            Throw

        Catch excAny As Exception
			' Every other failure, including the "@" check raised inside the Try, is wrapped with
			' the original kept as InnerException. Callers therefore see ApplicationException for
			' all errors here.
			Throw New ApplicationException("clsDbPosReceiptOptions.Update: Error updating record in table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try
    End Sub

#Region "Read Methods"
    ''' <summary>
    ''' Gets a clsDrPosReceiptOptions containing the first row in table "PosReceiptOptions".
    ''' </summary>
    ''' <returns>
    ''' Returns Nothing if no records were returned.
    ''' </returns>
    Friend Shared Function GetDataRow() As clsDrPosReceiptOptions
        Dim drData As clsDrPosReceiptOptions = Nothing
        Try
            ' Fill maps result columns to clsDtPosReceiptOptions by name, so these four column
            ' names must match the typed table's columns.
            Dim strSQL As String = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"

            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        Using dtData As New clsDtPosReceiptOptions
                            daDb.Fill(dtData)
                            ' There is no ORDER BY, so the row that comes first is whatever order
                            ' SQL Server returns; that order is not guaranteed to be the same
                            ' between runs.
                            If dtData.Rows.Count > 0 Then
                                drData = CType(dtData.Rows(0), clsDrPosReceiptOptions)
                            End If
                        End Using
                    End Using
                End Using
                ' Dispose still closes the connection when an exception skips this line.
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataRow: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        ' Nothing means no row matched; failures throw rather than returning Nothing.
        Return drData
    End Function
    ''' <summary>
    ''' Gets a clsDrPosReceiptOptions containing the first row in table "PosReceiptOptions".
    ''' </summary>
    ''' <param name="aspParams">
    ''' SqlParams containing column parameters.  Uses "equals" criteria for String values.
    ''' </param>
    ''' <returns>
    ''' Returns Nothing if no records were returned.
    ''' </returns>
    ''' <remarks>
    ''' WHERE clause uses "equals" criteria for String values.
    ''' Parameter names must correspond to column names.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosReceiptOptions
        Dim drData As clsDrPosReceiptOptions = Nothing
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If Not astrParams.Count = 0 Then
                ' Filters are joined with AND, so a row must match every parameter. With no
                ' parameters the query returns the whole table.
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    ' The caller's parameters are attached to this command. A SqlParameter belongs
                    ' to one collection at a time, so callers supply fresh instances for each
                    ' call.
                    cmdDb.Parameters.AddRange(aspParams)

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        Using dtData As New clsDtPosReceiptOptions
                            daDb.Fill(dtData)
                            ' Without an ORDER BY, the first of several matching rows is whichever
                            ' the server returns first.
                            If dtData.Rows.Count > 0 Then
                                drData = CType(dtData.Rows(0), clsDrPosReceiptOptions)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataRow: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        Return drData
    End Function
    ''' <summary>
    ''' Gets a clsDrPosReceiptOptions containing the first row in table "PosReceiptOptions".
    ''' </summary>
    ''' <param name="aspParams">
    ''' SqlParams containing column parameters.  Uses "like" criteria for String values.
    ''' </param>
    ''' <returns>
    ''' Returns Nothing if no records were returned.
    ''' </returns>
    ''' <remarks>
    ''' WHERE clause uses "like" criteria for String values.
    ''' Parameter names must correspond to column names.
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosReceiptOptions
        Dim drData As clsDrPosReceiptOptions = Nothing
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values compare with LIKE, so "%" and "_" inside them act as wildcards.
                ' For example, "Receipt%" matches every value starting with "Receipt". Values of
                ' any other type compare with "=". This includes Nothing and DBNull.Value, and
                ' with ANSI_NULLS on, "= NULL" matches no rows.
                If TypeOf spParam.Value Is String Then
                    astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If Not astrParams.Count = 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    cmdDb.Parameters.AddRange(aspParams)

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        Using dtData As New clsDtPosReceiptOptions
                            daDb.Fill(dtData)
                            ' Without an ORDER BY, the first of several LIKE matches is whichever
                            ' the server returns first.
                            If dtData.Rows.Count > 0 Then
                                drData = CType(dtData.Rows(0), clsDrPosReceiptOptions)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataRow: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        Return drData
    End Function
    ''' <summary>
    ''' Gets a clsDrPosReceiptOptions containing the first matching row in table "PosReceiptOptions".
    ''' </summary>
    ''' <returns>
    ''' Returns Nothing if no records were returned.
    ''' </returns>
    Friend Shared Function GetDataRow(
     ByVal strReceiptName As String,
     ByVal strReceiptOptionName As String
    ) As clsDrPosReceiptOptions
        Dim drData As clsDrPosReceiptOptions = Nothing
        Try
            Dim strSQL As String = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions] WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"

            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
					' AddWithValue infers NVarChar from a String, unlike the VarChar keys bound in
					' Update. A Nothing argument leaves the parameter without a value, which SQL
					' Server reports as not supplied.
					cmdDb.Parameters.AddWithValue("@ReceiptName", strReceiptName)
					cmdDb.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        Using dtData As New clsDtPosReceiptOptions
                            daDb.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                drData = CType(dtData.Rows(0), clsDrPosReceiptOptions)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataRow: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        Return drData
    End Function
    ''' <summary>
    ''' Gets a clsDtPosReceiptOptions containing all rows in table "PosReceiptOptions".
    ''' </summary>
    ''' <returns>
    ''' Returns a clsDtPosReceiptOptions containing all records in table "PosReceiptOptions".
    ''' </returns>
    Friend Shared Function GetDataTable() As clsDtPosReceiptOptions
        Dim dtData As clsDtPosReceiptOptions
        Try
            Dim strSQL As String = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"

            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        dtData = New clsDtPosReceiptOptions
                        daDb.Fill(dtData)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        ' An empty table, never Nothing, comes back when no rows exist. Any failure throws instead
        ' of returning.
        Return dtData
    End Function
    ''' <summary>
    ''' Gets a clsDtPosReceiptOptions containing all rows in table "PosReceiptOptions".
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' SQL OrderBy description. May be Nothing.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPosReceiptOptions containing all records in table "PosReceiptOptions".
    ''' </returns>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPosReceiptOptions
        Dim dtData As clsDtPosReceiptOptions
        Try
            ' strOrderBy is pasted into the SQL text rather than bound as a parameter, so it is
            ' checked before the text is built. The ApplicationException raised by the check is
            ' caught by the handler below and wrapped in another one.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions] ORDER BY " & strOrderBy

            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        dtData = New clsDtPosReceiptOptions
                        daDb.Fill(dtData)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        Return dtData
    End Function
    ''' <summary>
    ''' Gets a clsDtPosReceiptOptions containing rows in table "PosReceiptOptions".
    ''' </summary>
    ''' <param name="aspParams">
    ''' SqlParams containing column parameters.  Uses "equals" criteria for String values.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPosReceiptOptions containing all matching records in table "PosReceiptOptions".
    ''' </returns>
    ''' <remarks>
    ''' WHERE clause uses "equals" criteria for String values.
    ''' Parameter names must correspond to column names.
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosReceiptOptions
        Dim dtData As clsDtPosReceiptOptions
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If Not astrParams.Count = 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    cmdDb.Parameters.AddRange(aspParams)

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        dtData = New clsDtPosReceiptOptions
                        daDb.Fill(dtData)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        Return dtData
    End Function
    ''' <summary>
    ''' Gets a clsDtPosReceiptOptions containing rows in table "PosReceiptOptions".
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' SQL OrderBy description. May be Nothing.
    ''' </param>
    ''' <param name="aspParams">
    ''' SqlParams containing column parameters.  Uses "equals" criteria for String values.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPosReceiptOptions containing all matching records in table "PosReceiptOptions".
    ''' </returns>
    ''' <remarks>
    ''' WHERE clause uses "equals" criteria for String values.
    ''' Parameter names must correspond to column names.
    ''' </remarks>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosReceiptOptions
        Dim dtData As clsDtPosReceiptOptions
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If Not astrParams.Count = 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            ' The order text is concatenated, not parameterized, so it is checked before being
            ' appended.
            CheckOrderBy(strOrderBy)
            ' ORDER BY must follow the WHERE clause, so this append stays after the filter is
            ' built.
            strSQL &= " ORDER BY " & strOrderBy
            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    cmdDb.Parameters.AddRange(aspParams)

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        dtData = New clsDtPosReceiptOptions
                        daDb.Fill(dtData)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        Return dtData
    End Function
    ''' <summary>
    ''' Gets a clsDtPosReceiptOptions containing rows in table "PosReceiptOptions".
    ''' </summary>
    ''' <param name="aspParams">
    ''' SqlParams containing column parameters.  Uses "like" criteria for String values.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPosReceiptOptions containing all matching records in table "PosReceiptOptions".
    ''' </returns>
    ''' <remarks>
    ''' WHERE clause uses "like" criteria for String values.
    ''' Parameter names must correspond to column names.
    ''' </remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosReceiptOptions
        Dim dtData As clsDtPosReceiptOptions
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE, so "%" and "_" act as wildcards. Every other value,
                ' DBNull.Value included, compares with "=".
                If TypeOf spParam.Value Is String Then
                    astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If Not astrParams.Count = 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    cmdDb.Parameters.AddRange(aspParams)

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        dtData = New clsDtPosReceiptOptions
                        daDb.Fill(dtData)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        Return dtData
    End Function
    ''' <summary>
    ''' Gets a clsDtPosReceiptOptions containing rows in table "PosReceiptOptions".
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' SQL OrderBy description. May be Nothing.
    ''' </param>
    ''' <param name="aspParams">
    ''' SqlParams containing column parameters.  Uses "like" criteria for String values.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPosReceiptOptions containing all matching records in table "PosReceiptOptions".
    ''' </returns>
    ''' <remarks>
    ''' WHERE clause uses "like" criteria for String values.
    ''' Parameter names must correspond to column names.
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosReceiptOptions
        Dim dtData As clsDtPosReceiptOptions
        Try
            Dim strSQL As String
            Dim astrParams As New List(Of String)

            strSQL = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE, so "%" and "_" act as wildcards. Every other value,
                ' DBNull.Value included, compares with "=".
                If TypeOf spParam.Value Is String Then
                    astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If Not astrParams.Count = 0 Then
                strSQL &= " WHERE " & Join(astrParams.ToArray, " AND ")
            End If
            ' The order text is concatenated, not parameterized, so it is checked before being
            ' appended.
            CheckOrderBy(strOrderBy)
            ' ORDER BY must follow the WHERE clause, so this append stays after the filter is
            ' built.
            strSQL &= " ORDER BY " & strOrderBy
            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    cmdDb.Parameters.AddRange(aspParams)

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        dtData = New clsDtPosReceiptOptions
                        daDb.Fill(dtData)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        Return dtData
    End Function
    ''' <summary>
    ''' Gets a clsDtPosReceiptOptions containing rows in table "PosReceiptOptions".
    ''' </summary>
    ''' <returns>
    ''' Returns a clsDtPosReceiptOptions containing all matching records in table "PosReceiptOptions".
    ''' </returns>
    Friend Shared Function GetDataTable(
     ByVal strReceiptName As String,
     ByVal strReceiptOptionName As String
    ) As clsDtPosReceiptOptions
        Dim dtData As clsDtPosReceiptOptions
        Try
            Dim strSQL As String = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions] WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"

            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
					' A Nothing argument leaves the parameter without a value, and the query fails
					' instead of matching nothing.
					cmdDb.Parameters.AddWithValue("@ReceiptName", strReceiptName)
					cmdDb.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        dtData = New clsDtPosReceiptOptions
                        daDb.Fill(dtData)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        Return dtData
    End Function
    ''' <summary>
    ''' Gets a clsDtPosReceiptOptions containing rows in table "PosReceiptOptions".
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' SQL OrderBy description. May be Nothing.
    ''' </param>
    ''' <returns>
    ''' Returns a clsDtPosReceiptOptions containing all matching records in table "PosReceiptOptions".
    ''' </returns>
    Friend Shared Overloads Function GetDataTableSort(
     ByVal strOrderBy As String,
     ByVal strReceiptName As String,
     ByVal strReceiptOptionName As String
    ) As clsDtPosReceiptOptions
        Dim dtData As clsDtPosReceiptOptions
        Try
            CheckOrderBy(strOrderBy)
            ' Both key columns are filtered, so the sort only orders rows that share this key
            ' pair.
            Dim strSQL As String = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions] WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName ORDER BY " & strOrderBy

            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
					cmdDb.Parameters.AddWithValue("@ReceiptName", strReceiptName)
					cmdDb.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        dtData = New clsDtPosReceiptOptions
                        daDb.Fill(dtData)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        Return dtData
    End Function
    ''' <summary>
    ''' Gets a clsDsPosReceiptOptions containing all rows in table "PosReceiptOptions".
    ''' </summary>
    ''' <returns>
    ''' Returns a clsDsPosReceiptOptions containing all records in table "PosReceiptOptions".
    ''' </returns>
    Friend Shared Overloads Function GetDataSet() As clsDsPosReceiptOptions
        Dim dsData As clsDsPosReceiptOptions
        Try
            Dim strSQL As String = "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"

            Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30

                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        dsData = New clsDsPosReceiptOptions
                        ' The source table name decides which table of clsDsPosReceiptOptions
                        ' receives the rows. If the data set holds no table by that name, Fill
                        ' creates a separate untyped one.
                        daDb.Fill(dsData, "PosReceiptOptions")
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch excThread As Threading.ThreadAbortException
            Throw

        Catch excAny As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & excAny.Message, excAny)
        End Try

        Return dsData
    End Function
#End Region

End Class
