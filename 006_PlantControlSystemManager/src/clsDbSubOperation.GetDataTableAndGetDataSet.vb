' Reads rows of the SubOperation table into typed results: a clsDtSubOperation table or a
' clsDsSubOperation set. Every loader selects the same thirteen columns. The loaders differ only
' in how they add a WHERE clause and whether they append ORDER BY with the text returned by
' OrderByTerm. Each call opens its own connection from Connection.PcsConnectionString, fills a new
' result object and disposes everything before returning, so the methods share no state and need
' no calling order. Failures other than a thread abort come back as ApplicationException, with the
' original error as InnerException.
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbSubOperation

#Region "Load (GetDataTable)"

  ''' <summary>
  ''' Loads every row with no filter, sorted by the term OrderByTerm builds from strOrderBy. The
  ''' table overloads without a filter call no shared helper, so the select list is written out in
  ''' full here.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtSubOperation
    Try
      ' OrderByTerm runs while the SQL text is being built, before any connection opens, so an
      ' exception from it still lands in the Catch below and is wrapped like a database error.
      Dim strQuery As String = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation] " & _
                               "ORDER BY " & OrderByTerm(strOrderBy)

      ' The connection is scoped to this call. The Using block disposes it even when the Return
      ' inside the nested blocks leaves early or Fill throws.
      Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()

        Using cmdDb As New SqlClient.SqlCommand(strQuery, cnDb)
          ' The limit is in seconds. A query that runs longer fails with a SqlException, which the
          ' Catch below wraps.
          cmdDb.CommandTimeout = 30

          Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
            Dim dtResults As New clsDtSubOperation
            ' Fill requires a DataTable here, so clsDtSubOperation must derive from it. Columns
            ' are matched by the names in the select list, and an empty table comes back when no
            ' rows exist.
            adpDb.Fill(dtResults)
            Return dtResults
          End Using
        End Using

        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged rather than wrapped, so the runtime still sees a
      ' ThreadAbortException.
      Throw
    Catch ex As Exception
      ' Every other failure becomes an ApplicationException whose message names the table and
      ' appends the original message. The original exception is kept as InnerException, so
      ' SqlException details stay available to the caller.
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function

  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSubOperation
    Try
      Dim strSQL As String, colConditions As New List(Of String)
      strSQL = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation]"
      ' One condition per parameter, in the order the caller passed them. The conditions are
      ' joined with AND, so a row must satisfy all of them.
      For Each spParam As SqlClient.SqlParameter In aspParams
        ' The column name comes from the parameter name, so a name without "@" cannot serve as
        ' both. This exception is thrown inside the Try, so the caller receives it wrapped once
        ' more by the generic Catch, with the prefixed message.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Trim("@") strips the "@" to get the bare column name inside brackets, while the right
        ' side keeps the full placeholder. For "@fldSubOperationCount" this gives
        ' "[fldSubOperationCount] = @fldSubOperationCount".
        colConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
      Next
      ' Two parameters give " WHERE [a] = @a AND [b] = @b". With an empty array, the unfiltered
      ' SELECT runs.
      If colConditions.Count > 0 Then strSQL &= " WHERE " & Join(colConditions.ToArray, " AND ")
      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()
        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          ' The caller's own SqlParameter objects are attached to this command, so each one
          ' supplies the value for the placeholder of the same name built above. A SqlParameter
          ' that already belongs to another command's collection is rejected here by ADO.NET.
          cmdDB.Parameters.AddRange(aspParams)
          Using adpDB As New SqlClient.SqlDataAdapter(cmdDB)
            Dim dtResult As New clsDtSubOperation
            adpDB.Fill(dtResult)
            Return dtResult
          End Using
        End Using
        cnDB.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' This message prefix is shared with the other table loaders, so the text alone does not say
      ' which overload failed. The inner exception carries the detail.
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Combines the equality filter of GetDataTable with sorting. The clauses must stay in
  ''' WHERE-then-ORDER BY order, because SQL Server rejects ORDER BY placed before WHERE.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSubOperation
    Try
      Dim strSQL As String, colConditions As New List(Of String)
      strSQL = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        colConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
      Next
      ' WHERE is added only when at least one parameter was given, which leaves the ORDER BY right
      ' after FROM for an empty array.
      If colConditions.Count > 0 Then strSQL &= " WHERE " & Join(colConditions.ToArray, " AND ")
      ' The sort term goes last, after any WHERE. For example: " WHERE [fldOperatorCode] =
      ' @fldOperatorCode ORDER BY " followed by the OrderByTerm result.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()
        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          ' Parameters are bound after the text is final. Their names must match the placeholders
          ' written into the WHERE clause above.
          cmdDB.Parameters.AddRange(aspParams)
          Using adpDB As New SqlClient.SqlDataAdapter(cmdDB)
            Dim dtResult As New clsDtSubOperation
            adpDB.Fill(dtResult)
            Return dtResult
          End Using
        End Using
        cnDB.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function

  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSubOperation
    Try
      Dim strSQL As String, colConditions As New List(Of String)
      strSQL = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The choice depends on the runtime type of Value, not on DbType. A Nothing or DBNull
        ' value is not a String, so it takes the equality branch, as do numbers, dates and
        ' booleans.
        If TypeOf spParam.Value Is String Then
          ' For a string value, the condition becomes, for example, "[fldSubOperationProductCode]
          ' LIKE @fldSubOperationProductCode", so any % or _ in the value acts as a pattern.
          colConditions.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
        Else
          colConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
        End If
      Next
      If colConditions.Count > 0 Then strSQL &= " WHERE " & Join(colConditions.ToArray, " AND ")
      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()
        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          ' Values are sent as parameters and never pasted into the SQL text. Only the column
          ' names taken from ParameterName become part of the statement.
          cmdDB.Parameters.AddRange(aspParams)
          Using adpDB As New SqlClient.SqlDataAdapter(cmdDB)
            Dim dtResult As New clsDtSubOperation
            adpDB.Fill(dtResult)
            Return dtResult
          End Using
        End Using
        cnDB.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Pattern filter as in GetDataTableLike, followed by ORDER BY from OrderByTerm. It mixes LIKE
  ''' and = conditions exactly as that method does, joined with AND.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSubOperation
    Try
      Dim strSQL As String, colConditions As New List(Of String)
      strSQL = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The same value-type test as the unsorted Like loader. A parameter with value 7 and one
        ' with value "A%" produce "[x] = @x AND [y] LIKE @y".
        If TypeOf spParam.Value Is String Then
          colConditions.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
        Else
          colConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
        End If
      Next
      If colConditions.Count > 0 Then strSQL &= " WHERE " & Join(colConditions.ToArray, " AND ")
      ' ORDER BY is appended after the WHERE clause is complete, and it is applied even when no
      ' conditions were built.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()
        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          cmdDB.Parameters.AddRange(aspParams)
          Using adpDB As New SqlClient.SqlDataAdapter(cmdDB)
            Dim dtResult As New clsDtSubOperation
            adpDB.Fill(dtResult)
            Return dtResult
          End Using
        End Using
        cnDB.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function
