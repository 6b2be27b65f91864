' Reads rows of the Batch table into the class's own table, data-set and row types. Each read runs
' a fixed SELECT of the same sixteen columns on a connection the caller supplies. Variants narrow
' the rows in one of two ways: by a single fldBatchID value, or by a list of SqlParameter objects
' whose names become column names in an AND-joined WHERE clause, with the Like variants using LIKE
' for string values. Sort variants append an ORDER BY from CheckOrderBy, which accepts only names
' found in astrOrderByColumns and rebuilds the clause from that array. Only the two GetDataRow
' overloads take a transaction, and they return the first row read or Nothing.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatch

#Region " Public Methods - Get Row(s) to Typed Tables "

    ''' <summary>
    ''' Returns a typed DataTable containing table column data.
    ''' </summary>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal lngfldBatchID As Long) As clsDtBatch
        ' Reads the rows whose fldBatchID equals the argument into a new clsDtBatch. An ID with no
        ' matching row gives an empty table, not Nothing, so callers test Rows.Count rather than
        ' the returned reference.
        Try
            ' Construct an SqlCommand to retrieve the required data
            Const strSQL As String = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch] " & _
                "WHERE [fldBatchID] = @fldBatchID"

            ' The command is handed the caller's connection as it is and never opened here.
            ' SqlDataAdapter.Fill opens a closed connection for the read and closes it again
            ' afterwards, while a connection the caller already opened stays open, so ownership of
            ' the connection remains with the caller.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds matches the SqlCommand default. A query running longer makes Fill
                ' throw, and the general catch below wraps that timeout.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the Long argument, so the key is
                ' sent as a bigint value and never becomes part of the SQL text. For example, 42
                ' is sent as @fldBatchID = 42 against the fixed statement above.
                scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDtBatch
                    ' This is the Fill(DataTable) overload, so clsDtBatch must derive from
                    ' DataTable. The columns of the result set are loaded into it by name.
                    sdaAdapter.Fill(dtData)
                    ' The Using blocks dispose the adapter and the command on the way out. The
                    ' filled table itself is handed to the caller, who then owns it.
                    Return dtData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This catch must stay ahead of the general Exception catch, or a thread abort would
            ' be taken by that catch and wrapped. Rethrowing with a bare Throw keeps the original
            ' exception and its stack.
            Throw
        Catch ex As Exception
            ' Every other failure, including server errors, timeouts and connection faults,
            ' becomes an ApplicationException. The original is kept as InnerException and its
            ' message is appended, so callers can handle a single exception type and still see the
            ' cause.
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed DataTable containing table column data sorted by the specified SQL Server ORDERBY clause.
    ''' </summary>
    ''' <param name="strOrderBy">Order by SQL clause.</param>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal lngfldBatchID As Long) As clsDtBatch
        ' Works like GetDataTable, with an ORDER BY added after the key filter. CheckOrderBy runs
        ' while the SQL string is built, inside the Try, so a rejected sort clause throws before
        ' any command exists and reaches the caller wrapped by the catch below.
        Try
            ' Construct an SqlCommand to retrieve the required data
            Dim strSQL As String = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch] " & _
                "WHERE [fldBatchID] = @fldBatchID " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            ' The statement is a Dim rather than a Const because it includes the result of a
            ' function call. Only CheckOrderBy's rebuilt output is joined into the text, never the
            ' caller's raw strOrderBy.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The key is still sent as a parameter, exactly as in GetDataTable.
                scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDtBatch
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A sort clause rejected by CheckOrderBy arrives here as an ApplicationException. It
            ' is wrapped again, so its "Invalid ORDER BY clause." text follows the prefix in the
            ' final message.
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Public Methods - Get Row(s) to Typed DataSets "

    ''' <summary>
    ''' Returns a typed DataSet containing table column data.
    ''' </summary>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsBatch
        ' Loads every row of Batch into a new clsDsBatch, with no filter and no defined order, so
        ' the size of the result grows with the table.
        Try
            ' Construct an SqlCommand to retrieve the required data
            Const strSQL As String = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsBatch
                    ' Fill(DataSet, "Batch") maps the result set to the table named Batch. If
                    ' clsDsBatch already defines a table of that name, the rows go into it;
                    ' otherwise Fill creates the table.
                    sdaAdapter.Fill(dsData, "Batch")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort passes through unchanged, as in GetDataTable.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed DataSet containing table column data sorted by the specified SQL Server ORDERBY clause.
    ''' </summary>
    ''' <param name="strOrderBy">Order by SQL clause.</param>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsBatch
        ' The same unfiltered read as GetDataSet, with the rows ordered by the server according to
        ' CheckOrderBy. There is no WHERE here, so ORDER BY follows FROM directly.
        Try
            ' Construct an SqlCommand to retrieve the required data
            Dim strSQL As String = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsBatch
                    ' The ordering applies to the rows as Fill adds them. The DataTable keeps
                    ' insertion order, so row 0 is the first row by the requested sort.
                    sdaAdapter.Fill(dsData, "Batch")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed DataSet containing table column data using the specified parameters and SQL Server WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsBatch
        ' Builds the WHERE clause from the parameter names themselves. Each name, minus its '@',
        ' becomes a bracketed column compared with that same parameter. For example,
        ' @fldBatchActive and @fldSpecieCode give " WHERE [fldBatchActive] = @fldBatchActive AND
        ' [fldSpecieCode] = @fldSpecieCode".
        Try
            Dim spParam As SqlParameter
            Dim slstFilter As New List(Of String)
            Dim strSQL As String

            ' Construct an SqlCommand to retrieve the required data
            strSQL = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch]"

            ' When the ParamArray is empty, the loop does nothing and no WHERE is added, so every
            ' row is returned, as in the parameterless overload.
            For Each spParam In aspParams
                ' A name without a leading '@' is rejected before any SQL is sent. The throw lands
                ' in this method's own general catch, so the caller receives it wrapped once more,
                ' with its text appended after the GetDataSet prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips '@' from both ends of the name, so "@fldBatchNo" yields the
                    ' column fldBatchNo. The column must exist in Batch, or the server rejects the
                    ' statement when Fill runs.
                    slstFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Join puts " AND " only between items, so a single parameter produces one comparison
            ' with no dangling operator.
            If slstFilter.Count > 0 Then strSQL &= " WHERE " & Join(slstFilter.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects, whose names match the
                ' placeholders written into the WHERE text above. SqlParameterCollection refuses a
                ' parameter that another command's collection still holds.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsBatch
                    sdaAdapter.Fill(dsData, "Batch")
                    ' The data set holds every row that matches all the comparisons together.
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed DataSet containing table column data sorted by the specified SQL Server ORDERBY clause using the
    ''' specified parameters and SQL Server WHERE clause.
    ''' </summary>
    ''' <param name="strOrderBy">Order by SQL clause.</param>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsBatch
        ' Combines the parameter filter of the previous overload with CheckOrderBy. The filter is
        ' appended first and the ORDER BY second, which is the order SQL requires.
        Try
            Dim spParam As SqlParameter
            Dim slstFilter As New List(Of String)
            Dim strSQL As String

            ' Construct an SqlCommand to retrieve the required data
            strSQL = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each parameter name becomes its column name here, as in the unsorted
                    ' overload.
                    slstFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If slstFilter.Count > 0 Then strSQL &= " WHERE " & Join(slstFilter.ToArray, " AND ")
            ' This is appended unconditionally, so a valid sort clause is always required. With no
            ' parameters the text reads "FROM [Batch] ORDER BY ...".
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameters are attached only after the SQL text is complete, so a bad sort
                ' clause fails before any parameter is taken from the caller.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsBatch
                    sdaAdapter.Fill(dsData, "Batch")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

#Region " Like "

    ''' <summary>
    ''' Returns a typed DataSet containing table column data using the specified parameters and a SQL Server LIKE clause for
    ''' string parameters and a SQL Server "equal to" clause for non-string parameters.
    ''' </summary>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsBatch
        ' Works like the parameter-filtered GetDataSet, but each string-valued parameter is
        ' compared with LIKE, so the caller controls matching through SQL Server wildcards in the
        ' value. For example, @fldBatchDescription = "Mixed%" matches every description starting
        ' with Mixed. A value containing no % or _ must match the whole text.
        Try
            Dim spParam As SqlParameter
            Dim slstFilter As New List(Of String)
            Dim strSQL As String

            ' Construct an SqlCommand to retrieve the required data
            strSQL = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The branch depends on the runtime type of Value, not on DbType or SqlDbType.
                    ' A parameter declared as a string type but holding DBNull.Value or a number
                    ' therefore takes the = branch.
                    If TypeOf spParam.Value Is String Then
                        ' For example, "@fldBatchComment" with the value "%late%" produces
                        ' "[fldBatchComment] LIKE @fldBatchComment". The wildcard travels inside
                        ' the parameter value, not the SQL text.
                        slstFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Numbers, dates and booleans keep exact equality, as in the non-Like
                        ' overloads.
                        slstFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' Mixed conditions are joined with AND in the order the parameters were passed. The
            ' order changes only the text, not which rows match.
            If slstFilter.Count > 0 Then strSQL &= " WHERE " & Join(slstFilter.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The same parameter objects used to choose LIKE or = are bound here, so each
                ' placeholder resolves to its own value.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsBatch
                    sdaAdapter.Fill(dsData, "Batch")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed DataSet containing table column data sorted by the specified SQL Server ORDERBY clause using the
    ''' specified parameters and a SQL Server LIKE clause for string parameters and a SQL Server "equal to" clause for
    ''' non-string parameters.
    ''' </summary>
    ''' <param name="strOrderBy">Order by SQL clause.</param>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDsBatch
        ' The Like filter combined with a CheckOrderBy sort, assembled in the same order as the
        ' sorted parameter overload: filter first, then ORDER BY.
        Try
            Dim spParam As SqlParameter
            Dim slstFilter As New List(Of String)
            Dim strSQL As String

            ' Construct an SqlCommand to retrieve the required data
            strSQL = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        ' As in GetDataSetLike, only values whose runtime type is String get LIKE.
                        slstFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        slstFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If slstFilter.Count > 0 Then strSQL &= " WHERE " & Join(slstFilter.ToArray, " AND ")
            ' The sort clause is required even when no parameters are passed.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsBatch
                    sdaAdapter.Fill(dsData, "Batch")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

#Region " Public Methods - Get Row(s) to Typed DataSets by Primary Key "

    ''' <summary>
    ''' Returns a typed DataSet containing a row where the primary key fields match the specified values.
    ''' </summary>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal lngfldBatchID As Long) As clsDsBatch
        ' A key lookup that returns a clsDsBatch instead of a clsDtBatch. The statement and
        ' parameter are the same as in GetDataTable; only the container differs.
        Try
            ' Construct an SqlCommand to retrieve the required data
            Const strSQL As String = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch] " & _
                "WHERE [fldBatchID] = @fldBatchID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsBatch
                    ' An ID with no matching row leaves an empty Batch table in the returned data
                    ' set.
                    sdaAdapter.Fill(dsData, "Batch")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed DataSet containing a row where the primary key fields match the specified values sorted by
    ''' the specified SQL Server ORDERBY clause.
    ''' </summary>
    ''' <param name="strOrderBy">Order by SQL clause.</param>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal lngfldBatchID As Long) As clsDsBatch
        ' A key lookup with a sort. The ORDER BY only orders rows that share the requested
        ' fldBatchID.
        Try
            ' Construct an SqlCommand to retrieve the required data
            Dim strSQL As String = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch] " & _
                "WHERE [fldBatchID] = @fldBatchID " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The key is bound as a bigint parameter, as in the unsorted key overload.
                scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsBatch
                    sdaAdapter.Fill(dsData, "Batch")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Public Methods - Get Typed Record(s) "

    ''' <summary>
    ''' Returns a typed DataSet containing a row where the primary key fields match the specified values.
    ''' </summary>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal lngfldBatchID As Long) As clsDsBatch
        ' The same key query and data-set result as the key overload of GetDataSet. Only the
        ' wrapped error prefix differs, and it names GetRecord.
        Try
            ' Construct an SqlCommand to retrieve the required data
            Const strSQL As String = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch] " & _
                "WHERE [fldBatchID] = @fldBatchID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsBatch
                    sdaAdapter.Fill(dsData, "Batch")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetRecord: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed DataSet containing a row using the specified parameters and SQL Server WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsBatch
        ' The same equality filter as the parameter-filtered GetDataSet. The returned data set
        ' holds every matching row, since nothing in the statement limits the count to one.
        Try
            Dim spParam As SqlParameter
            Dim slstFilter As New List(Of String)
            Dim strSQL As String

            ' Construct an SqlCommand to retrieve the required data
            strSQL = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' As elsewhere, the column name comes from the parameter name with the '@'
                    ' removed.
                    slstFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If slstFilter.Count > 0 Then strSQL &= " WHERE " & Join(slstFilter.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' A parameter name that is not a column of Batch passes the '@' check and fails
                ' only at the server when Fill runs.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsBatch
                    sdaAdapter.Fill(dsData, "Batch")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetRecord: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

#Region " Like "

    ''' <summary>
    ''' Returns a typed DataSet containing a row using the specified parameters and a SQL Server LIKE clause for
    ''' string parameters and a SQL Server "equal to" clause for non-string parameters.
    ''' </summary>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsBatch
        ' The LIKE and = rules of GetDataSetLike, with the GetRecord error prefix. Every row that
        ' matches is returned.
        Try
            Dim spParam As SqlParameter
            Dim slstFilter As New List(Of String)
            Dim strSQL As String

            ' Construct an SqlCommand to retrieve the required data
            strSQL = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        ' The LIKE branch applies only to values whose runtime type is String.
                        slstFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        slstFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If slstFilter.Count > 0 Then strSQL &= " WHERE " & Join(slstFilter.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsBatch
                    sdaAdapter.Fill(dsData, "Batch")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetRecord: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

#Region " Public Methods - Get Typed Row(s) "

    ''' <summary>
    ''' Returns a typed data row or Nothing.
    ''' </summary>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    ''' <param name="stTransaction">Transaction to which this command will be enlisted.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As clsDbBatch.clsDrBatch
        ' drRow stays Nothing unless Fill returns at least one row; that is where the "or Nothing"
        ' result comes from.
        Dim drRow As clsDbBatch.clsDrBatch = Nothing

        ' This overload reads the whole Batch table, with no WHERE and no ORDER BY, and keeps only
        ' the first row. Which row comes first is whatever order the server returns them in.
        Try
            ' Construct an SqlCommand to retrieve the required data
            Const strSQL As String = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch]"

            ' The three-argument constructor enlists the command in stTransaction. SqlClient
            ' requires this when the connection has a pending local transaction, and it accepts
            ' Nothing when there is none.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' A table is filled here, not a data set, so Rows(0) can be cast directly to
                    ' the row type the table creates.
                    Using dtData As New clsDtBatch

                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' CType on a reference type is a plain conversion. If the table
                            ' created some other row type, the cast would throw
                            ' InvalidCastException, which the catch below wraps.
                            drRow = CType(dtData.Rows(0), clsDrBatch)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped, as in the methods above.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataRow: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try

        ' The row is returned after the Try, so the found and not-found cases leave by the same
        ' path. Every failure has already left by throwing.
        Return drRow
    End Function

    ''' <summary>
    ''' Returns a typed data row or Nothing.
    ''' </summary>
    ''' <param name="scConnection">Connection to a SQL Server database.</param>
    ''' <param name="stTransaction">Transaction to which this command will be enlisted.</param>
    ''' <param name="aspParams">Array of parameters to include in SQL Server WHERE clause.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDbBatch.clsDrBatch
        ' The parameter filter of GetDataSet, run inside the caller's transaction. When several
        ' rows match, only the first returned is kept; with no parameters this behaves like the
        ' overload above.
        Dim drRow As clsDbBatch.clsDrBatch = Nothing

        Try
            Dim spParam As SqlParameter
            Dim slstFilter As New List(Of String)
            Dim strSQL As String

            ' Construct an SqlCommand to retrieve the required data
            strSQL = _
                "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], " & _
                          "[fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], " & _
                          "[fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], " & _
                          "[fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] " & _
                "FROM [Batch]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The '@' rule is enforced here as well, and the throw is wrapped by this
                    ' method's catch.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, @fldBatchNo produces "[fldBatchNo] = @fldBatchNo".
                    slstFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If slstFilter.Count > 0 Then strSQL &= " WHERE " & Join(slstFilter.ToArray, " AND ")

            ' Enlisting in the transaction lets this read run on a connection that is in the
            ' middle of a transaction the caller started.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtBatch

                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' With no matching row, Rows.Count is 0 and Nothing is returned.
                            drRow = CType(dtData.Rows(0), clsDrBatch)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataRow: Error retrieving data from table ""Batch"": " & _
                                           ex.Message, ex)
        End Try

        Return drRow
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' The names CheckOrderBy matches against: the same sixteen names as the SELECT lists. A column
    ''' added to the queries cannot be sorted on until it is added here as well, and the casing
    ''' stored here is the casing written into the SQL.
    ''' </summary>
    Private Shared ReadOnly astrOrderByColumns As String() = { _
        "fldBatchID", "fldBatchNo", "fldBatchDate", "fldBatchDescription", _
        "fldBatchComment", "fldBatchService", "fldSpecieCode", "fldBatchCount", _
        "fldBatchWeight", "fldBatchProcessed", "fldBatchFreight", "fldBatchLocationID", _
        "fldBatchColour", "fldBatchActive", "fldBatchOperator", "fldBatchOverheads"}

    ''' <summary>
    ''' Accepts an ORDER BY clause made of comma-separated column names of table "Batch", each optionally followed by
    ''' ASC or DESC, and returns it rebuilt from the known column names.
    ''' </summary>
    ''' <param name="strOrderBy">Order by SQL clause.</param>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Nothing is rejected outright. An empty string passes this check but fails below, because
        ' splitting it yields one item with no words in it.
        If strOrderBy Is Nothing Then
            Throw New ApplicationException("Invalid ORDER BY clause.")
        End If

        Dim slstItems As New List(Of String)
        ' Each comma-separated item is checked on its own. For example, "fldBatchNo DESC,
        ' fldBatchDate" yields the two items "fldBatchNo DESC" and " fldBatchDate".
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks with empty entries removed tolerates extra
            ' whitespace and clauses wrapped across lines. " fldBatchDate" becomes the single word
            ' "fldBatchDate".
            Dim astrParts As String() = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
                                                      StringSplitOptions.RemoveEmptyEntries)
            ' An item with no words, such as the empty item from ",," or a trailing comma, is
            ' rejected. So is an item with three or more words, such as "fldBatchNo DESC NULLS".
            ' Either case rejects the whole clause.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If

            Dim strColumn As String = astrParts(0)
            ' Table-qualified names are accepted by stripping the prefix, ignoring case.
            ' "[Batch]." is 8 characters and "Batch." is 6, so "[Batch].[fldBatchID]" becomes
            ' "[fldBatchID]" and "batch.fldBatchNo" becomes "fldBatchNo".
            If strColumn.StartsWith("[Batch].", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring(8)
            ElseIf strColumn.StartsWith("Batch.", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring(6)
            End If
            ' One pair of enclosing brackets is then removed, leaving the bare name for the
            ' lookup. "[fldBatchID]" becomes "fldBatchID".
            If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            Dim strName As String = strColumn
            ' The lookup ignores case. For example, "FLDBATCHDATE" finds index 2, the entry
            ' "fldBatchDate".
            Dim intIndex As Integer = Array.FindIndex(astrOrderByColumns, _
                                                      Function(s As String) String.Equals(s, strName, StringComparison.OrdinalIgnoreCase))
            ' Any name not in the array, including columns of other tables, expressions and
            ' function calls, makes the whole clause invalid.
            If intIndex < 0 Then
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If

            ' The output is built from the array entry, never from the caller's text, so only
            ' listed names reach the SQL, in their stored casing. "fldbatchno" is written as
            ' "[fldBatchNo]".
            Dim strOut As String = "[" & astrOrderByColumns(intIndex) & "]"
            If astrParts.Length = 2 Then
                ' The direction is compared after ToUpperInvariant, so "desc" and "Desc" are
                ' accepted and written as "DESC". With no direction word nothing is added, and SQL
                ' Server sorts ascending.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New ApplicationException("Invalid ORDER BY clause.")
                End If
                strOut &= " " & strDirection
            End If
            ' A repeated column passes this method unchanged; SQL Server then rejects the
            ' duplicate ORDER BY item when the query runs.
            slstItems.Add(strOut)
        Next

        ' The items are rejoined with ", ". Traced through, "batch.fldbatchno desc,[fldBatchDate]"
        ' returns "[fldBatchNo] DESC, [fldBatchDate]".
        Return String.Join(", ", slstItems)
    End Function

#End Region

End Class
