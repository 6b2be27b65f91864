' Reads rows of the SpecieFastGrade table into typed containers: a data set, a single typed row,
' or a typed data table, each with the columns fldSpecieCode, fldSpeciesFastGradeID and
' fldGradeCode. Every method starts from the same column list. The parameter-array overloads turn
' each SqlParameter name into a WHERE clause and join the clauses with AND, so a parameter's name
' is also its column name. The Like variants compare string-valued parameters with LIKE, the Sort
' variants append an ORDER BY built by OrderByTerm, and the two-Int16 overloads filter on
' fldSpecieCode and fldSpeciesFastGradeID. Every method except GetRecord and GetRecordLike runs
' inside the caller's transaction, and every failure except a thread abort reaches the caller as
' an ApplicationException wrapping the original.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Threading
Partial Friend NotInheritable Class clsDbSpecieFastGrade

#Region "Table: SpecieFastGrade"

#Region "Retrieve Record Methods"

    ''' <summary>
    ''' Returns a clsDsSpecieFastGrade
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecieFastGrade
        ' Builds a filtered SELECT from the parameters and fills a new clsDsSpecieFastGrade. No
        ' transaction is attached, so the connection must not have a pending local transaction,
        ' because ADO.NET refuses to run a command without it on such a connection. An empty
        ' parameter array adds no WHERE clause, so the whole table is returned.
        Try
            Dim lst As New List(Of String)

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            Dim param As SqlParameter

            ' Each parameter name serves as both column and placeholder, in array order. A single
            ' parameter @fldGradeCode gives "[fldGradeCode] = @fldGradeCode". Adding
            ' @fldSpecieCode makes the filter read "[fldGradeCode] = @fldGradeCode AND
            ' [fldSpecieCode] = @fldSpecieCode".
            For Each param In aspParams
                ' Trim("@"c) removes every leading and trailing @ sign, so only the bare column
                ' name goes inside the brackets while the placeholder keeps its sign.
                If Not param.ParameterName.StartsWith("@") Then
                    ' This check throws inside the Try, so the caller receives it wrapped by the
                    ' general Catch below, with the retrieval message in front of it.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' Create a clause out of the current parameter
                lst.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            ' Add on the list of clauses in the WHERE section
            If lst.Count > 0 Then
                ' Joining with " AND " means a row must satisfy every parameter; there is no way
                ' to express OR through these overloads.
                strSQL = strSQL + " WHERE " + Join(lst.ToArray, " AND ")
            End If

            ' The Using blocks dispose the command and adapter even when Fill throws, and the
            ' Return inside them still runs that disposal before control leaves.
            Using cmSelect As New SqlCommand(strSQL, scConnection)
                ' A query running past 30 seconds raises a SqlException, which the general Catch
                ' wraps.
                cmSelect.CommandTimeout = 30
                ' AddRange puts the caller's SqlParameter objects themselves into this command's
                ' collection. ADO.NET rejects a parameter already held by another command's
                ' collection, so callers should pass fresh parameter objects on each call.
                cmSelect.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlDataAdapter(cmSelect)
                    ' A new data set is created on every call, so results from separate calls
                    ' never mix, and the caller owns the returned object.
                    Dim dsDataSet As New clsDsSpecieFastGrade
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open. The rows go into the data set's
                    ' table named SpecieFastGrade, which Fill creates if the data set does not
                    ' already hold it.
                    adAdapter.Fill(dsDataSet, "SpecieFastGrade")

                    Return (dsDataSet)
                End Using

            End Using

        Catch ex As ThreadAbortException
            ' ThreadAbortException is caught ahead of the general handler so that an abort
            ' propagates as itself rather than being wrapped. Swapping the two Catch blocks would
            ' change that.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException with the original as
            ' InnerException, including the name check, SQL errors and timeouts. Callers that
            ' catch SqlException directly will therefore not see it.
            Throw New ApplicationException("clsDbSpecieFastGrade.GetRecord: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetRecord, except that string-valued parameters compare with LIKE, so the caller
    ''' puts any wildcards in the value itself. For example, a string value "1%" on a parameter
    ''' gives a LIKE test matching entries that start with 1.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsSpecieFastGrade
        Try
            Dim lst As New List(Of String)

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            Dim param As SqlParameter

            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' Create a clause out of the current parameter
                If TypeOf (param.Value) Is String Then
                    lst.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    lst.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If
            Next

            ' Add on the list of clauses in the WHERE section
            If lst.Count > 0 Then
                strSQL = strSQL + " WHERE " + Join(lst.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlDataAdapter(cmSelect)
                    Dim dsDataSet As New clsDsSpecieFastGrade
                    adAdapter.Fill(dsDataSet, "SpecieFastGrade")

                    Return (dsDataSet)
                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetRecord: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try
    End Function


#End Region

#Region "Row Retrieval Methods"

    ''' <summary>
    ''' Returns a clsDrSpecieFastGrade
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbSpecieFastGrade.clsDrSpecieFastGrade
        Dim drSpecieFastGrade As clsDbSpecieFastGrade.clsDrSpecieFastGrade = Nothing

        ' Reads the whole table inside the caller's transaction and keeps only the first row
        ' returned. With no ORDER BY, the server decides which row comes first.
        Try
            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Passing stTransaction enlists the command in the caller's transaction, so changes
            ' made earlier in that transaction are visible to this read. The transaction must
            ' belong to scConnection.
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30

                Using adAdapter As New SqlDataAdapter(cmSelect)

                    Using dtSpecieFastGrade As New clsDtSpecieFastGrade
                        adAdapter.Fill(dtSpecieFastGrade)

                        ' The guard leaves the result as Nothing for an empty table instead of
                        ' indexing Rows(0), which would throw.
                        If dtSpecieFastGrade.Rows.Count > 0 Then
                            ' The first row is picked out before the Using block disposes the
                            ' table; any further rows are dropped.
                            drSpecieFastGrade = dtSpecieFastGrade.Rows(0)
                        End If
                    End Using

                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataRow: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try

        ' Nothing means no row was found, so callers must test for it before reading fields.
        Return drSpecieFastGrade
    End Function

    ''' <summary>
    ''' Returns a clsDrSpecieFastGrade
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbSpecieFastGrade.clsDrSpecieFastGrade
        Dim drSpecieFastGrade As clsDbSpecieFastGrade.clsDrSpecieFastGrade = Nothing

        ' Builds the same AND-joined equality filter as GetRecord, but runs it in the transaction
        ' and returns only the first matching row. If two rows share the filtered value, for
        ' example fldGradeCode = 3, only the one the server returns first comes back.
        Try
            Dim lst As New List(Of String)

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            Dim param As SqlParameter

            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' Create a clause out of the current parameter
                lst.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            ' Add on the list of clauses in the WHERE section
            If lst.Count > 0 Then
                strSQL = strSQL + " WHERE " + Join(lst.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlDataAdapter(cmSelect)

                    Using dtSpecieFastGrade As New clsDtSpecieFastGrade
                        adAdapter.Fill(dtSpecieFastGrade)

                        If dtSpecieFastGrade.Rows.Count > 0 Then
                            drSpecieFastGrade = dtSpecieFastGrade.Rows(0)
                        End If
                    End Using

                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataRow: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try

        Return drSpecieFastGrade
    End Function

    ''' <summary>
    ''' A transaction-bound first-row lookup that uses LIKE for string values. A pattern matching
    ''' many rows still yields only one row, or Nothing when none match.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbSpecieFastGrade.clsDrSpecieFastGrade
        Dim drSpecieFastGrade As clsDbSpecieFastGrade.clsDrSpecieFastGrade = Nothing

        Try
            Dim lst As New List(Of String)

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            Dim param As SqlParameter

            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' Create a clause out of the current parameter
                If TypeOf (param.Value) Is String Then
                    lst.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    lst.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If
            Next

            ' Add on the list of clauses in the WHERE section
            If lst.Count > 0 Then
                strSQL = strSQL + " WHERE " + Join(lst.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlDataAdapter(cmSelect)

                    Using dtSpecieFastGrade As New clsDtSpecieFastGrade
                        adAdapter.Fill(dtSpecieFastGrade)

                        If dtSpecieFastGrade.Rows.Count > 0 Then
                            drSpecieFastGrade = dtSpecieFastGrade.Rows(0)
                        End If
                    End Using

                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataRow: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try

        Return drSpecieFastGrade
    End Function


    ''' <summary>
    ''' Returns a clsDrSpecieFastGrade
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtfldSpecieCode As Int16, ByVal shtfldSpeciesFastGradeID As Int16) As clsDbSpecieFastGrade.clsDrSpecieFastGrade
        Dim drSpecieFastGrade As clsDbSpecieFastGrade.clsDrSpecieFastGrade = Nothing

        ' The statement is fixed, with both placeholders. A row must match both values, so the
        ' pair of fldSpecieCode and fldSpeciesFastGradeID selects the row.
        Try
            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]" & _
                " WHERE [fldSpecieCode] = @fldSpecieCode" & _
                " AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' AddWithValue with an Int16 infers SqlDbType.SmallInt, so both values are sent as
                ' smallint. Numbers outside -32768 to 32767 fail at the caller's conversion to
                ' Int16, before this method is reached.
                cmSelect.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                cmSelect.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)

                Using adAdapter As New SqlDataAdapter(cmSelect)

                    Using dtSpecieFastGrade As New clsDtSpecieFastGrade
                        adAdapter.Fill(dtSpecieFastGrade)

                        If dtSpecieFastGrade.Rows.Count > 0 Then
                            drSpecieFastGrade = dtSpecieFastGrade.Rows(0)
                        End If
                    End Using

                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataRow: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try

        Return drSpecieFastGrade
    End Function


#End Region

#Region "DataTable Retrieval Methods"

    ''' <summary>
    ''' Returns a clsDtSpecieFastGrade
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        ' Reads the whole table inside the transaction. When there are no rows it returns an empty
        ' typed table, not Nothing.
        Try
            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30

                Using adAdapter As New SqlDataAdapter(cmSelect)
                    ' The table is created outside any Using block because it is returned, and
                    ' from then on the caller owns it.
                    Dim dtSpecieFastGrade As New clsDtSpecieFastGrade
                    adAdapter.Fill(dtSpecieFastGrade)

                    Return (dtSpecieFastGrade)
                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDtSpecieFastGrade
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        ' OrderByTerm builds the sort text, and it is concatenated into the statement because
        ' ORDER BY column names cannot be sent as SQL parameters.
        Try
            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] ORDER BY " + OrderByTerm(strOrderBy)

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30

                Using adAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtSpecieFastGrade As New clsDtSpecieFastGrade
                    adAdapter.Fill(dtSpecieFastGrade)

                    Return (dtSpecieFastGrade)
                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns a clsDtSpecieFastGrade
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        ' Returns every row that satisfies all the equality clauses built from the parameters,
        ' read in the transaction. An empty parameter array returns every row.
        Try
            Dim lst As New List(Of String)

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            Dim param As SqlParameter

            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' Create a clause out of the current parameter
                lst.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            ' Add on the list of clauses in the WHERE section
            If lst.Count > 0 Then
                strSQL = strSQL + " WHERE " + Join(lst.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtSpecieFastGrade As New clsDtSpecieFastGrade
                    adAdapter.Fill(dtSpecieFastGrade)

                    Return (dtSpecieFastGrade)
                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the parameter filter of GetDataTable with a sort. The parameters are bound after
    ''' the SQL text is complete, including the ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        Try
            Dim lst As New List(Of String)

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            Dim param As SqlParameter

            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' Create a clause out of the current parameter
                lst.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            ' Add on the list of clauses in the WHERE section
            If lst.Count > 0 Then
                strSQL = strSQL + " WHERE " + Join(lst.ToArray, " AND ")
            End If

            ' SQL requires ORDER BY after WHERE, so the sort is appended only once the filter is
            ' complete. For example, @fldSpecieCode gives "... WHERE [fldSpecieCode] =
            ' @fldSpecieCode ORDER BY " followed by OrderByTerm's result.
            strSQL &= " ORDER BY " + OrderByTerm(strOrderBy)


            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtSpecieFastGrade As New clsDtSpecieFastGrade
                    adAdapter.Fill(dtSpecieFastGrade)

                    Return (dtSpecieFastGrade)
                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every matching row in one table, testing String values with LIKE and other values
    ''' with =. A parameter holding "A%" returns all rows whose column starts with A.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        Try
            Dim lst As New List(Of String)

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            Dim param As SqlParameter

            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' Create a clause out of the current parameter
                If TypeOf (param.Value) Is String Then
                    lst.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    lst.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If
            Next

            ' Add on the list of clauses in the WHERE section
            If lst.Count > 0 Then
                strSQL = strSQL + " WHERE " + Join(lst.ToArray, " AND ")
            End If

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtSpecieFastGrade As New clsDtSpecieFastGrade
                    adAdapter.Fill(dtSpecieFastGrade)

                    Return (dtSpecieFastGrade)
                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the ORDER BY of the Sort variants, and
    ''' appends the sort after all clauses.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        Try
            Dim lst As New List(Of String)

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            Dim param As SqlParameter

            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' Create a clause out of the current parameter
                If TypeOf (param.Value) Is String Then
                    lst.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    lst.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If
            Next

            ' Add on the list of clauses in the WHERE section
            If lst.Count > 0 Then
                strSQL = strSQL + " WHERE " + Join(lst.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " + OrderByTerm(strOrderBy)

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtSpecieFastGrade As New clsDtSpecieFastGrade
                    adAdapter.Fill(dtSpecieFastGrade)

                    Return (dtSpecieFastGrade)
                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try
    End Function



    ''' <summary>
    ''' Returns a clsDtSpecieFastGrade
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtfldSpecieCode As Int16, ByVal shtfldSpeciesFastGradeID As Int16) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        ' Uses the same key-pair filter as the two-Int16 GetDataRow, but returns every matching
        ' row in a table, which is empty when none match.
        Try
            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]" & _
                " WHERE [fldSpecieCode] = @fldSpecieCode" & _
                " AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                cmSelect.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)

                Using adAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtSpecieFastGrade As New clsDtSpecieFastGrade
                    adAdapter.Fill(dtSpecieFastGrade)

                    Return (dtSpecieFastGrade)
                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDtSpecieFastGrade
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtfldSpecieCode As Int16, ByVal shtfldSpeciesFastGradeID As Int16) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        Try
            ' In Visual Basic, + binds tighter than &, so " ORDER BY " + OrderByTerm(...) is
            ' joined first and then appended. The result is the same text as with & throughout,
            ' and the sort follows both conditions.
            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]" & _
                " WHERE [fldSpecieCode] = @fldSpecieCode" & _
                " AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID" & _
            " ORDER BY " + OrderByTerm(strOrderBy)

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                cmSelect.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)

                Using adAdapter As New SqlDataAdapter(cmSelect)
                    Dim dtSpecieFastGrade As New clsDtSpecieFastGrade
                    adAdapter.Fill(dtSpecieFastGrade)

                    Return (dtSpecieFastGrade)
                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try
    End Function


#End Region


#Region "DataSet Retrieval Methods"

    ''' <summary>
    ''' Returns a clsDsSpecieFastGrade with all records from the SpecieFastGrade table
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsSpecieFastGrade
        ' Reads the whole table inside the transaction into a new clsDsSpecieFastGrade. The result
        ' has the same shape as GetRecord with no parameters, but the read is bound to
        ' stTransaction.
        Try
            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30

                Using adAdapter As New SqlDataAdapter(cmSelect)
                    Dim dsSpecieFastGrade As New clsDsSpecieFastGrade
                    ' Passing the table name makes Fill load the data set's SpecieFastGrade table
                    ' instead of one with the default name "Table", so code that reads the data
                    ' set by that name sees the rows.
                    adAdapter.Fill(dsSpecieFastGrade, "SpecieFastGrade")

                    Return (dsSpecieFastGrade)
                End Using

            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: Error retrieving data from table ""SpecieFastGrade"": " + ex.Message, ex)
        End Try
    End Function


#End Region

#End Region

End Class
