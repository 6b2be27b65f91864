Partial Friend NotInheritable Class clsDbNLISTesting

#Region "Methods"
    ''' <summary>
    ''' Updates a record in the "NLISTesting" table.</summary>
    ''' <param name="scConnection">A connection to the database.</param>
    ''' <param name="stTransaction">An object representing the SQL transaction to be used to update the record, or Nothing to
    ''' specify that this update is not part of a transaction.</param>
    ''' <param name="aspParams">One or more SqlParameter representing the columns and values to be updated.</param>
    ''' <remarks>Update the record in the database based on a primary key. Only the values of columns referenced in
    ''' <paramref name="aspParams" /> will be updated.</remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal lngfldNLISTestingID As Int64, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        ' This method neither opens nor closes scConnection, so it must already be open. If
        ' stTransaction is given, it must belong to scConnection. ADO.NET rejects a command
        ' that is not given the local transaction currently open on its connection.
        Try
            Dim aOutput As New List(Of String)

            'Make sure parameter names were passed in correctly
            For Each sp As SqlClient.SqlParameter In aspParams
                ' The check runs before the SQL is built and before the command exists, so a
                ' bad name never reaches the database. Because it sits inside the Try, the
                ' caller sees it wrapped by the general handler below.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The column name is the parameter name without its "@":
                ' "@fldNLISTestingResidue" sets [fldNLISTestingResidue]. Each parameter
                ' therefore has to be named exactly after an existing column.
                aOutput.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next sp

            ' For example, parameters @fldNLISTestingAction and @fldNLISTestingCritical
            ' produce "UPDATE [NLISTesting] SET [fldNLISTestingAction] =
            ' @fldNLISTestingAction, [fldNLISTestingCritical] = @fldNLISTestingCritical WHERE
            ' [fldNLISTestingID] = @fldNLISTestingID".
            Dim strSQL As String = "UPDATE [NLISTesting] " & _
               "SET " & String.Join(", ", aOutput.ToArray()) & " " & _
               "WHERE [fldNLISTestingID] = @fldNLISTestingID"

            'Pass in the primary key first, then add any other parameters that were specified.
            Using cmUpdate As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' This allows 30 seconds. A command that runs longer fails with a timeout,
                ' which the handler below wraps like any other error.
                cmUpdate.CommandTimeout = 30
                ' The key is typed as BigInt to match the Int64 argument.
                cmUpdate.Parameters.Add("@fldNLISTestingID", SqlDbType.BigInt).Value = lngfldNLISTestingID
                ' The caller's own SqlParameter objects are attached to this command, and
                ' nothing here removes them afterwards. ADO.NET lets a parameter belong to
                ' only one collection at a time, so pass new SqlParameter instances on every
                ' call rather than reusing ones from an earlier call.
                cmUpdate.Parameters.AddRange(aspParams)
                ' The affected-row count is discarded. A key that matches no row updates
                ' nothing and raises no error.
                cmUpdate.ExecuteNonQuery()
            End Using
        Catch tae As Threading.ThreadAbortException
            ' ThreadAbortException is caught ahead of the general handler, so an abort passes
            ' up as is instead of being wrapped in ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including the "@" check above and command timeouts, is
            ' rethrown as ApplicationException. The message is prefixed with this method's
            ' name and the original is kept as InnerException.
            Throw New ApplicationException("clsDbNLISTesting.Update: Error updating record in table ""NLISTesting"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves a single record from the "NLISTesting" table into a DataRow object.</summary>
    ''' <returns>If the record was found, a DataRow object. If no rows were found, Nothing is returned.</returns>
    ''' <remarks>Any direct modifications to the DataRow should be saved to the database using Update().</remarks>
    Friend Shared Function GetDataRow() As clsDrNLISTesting
        Dim drResult As clsDrNLISTesting = Nothing
        Try
            ' This query has no WHERE and no ORDER BY, so it returns whichever row SQL Server
            ' delivers first from the whole table. SQL does not define which row that is, and
            ' it can differ between calls.
            Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] " & _
                     "FROM [NLISTesting]"
            ' Each read opens its own connection from PcsConnectionString. It therefore runs
            ' outside any transaction that a caller passed to Update.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmSelect.CommandTimeout = 30
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Using dtResults As New clsDtNLISTesting()
                            daAdapter.Fill(dtResults)
                            If dtResults.Rows.Count > 0 Then
                                drResult = DirectCast(dtResults.Rows(0), clsDrNLISTesting)
                            End If
                        End Using
                    End Using
                End Using
                ' The explicit Close comes before End Using disposes the connection. Both
                ' release it, so removing either one leaves the connection handling unchanged.
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataRow: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Retrieves a single record from the "NLISTesting" table into a DataRow object.</summary>
    ''' <param name="aspParams">Zero or more SqlParameters to filter the columns to be retrieved.</param>
    ''' <returns>If the record was found, a DataRow object. If no rows were found, Nothing is returned.</returns>
    ''' <remarks>Any direct modifications to the DataRow should be saved to the database using Update().</remarks>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrNLISTesting
        Dim drResult As clsDrNLISTesting = Nothing
        Try
            Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] " & _
                                   "FROM [NLISTesting]"

            Dim aOutput As New List(Of String)
            'Build filter clause
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                aOutput.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next sp
            If aOutput.Count > 0 Then
                ' With no parameters, no WHERE clause is added and the first row of the whole
                ' table comes back. For example, "@fldNLISTestingProgram" and
                ' "@fldNLISTestingStateCode" give "WHERE [fldNLISTestingProgram] =
                ' @fldNLISTestingProgram AND [fldNLISTestingStateCode] =
                ' @fldNLISTestingStateCode". A parameter whose value is DBNull is compared
                ' with "=", which matches no row under SQL Server's default ANSI_NULLS
                ' setting.
                strSQL &= " WHERE " & Join(aOutput.ToArray(), " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmSelect.CommandTimeout = 30
                    ' As in Update, these parameter objects become attached to this command,
                    ' so pass new instances on each call.
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Using dtResults As New clsDtNLISTesting()
                            daAdapter.Fill(dtResults)
                            If dtResults.Rows.Count > 0 Then
                                ' Only the first matching row is kept. Any further matches are
                                ' dropped without error, and the order among them is not
                                ' defined.
                                drResult = DirectCast(dtResults.Rows(0), clsDrNLISTesting)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataRow: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Retrieves a single record from the "NLISTesting" table into a DataRow object.</summary>
    ''' <param name="aspParams">Zero or more SqlParameters to filter the columns to be retrieved.</param>
    ''' <returns>If the record was found, a DataRow object. If no rows were found, Nothing is returned.</returns>
    ''' <remarks>Any direct modifications to the DataRow should be saved to the database using Update().</remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrNLISTesting
        Dim drResult As clsDrNLISTesting = Nothing
        Try
            ' This keeps the first row of a mixed filter. String parameters use LIKE and all
            ' others use "=", joined with AND. No parameters returns the first row of the
            ' whole table.
            Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] " & _
                                   "FROM [NLISTesting]"

            Dim aOutput As New List(Of String)
            'Build filter clause
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Only String values are compared with LIKE, so any wildcard must be inside
                ' the value itself. For example, "ABC%" matches every value starting with ABC,
                ' while "ABC" with no wildcard acts much like an equality test. Values of any
                ' other type, including DBNull, fall back to "=".
                If TypeOf sp.Value Is String Then
                    aOutput.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    aOutput.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next sp
            If aOutput.Count > 0 Then
                strSQL &= " WHERE " & Join(aOutput.ToArray(), " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Using dtResults As New clsDtNLISTesting()
                            daAdapter.Fill(dtResults)
                            If dtResults.Rows.Count > 0 Then
                                drResult = DirectCast(dtResults.Rows(0), clsDrNLISTesting)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataRow: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Retrieves a single record from the "NLISTesting" table into a DataRow object.</summary>
    ''' <returns>If the record was found, a DataRow object. If no rows were found, Nothing is returned.</returns>
    ''' <remarks>Any direct modifications to the DataRow should be saved to the database using Update().</remarks>
    Friend Shared Function GetDataRow(ByVal lngfldNLISTestingID As Int64) As clsDrNLISTesting
        ' This returns Nothing when no row has this key, so callers must check before using
        ' the row.
        Dim drResult As clsDrNLISTesting = Nothing
        Try
            Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] " & _
                           "FROM [NLISTesting] " & _
                           "WHERE [fldNLISTestingID] = @fldNLISTestingID"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmSelect.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Int64 argument, the same type Update
                    ' gives the key explicitly.
                    cmSelect.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Using dtResults As New clsDtNLISTesting()
                            daAdapter.Fill(dtResults)
                            If dtResults.Rows.Count > 0 Then
                                drResult = DirectCast(dtResults.Rows(0), clsDrNLISTesting)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataRow: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Retrieves all records from the "NLISTesting" table into a DataTable object.</summary>
    ''' <returns>A DataTable object containing zero or more rows.</returns>
    Friend Shared Function GetDataTable() As clsDbNLISTesting.clsDtNLISTesting
        Dim dtResult As clsDbNLISTesting.clsDtNLISTesting
        Try
            Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] " & _
                    "FROM [NLISTesting]"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmSelect.CommandTimeout = 30
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        ' The table is created only after the connection is open and the
                        ' command is built. Any failure throws, so a normal return never
                        ' yields Nothing, only a table that may hold zero rows.
                        dtResult = New clsDtNLISTesting()
                        daAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Retrieves all records from the "NLISTesting" table into a DataTable object.</summary>
    ''' <returns>A DataTable object containing zero or more rows.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbNLISTesting.clsDtNLISTesting
        Dim dtResult As clsDbNLISTesting.clsDtNLISTesting
        Try
            Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] " & _
                    "FROM [NLISTesting] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmSelect.CommandTimeout = 30
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        dtResult = New clsDtNLISTesting()
                        daAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Retrieves a filtered set of records from the "NLISTesting" table into a DataTable object.</summary>
    ''' <param name="aspParams">Zero or more SqlParameters to filter the columns to be retrieved.</param>
    ''' <returns>A DataTable object containing zero or more rows.</returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDbNLISTesting.clsDtNLISTesting
        Dim dtResult As clsDbNLISTesting.clsDtNLISTesting
        Try
            Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] " & _
                                   "FROM [NLISTesting]"

            Dim aOutput As New List(Of String)
            'Build filter clause
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The filter rules match GetDataRow. Every parameter becomes an "=" test
                ' joined with AND, no parameters returns the whole table, and all matching
                ' rows are kept.
                aOutput.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next sp
            If aOutput.Count > 0 Then
                strSQL &= " WHERE " & Join(aOutput.ToArray(), " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        dtResult = New clsDtNLISTesting()
                        daAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Retrieves a filtered set of records from the "NLISTesting" table into a DataTable object.</summary>
    ''' <param name="aspParams">Zero or more SqlParameters to filter the columns to be retrieved.</param>
    ''' <returns>A DataTable object containing zero or more rows.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDbNLISTesting.clsDtNLISTesting
        Dim dtResult As clsDbNLISTesting.clsDtNLISTesting
        Try
            Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] " & _
                                   "FROM [NLISTesting]"

            Dim aOutput As New List(Of String)
            'Build filter clause
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                aOutput.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next sp
            If aOutput.Count > 0 Then
                strSQL &= " WHERE " & Join(aOutput.ToArray(), " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended only after the filter
            ' is built. strOrderBy is used as raw SQL text, with the same rules as in the
            ' unfiltered sort.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        dtResult = New clsDtNLISTesting()
                        daAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Retrieves a filtered set of records from the "NLISTesting" table into a DataTable object.</summary>
    ''' <param name="aspParams">Zero or more SqlParameters to filter the columns to be retrieved.</param>
    ''' <returns>A DataTable object containing zero or more rows.</returns>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDbNLISTesting.clsDtNLISTesting
        Dim dtResult As clsDbNLISTesting.clsDtNLISTesting
        Try
            ' This is the same mixed LIKE and "=" filter as GetDataRowLike, but every matching
            ' row is returned.
            Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] " & _
                                   "FROM [NLISTesting]"

            Dim aOutput As New List(Of String)
            'Build filter clause
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    aOutput.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    aOutput.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next sp
            If aOutput.Count > 0 Then
                strSQL &= " WHERE " & Join(aOutput.ToArray(), " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        dtResult = New clsDtNLISTesting()
                        daAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Retrieves a filtered set of records from the "NLISTesting" table into a DataTable object.</summary>
    ''' <param name="aspParams">Zero or more SqlParameters to filter the columns to be retrieved.</param>
    ''' <returns>A DataTable object containing zero or more rows.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDbNLISTesting.clsDtNLISTesting
        Dim dtResult As clsDbNLISTesting.clsDtNLISTesting
        Try
            Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] " & _
                          "FROM [NLISTesting]"

            Dim aOutput As New List(Of String)
            'Build filter clause
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    aOutput.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    aOutput.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next sp
            If aOutput.Count > 0 Then
                strSQL &= " WHERE " & Join(aOutput.ToArray(), " AND ")
            End If

            ' The ORDER BY is added after the mixed LIKE filter. strOrderBy must be a valid
            ' column list, and an empty string leaves the rows unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        dtResult = New clsDtNLISTesting()
                        daAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Retrieves a filtered set of records from the "NLISTesting" table into a DataTable object.</summary>
    ''' <returns>A DataTable object containing zero or more rows.</returns>
    Friend Shared Function GetDataTable(ByVal lngfldNLISTestingID As Int64) As clsDbNLISTesting.clsDtNLISTesting
        Dim dtResult As clsDbNLISTesting.clsDtNLISTesting
        Try
            ' This filters on the key only. The result is a table rather than a single row, so
            ' an unmatched key returns an empty table instead of Nothing.
            Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] " & _
                    "FROM [NLISTesting] " & _
                    "WHERE [fldNLISTestingID] = @fldNLISTestingID"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        dtResult = New clsDtNLISTesting()
                        daAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Retrieves a filtered set of records from the "NLISTesting" table into a DataTable object.</summary>
    ''' <returns>A DataTable object containing zero or more rows.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldNLISTestingID As Int64) As clsDbNLISTesting.clsDtNLISTesting
        Dim dtResult As clsDbNLISTesting.clsDtNLISTesting
        Try
            Dim strSQL As String = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] " & _
                    "FROM [NLISTesting] " & _
                    "WHERE [fldNLISTestingID] = @fldNLISTestingID" & _
                    " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        dtResult = New clsDtNLISTesting()
                        daAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISTesting.GetDataTable: Error retrieving data from table ""NLISTesting"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function
#End Region

End Class