#End Region

#Region "Load (Individual)"

  ''' <summary>
  ''' Loads the rows whose fldSubOperationID equals the given Long. The result is an empty table
  ''' when nothing matches. Unlike the ParamArray overloads, the filter column is fixed and the
  ''' parameter is created here.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal lngfldSubOperationID As Long) As clsDtSubOperation
    Try
      Dim strQuery As String = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation] " & _
                               "WHERE [fldSubOperationID] = @fldSubOperationID"

      Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()

        Using cmdDb As New SqlClient.SqlCommand(strQuery, cnDb)
          cmdDb.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Long, which maps to bigint. The name must
          ' match the @fldSubOperationID placeholder in the query text.
          cmdDb.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

          Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
            Dim dtResults As New clsDtSubOperation
            ' Fill adds the matching rows to the new table. The caller checks Rows.Count to tell
            ' found from not found.
            adpDb.Fill(dtResults)
            Return dtResults
          End Using
        End Using

        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' The ID lookup with an ORDER BY appended. The fixed WHERE clause comes first so the sort term
  ''' follows it, as SQL requires.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldSubOperationID As Long) As clsDtSubOperation
    Try
      Dim strQuery As String = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation] " & _
                               "WHERE [fldSubOperationID] = @fldSubOperationID" & _
                               " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()

        Using cmdDb As New SqlClient.SqlCommand(strQuery, cnDb)
          cmdDb.CommandTimeout = 30
          ' Bound the same way as the unsorted ID lookup. The sort text is part of the statement,
          ' and only the ID is passed as a parameter.
          cmdDb.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)

          Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
            Dim dtResults As New clsDtSubOperation
            adpDb.Fill(dtResults)
            Return dtResults
          End Using
        End Using

        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function
#End Region

#Region "Load DataSet"

  ''' <summary>
  ''' Unfiltered and unsorted load, returned as a clsDsSubOperation instead of a table, for callers
  ''' that need the DataSet form.
  ''' </summary>
  Friend Shared Function GetDataSet() As clsDsSubOperation
    Try
      Dim strQuery As String = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation]"

      Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()

        Using cmdDb As New SqlClient.SqlCommand(strQuery, cnDb)
          cmdDb.CommandTimeout = 30

          Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
            Dim dsResults As New clsDsSubOperation
            ' Fill with a table name puts the rows into the set's table called "SubOperation", and
            ' the adapter creates that table if the set does not already define it. Code that
            ' reads the result should look the table up by that name.
            adpDb.Fill(dsResults, "SubOperation")
            Return dsResults
          End Using
        End Using

        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The DataSet loaders use their own message prefix, so the text tells a failed set load
      ' apart from a failed table load.
      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Same query as the sorted unfiltered table load. Only the container differs: rows go into the
  ''' "SubOperation" table of a new clsDsSubOperation.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSubOperation
    Try
      Dim strQuery As String = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation] " & _
                               "ORDER BY " & OrderByTerm(strOrderBy)

      ' A new connection opens for each call, as in the table loaders. Nothing is cached between
      ' calls.
      Using cnDb As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDb.Open()

        Using cmdDb As New SqlClient.SqlCommand(strQuery, cnDb)
          cmdDb.CommandTimeout = 30

          Using adpDb As New SqlClient.SqlDataAdapter(cmdDb)
            Dim dsResults As New clsDsSubOperation
            adpDb.Fill(dsResults, "SubOperation")
            Return dsResults
          End Using
        End Using

        cnDb.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Equality filter like GetDataTable(ParamArray), filling the "SubOperation" table of a new set.
  ''' With no parameters it returns the same rows as GetDataSet().
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSubOperation
    Try
      Dim strSQL As String, colConditions As New List(Of String)
      strSQL = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        ' The "@" check runs for each parameter before any SQL executes, so a bad name in any
        ' position stops the whole load with the wrapped ApplicationException.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        colConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
      Next
      If colConditions.Count > 0 Then strSQL &= " WHERE " & Join(colConditions.ToArray, " AND ")

      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()

        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          ' The parameter objects passed by the caller become part of this command's collection
          ' for the duration of the call.
          cmdDB.Parameters.AddRange(aspParams)

          Using adpDB As New SqlClient.SqlDataAdapter(cmdDB)
            Dim dsResult As New clsDsSubOperation
            adpDB.Fill(dsResult, "SubOperation")
            Return dsResult
          End Using
        End Using

        cnDB.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Equality filter plus sorting, returned as a set. The order of steps is the same as in
  ''' GetDataTableSort: conditions, then WHERE, then ORDER BY.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSubOperation
    Try
      Dim strSQL As String, colConditions As New List(Of String)
      strSQL = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        colConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
      Next
      If colConditions.Count > 0 Then strSQL &= " WHERE " & Join(colConditions.ToArray, " AND ")
      ' Added unconditionally, so an empty parameter array yields just "FROM [SubOperation] ORDER
      ' BY" followed by the term.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()

        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          cmdDB.Parameters.AddRange(aspParams)

          Using adpDB As New SqlClient.SqlDataAdapter(cmdDB)
            Dim dsResult As New clsDsSubOperation
            adpDB.Fill(dsResult, "SubOperation")
            Return dsResult
          End Using
        End Using

        cnDB.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Pattern filter like GetDataTableLike, filling the "SubOperation" table of a new set. String
  ''' values use LIKE and all other values use =.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSubOperation
    Try
      Dim strSQL As String, colConditions As New List(Of String)
      strSQL = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The test is on the value's runtime type. A numeric value held as text, such as "12", is
        ' therefore compared with LIKE.
        If TypeOf spParam.Value Is String Then
          colConditions.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
        Else
          colConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
        End If
      Next
      If colConditions.Count > 0 Then strSQL &= " WHERE " & Join(colConditions.ToArray, " AND ")

      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()

        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          ' Values bound here reach SQL Server unchanged, so LIKE wildcards in a string value are
          ' interpreted by the server.
          cmdDB.Parameters.AddRange(aspParams)

          Using adpDB As New SqlClient.SqlDataAdapter(cmdDB)
            Dim dsResult As New clsDsSubOperation
            adpDB.Fill(dsResult, "SubOperation")
            Return dsResult
          End Using
        End Using

        cnDB.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Pattern filter and sort, returned as a set. It builds the same SQL as GetDataTableLikeSort and
  ''' differs only in filling a named table inside a clsDsSubOperation.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSubOperation
    Try
      Dim strSQL As String, colConditions As New List(Of String)
      strSQL = "SELECT [fldSubOperationID], " & _
                                      "[fldSubOperationDate], " & _
                                      "[fldSubOperationWeight], " & _
                                      "[fldOperatorCode], " & _
                                      "[fldProductTypeID], " & _
                                      "[fldSubOperationTransactionID], " & _
                                      "[fldSubOperationKillNumber], " & _
                                      "[fldSubOperationProductEAN], " & _
                                      "[fldSubOperationProcessed], " & _
                                      "[fldSubOperationCount], " & _
                                      "[fldSubOperationExported], " & _
                                      "[fldSubOperationProductCode], " & _
                                      "[SubOperationMachineName] " & _
                               "FROM [SubOperation]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          ' For a string such as "%PORK%", the condition matches any row whose column contains
          ' that text. Whether the match ignores case depends on the column collation.
          colConditions.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
        Else
          colConditions.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
        End If
      Next
      If colConditions.Count > 0 Then strSQL &= " WHERE " & Join(colConditions.ToArray, " AND ")
      ' The sort term follows the finished WHERE clause. Changing the order of these two steps
      ' would produce invalid SQL.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()

        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          cmdDB.Parameters.AddRange(aspParams)

          Using adpDB As New SqlClient.SqlDataAdapter(cmdDB)
            Dim dsResult As New clsDsSubOperation
            adpDB.Fill(dsResult, "SubOperation")
            Return dsResult
          End Using
        End Using

        cnDB.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' As with the other loaders, thread aborts bypass this wrapper, and every other exception,
      ' including the "@" check above, arrives here as InnerException.
      Throw New ApplicationException("clsDbSubOperation.GetDataSet: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
    End Try
  End Function

#End Region

End Class
