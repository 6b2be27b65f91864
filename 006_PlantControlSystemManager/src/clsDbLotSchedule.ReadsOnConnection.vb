' Reads rows of the LotSchedule table through a SqlConnection the caller supplies, and returns
' them as the typed clsDsLotSchedule DataSet, a clsDtLotSchedule table or a single
' clsDrLotSchedule row. Each method builds one SELECT over the same sixteen columns. The rows are
' narrowed by the fldLotScheduleID key, by a WHERE clause generated from SqlParameter names, or
' not at all. Some methods then add an ORDER BY, which is first tested against
' SortListOrBlankPattern and then turned into text by OrderByTerm. The methods share no state, and
' none opens, closes or disposes the connection itself: SqlDataAdapter.Fill opens a closed
' connection for the call and closes it again. Every failure inside the methods, except
' ThreadAbortException, is rethrown as an ApplicationException that keeps the original as
' InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbLotSchedule

#Region " Instance Methods "

  ' ***********************************************************************************
  ' 
  ' Get specified records into a DataSet.
  '
  ' ***********************************************************************************
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal lngfldLotScheduleID As Int64) _
                          As clsDsLotSchedule

    ' The same sixteen columns, in this order, appear in every SELECT in this part of the class. A
    ' column added to the typed LotSchedule table has to be added to each copy before Fill will
    ' load it.
    Const strSql As String = "SELECT [fldLotScheduleID], " & _
                                    "[fldLotScheduleDeliveryDate], " & _
                                    "[fldLotScheduleKillDate], " & _
                                    "[fldLotScheduleBoneDate], " & _
                                    "[fldLotScheduleClosed], " & _
                                    "[fldProducerID], " & _
                                    "[fldAgentID], " & _
                                    "[fldProcessorID], " & _
                                    "[fldLotScheduleNote], " & _
                                    "[fldLotScheduleCount], " & _
                                    "[fldLotScheduleMalePrice], " & _
                                    "[fldLotScheduleFemalePrice], " & _
                                    "[fldLotScheduleBone], " & _
                                    "[fldLotScheduleOver], " & _
                                    "[fldSpecieCode], " & _
                                    "[fldGradeFedCode] " & _
                             "FROM [LotSchedule] " & _
                             "WHERE [fldLotScheduleID] = @fldLotScheduleID"

    ' No transaction is attached to this command. ADO.NET therefore refuses to run it while the
    ' connection has a pending local SqlTransaction, and the resulting InvalidOperationException
    ' is wrapped by the Catch below.
    Try

      ' - Create the select command.
      Using scmSelect As New SqlCommand(strSql, scConnection)

        ' CommandTimeout is in seconds. A query still running after 30 seconds fails with a
        ' SqlException, which reaches the caller wrapped like any other error.
        scmSelect.CommandTimeout = 30

        ' - Set parameters.
        scmSelect.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)

        ' - Create the data adapter and DataSet.
        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          ' Fill matches the result to the DataSet table named "LotSchedule" and creates one only
          ' if the DataSet has none. An unknown ID leaves that table empty; it does not turn the
          ' result into Nothing.
          Dim ds As New clsDsLotSchedule

          ' - Get data.
          sdaAdapter.Fill(ds, "LotSchedule")
          ' Returning from inside both Using blocks disposes the adapter and the command but not
          ' the DataSet, whose rows Fill has already copied. A connection that was open before the
          ' call is left open.
          Return ds

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      ' ThreadAbortException has its own Catch so that it propagates as itself rather than being
      ' wrapped by the general handler below. The bare Throw keeps the original stack trace.
      Throw
    Catch ex As Exception
      ' Any other failure, from SQL Server, the connection or the DataSet, becomes an
      ' ApplicationException whose message repeats ex.Message. Callers can still inspect a
      ' SqlException through InnerException.
      Throw New ApplicationException("clsDbLotSchedule.GetDataSet: Error retrieving data from " & _
                                     "table ""LotSchedule"": " & ex.Message, ex)
    End Try

  End Function ' GetDataSet

  ' ***********************************************************************************
  ' 
  ' Get specified records into a DataSet, sorted.
  '
  ' ***********************************************************************************
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal lngfldLotScheduleID As Int64) _
                          As clsDsLotSchedule

    ' Unlike the other keyed query, this text ends in "ORDER BY ", so the text from OrderByTerm is
    ' appended straight after it. The WHERE on fldLotScheduleID still limits the rows before they
    ' are sorted.
    Const strSqlNoOrderBy As String = "SELECT [fldLotScheduleID], " & _
                                             "[fldLotScheduleDeliveryDate], " & _
                                             "[fldLotScheduleKillDate], " & _
                                             "[fldLotScheduleBoneDate], " & _
                                             "[fldLotScheduleClosed], " & _
                                             "[fldProducerID], " & _
                                             "[fldAgentID], " & _
                                             "[fldProcessorID], " & _
                                             "[fldLotScheduleNote], " & _
                                             "[fldLotScheduleCount], " & _
                                             "[fldLotScheduleMalePrice], " & _
                                             "[fldLotScheduleFemalePrice], " & _
                                             "[fldLotScheduleBone], " & _
                                             "[fldLotScheduleOver], " & _
                                             "[fldSpecieCode], " & _
                                             "[fldGradeFedCode] " & _
                                      "FROM [LotSchedule] " & _
                                      "WHERE [fldLotScheduleID] = @fldLotScheduleID ORDER BY "

    ' The pattern admits only a comma-separated list of column names, each optionally followed
    ' by ASC or DESC. "[fldAgentID] DESC, fldProducerID" passes, while "LEN(fldLotScheduleNote)"
    ' fails on its parentheses. The check sits inside Try, so a rejected string reaches the
    ' caller as ApplicationException wrapping the ArgumentException.
    Try

      ' - Only column names and sort directions are allowed in the ORDER BY clause.
      If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)

      ' For example, "fldLotScheduleKillDate DESC" gives "... = @fldLotScheduleID ORDER BY
      ' fldLotScheduleKillDate DESC".
      Dim strSql As String = strSqlNoOrderBy & OrderByTerm(strOrderBy)

      ' - Create the select command.
      Using scmSelect As New SqlCommand(strSql, scConnection)

        ' This is the same 30-second limit, in seconds, as every other query in this part of the
        ' class.
        scmSelect.CommandTimeout = 30

        ' - Set parameters.
        scmSelect.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)

        ' - Create the data adapter and DataSet.
        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          ' A new typed DataSet is made on every call and nothing is cached, so repeated calls
          ' each go to the server.
          Dim ds As New clsDsLotSchedule

          ' - Populate dataset.
          sdaAdapter.Fill(ds, "LotSchedule")
          Return (ds)

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      ' The thread abort passes through unwrapped, as in GetDataSet.
      Throw
    Catch ex As Exception
      ' A caller that must tell a rejected sort string from a server error has to test
      ' InnerException, since an ArgumentException and a SqlException both arrive here.
      Throw New ApplicationException("clsDbLotSchedule.GetDataSet: Error retrieving data from " & _
                                     "table ""LotSchedule"": " & ex.Message, ex)
    End Try

  End Function ' GetDataSetSort

  ' ***********************************************************************************
  ' 
  ' Get a row of data using identity key.
  ' 
  ' ***********************************************************************************
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                   ByVal lngfldLotScheduleID As Int64) _
                         As clsDsLotSchedule

    ' Runs the same keyed query as GetDataSet and likewise returns a DataSet rather than a row.
    ' Callers read the matching row, if any, from its "LotSchedule" table.
    Const strSql As String = "SELECT [fldLotScheduleID], " & _
                                    "[fldLotScheduleDeliveryDate], " & _
                                    "[fldLotScheduleKillDate], " & _
                                    "[fldLotScheduleBoneDate], " & _
                                    "[fldLotScheduleClosed], " & _
                                    "[fldProducerID], " & _
                                    "[fldAgentID], " & _
                                    "[fldProcessorID], " & _
                                    "[fldLotScheduleNote], " & _
                                    "[fldLotScheduleCount], " & _
                                    "[fldLotScheduleMalePrice], " & _
                                    "[fldLotScheduleFemalePrice], " & _
                                    "[fldLotScheduleBone], " & _
                                    "[fldLotScheduleOver], " & _
                                    "[fldSpecieCode], " & _
                                    "[fldGradeFedCode] " & _
                              "FROM [LotSchedule] " & _
                             "WHERE [fldLotScheduleID] = @fldLotScheduleID"

    Try

      ' - Create the select command.
      Using scmSelect As New SqlCommand(strSql, scConnection)

        ' The parameter added below gets its type inferred by AddWithValue from the Int64 argument
        ' (BigInt). Its name must match the @fldLotScheduleID placeholder in strSql exactly.
        scmSelect.CommandTimeout = 30

        ' - Set parameters.
        scmSelect.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)

        ' - Create the data adapter and DataSet.
        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          Dim ds As New clsDsLotSchedule

          ' - Populate dataset.
          sdaAdapter.Fill(ds, "LotSchedule")
          ' The returned DataSet is the caller's to keep; only the command and the adapter are
          ' disposed on the way out.
          Return (ds)

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Both GetRecord overloads use this same message prefix, so InnerException and the stack
      ' trace are what show which overload failed.
      Throw New ApplicationException("clsDbLotSchedule.GetRecord: Error retrieving data from " & _
                                     "table ""LotSchedule"": " & ex.Message, ex)
    End Try

  End Function ' GetRecord


  ' ***********************************************************************************
  ' 
  ' Get a row of data using unique key.
  ' 
  ' ***********************************************************************************
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter) _
                         As clsDsLotSchedule

    ' Holds one "[column] = @name" condition per parameter. They are joined with AND, so a row is
    ' returned only if it satisfies every parameter.
    Dim lscWhere As New List(Of String)
    Dim spParam As SqlParameter
    Dim ds As clsDsLotSchedule
    ' Kept as a variable rather than a constant because the WHERE clause is appended to it below.
    ' With no parameters nothing is appended, and every row of LotSchedule is returned.
    Dim strSql As String = "SELECT [fldLotScheduleID], " & _
                                  "[fldLotScheduleDeliveryDate], " & _
                                  "[fldLotScheduleKillDate], " & _
                                  "[fldLotScheduleBoneDate], " & _
                                  "[fldLotScheduleClosed], " & _
                                  "[fldProducerID], " & _
                                  "[fldAgentID], " & _
                                  "[fldProcessorID], " & _
                                  "[fldLotScheduleNote], " & _
                                  "[fldLotScheduleCount], " & _
                                  "[fldLotScheduleMalePrice], " & _
                                  "[fldLotScheduleFemalePrice], " & _
                                  "[fldLotScheduleBone], " & _
                                  "[fldLotScheduleOver], " & _
                                  "[fldSpecieCode], " & _
                                  "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"

    ' The parameter-name check runs inside Try, so a bad name reaches the caller as an
    ' ApplicationException wrapping the inner ApplicationException.
    Try

      ' - Iterate through the parameters.
      For Each spParam In aspParams
        ' Each name is used twice: as the SQL placeholder and, with '@' trimmed from both ends, as
        ' the bracketed column name. "@fldProducerID" must therefore name a real column. A Nothing
        ' element fails with NullReferenceException, and an empty name fails the '@' test.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' - Add to the WHERE clause.
        lscWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

      Next spParam

      ' - Create the WHERE clause and add to the SQL.
      If lscWhere.Count > 0 Then strSql &= " WHERE " & Join(lscWhere.ToArray, " AND ")

      ' - Create the select command.
      Using scmSelect As New SqlCommand(strSql, scConnection)

        ' AddRange below attaches the caller's SqlParameter objects themselves. ADO.NET lets a
        ' parameter belong to only one collection at a time, so an object still attached to
        ' another command is rejected.
        scmSelect.CommandTimeout = 30

        ' - Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        ' - Create the data adapter and DataSet.
        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          ' Example: @fldProducerID = 12 and @fldLotScheduleClosed = False send "... FROM
          ' [LotSchedule] WHERE [fldProducerID] = @fldProducerID AND [fldLotScheduleClosed] =
          ' @fldLotScheduleClosed", with both values bound from the same objects.
          ds = New clsDsLotSchedule()

          ' - Get data.
          sdaAdapter.Fill(ds, "LotSchedule")
          ' The DataSet comes back even when no row matched, so callers should test the table's
          ' row count rather than compare with Nothing.
          Return ds

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Covers both the name check and any database error; the original exception is kept as
      ' InnerException.
      Throw New ApplicationException("clsDbLotSchedule.GetRecord: Error retrieving data from table ""LotSchedule"": " & _
                                     ex.Message, ex)
    End Try

  End Function ' GetRecord

  ' ***********************************************************************************
  ' 
  ' Get a row(s) of data using unique key.
  ' 
  ' ***********************************************************************************
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlParameter) _
                         As clsDsLotSchedule

    ' Uses the same WHERE builder as GetRecord, except that the operator is chosen per parameter
    ' from the runtime type of its Value.
    Dim lscWhere As New List(Of String)
    Dim spParam As SqlParameter
    Dim ds As clsDsLotSchedule
    Dim strSql As String = "SELECT [fldLotScheduleID], " & _
                                  "[fldLotScheduleDeliveryDate], " & _
                                  "[fldLotScheduleKillDate], " & _
                                  "[fldLotScheduleBoneDate], " & _
                                  "[fldLotScheduleClosed], " & _
                                  "[fldProducerID], " & _
                                  "[fldAgentID], " & _
                                  "[fldProcessorID], " & _
                                  "[fldLotScheduleNote], " & _
                                  "[fldLotScheduleCount], " & _
                                  "[fldLotScheduleMalePrice], " & _
                                  "[fldLotScheduleFemalePrice], " & _
                                  "[fldLotScheduleBone], " & _
                                  "[fldLotScheduleOver], " & _
                                  "[fldSpecieCode], " & _
                                  "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"

    Try

      ' - Iterate through the parameters.
      For Each spParam In aspParams
        ' The '@' check runs before the Value is examined, so a badly named parameter fails
        ' whatever its value.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' - Add to the WHERE clause.
        If TypeOf (spParam.Value) Is String Then
          ' String values are compared with LIKE, so the caller puts any wildcards in the value
          ' itself. For example, @fldLotScheduleNote = "%late%" gives "[fldLotScheduleNote] LIKE
          ' @fldLotScheduleNote" and matches notes containing "late". A value with no wildcard
          ' characters must match the whole column text.
          lscWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' Every other Value, such as a number, date or Boolean, is compared with "=". The test
          ' looks at the Value itself, not the parameter's DbType.
          lscWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If

      Next spParam

      ' - Create the WHERE clause and add to the SQL.
      If lscWhere.Count > 0 Then strSql &= " WHERE " & Join(lscWhere.ToArray, " AND ")

      ' - Create the select command.
      Using scmSelect As New SqlCommand(strSql, scConnection)

        scmSelect.CommandTimeout = 30

        ' - Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        ' - Create the data adapter and DataSet.
        Using sdaAdapter As New SqlDataAdapter(scmSelect)
          ds = New clsDsLotSchedule()

          ' - Get data.
          sdaAdapter.Fill(ds, "LotSchedule")
          ' A pattern can match many rows, and all of them are returned in the "LotSchedule"
          ' table. An empty table signals no match.
          Return ds

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Uses the same message prefix as GetRecord; the stack trace shows the LIKE variant.
      Throw New ApplicationException("clsDbLotSchedule.GetRecord: Error retrieving data from table ""LotSchedule"": " & _
                                     ex.Message, ex)
    End Try

  End Function ' GetRecordLike

#End Region ' Instance Methods

#Region " Shared Methods "


  ' ***********************************************************************************
  ' 
  ' Gets the first of any records found.
  '
  ' ***********************************************************************************
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction) _
                          As clsDrLotSchedule

    ' Stays Nothing when the query returns no rows, and that Nothing is what the caller receives.
    Dim drFound As clsDrLotSchedule = Nothing
    ' This query has no WHERE and no ORDER BY. Every row is fetched, and SQL Server guarantees no
    ' order, so which row counts as "first" can differ between calls.
    Dim strSql As String = "SELECT [fldLotScheduleID], " & _
                                  "[fldLotScheduleDeliveryDate], " & _
                                  "[fldLotScheduleKillDate], " & _
                                  "[fldLotScheduleBoneDate], " & _
                                  "[fldLotScheduleClosed], " & _
                                  "[fldProducerID], " & _
                                  "[fldAgentID], " & _
                                  "[fldProcessorID], " & _
                                  "[fldLotScheduleNote], " & _
                                  "[fldLotScheduleCount], " & _
                                  "[fldLotScheduleMalePrice], " & _
                                  "[fldLotScheduleFemalePrice], " & _
                                  "[fldLotScheduleBone], " & _
                                  "[fldLotScheduleOver], " & _
                                  "[fldSpecieCode], " & _
                                  "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"

    ' stTransaction is attached to the command, so the read sees changes made earlier in that
    ' transaction. It must belong to scConnection or SqlCommand refuses to run. Nothing is
    ' accepted only when the connection has no pending transaction.
    Try

      ' - Create the select command.
      Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

        scmSelect.CommandTimeout = 30

        ' - Populate dataset.
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect)

          ' - Create resulting table.
          Using dtTable As New clsDtLotSchedule

            ' Fill loads every returned row into the typed table, even though only the first is
            ' kept.
            sdaAdapter.Fill(dtTable)
            ' The cast relies on clsDtLotSchedule creating its rows as clsDrLotSchedule. The
            ' returned row keeps its Table reference to dtTable, which End Using then disposes.
            If dtTable.Rows.Count > 0 Then drFound = CType(dtTable.Rows(0), clsDbLotSchedule.clsDrLotSchedule)

          End Using ' dtTable

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Errors from the cast, the fill or the connection are all wrapped here the same way.
      Throw New ApplicationException("clsDbLotSchedule.GetDataRow: Error retrieving data from " & _
                                     "table ""LotSchedule"": " & ex.Message, ex)
    End Try

    ' Reached only on success. The Return sits after End Try because drFound is set deep inside
    ' the nested Using blocks.
    Return drFound

  End Function ' GetDataRow

  ' ***********************************************************************************
  ' 
  ' Gets the first of any records found, using unique key.
  '
  ' ***********************************************************************************
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                          As clsDrLotSchedule

    ' Nothing unless the filtered query returns at least one row.
    Dim drFound As clsDrLotSchedule = Nothing
    Dim lscWhere As New List(Of String)
    Dim spParam As SqlClient.SqlParameter

    ' A WHERE clause is appended from the parameters. With none, this overload behaves like the
    ' parameterless GetDataRow.
    Dim strSql As String = "SELECT [fldLotScheduleID], " & _
                                  "[fldLotScheduleDeliveryDate], " & _
                                  "[fldLotScheduleKillDate], " & _
                                  "[fldLotScheduleBoneDate], " & _
                                  "[fldLotScheduleClosed], " & _
                                  "[fldProducerID], " & _
                                  "[fldAgentID], " & _
                                  "[fldProcessorID], " & _
                                  "[fldLotScheduleNote], " & _
                                  "[fldLotScheduleCount], " & _
                                  "[fldLotScheduleMalePrice], " & _
                                  "[fldLotScheduleFemalePrice], " & _
                                  "[fldLotScheduleBone], " & _
                                  "[fldLotScheduleOver], " & _
                                  "[fldSpecieCode], " & _
                                  "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"

    ' Both the name check and any SQL error end up wrapped as ApplicationException by the Catch
    ' below.
    Try

      ' - Iterate through the parameters.
      For Each spParam In aspParams

        ' - Check parameter format.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' - Add to the WHERE clause.
        lscWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

      Next

      ' - Create the WHERE clause and add to the SQL.
      If lscWhere.Count > 0 Then strSql &= " WHERE " & Join(lscWhere.ToArray(), " AND ")

      ' - Create the select command.
      Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

        ' The parameters are added after the command text is final. Their names equal the
        ' placeholders in the WHERE text because both come from the same objects.
        scmSelect.CommandTimeout = 30

        ' - Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        ' - Populate dataset.
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect)

          ' - Create resulting table.
          Using dtTable As New clsDtLotSchedule

            sdaAdapter.Fill(dtTable)
            ' When several rows match, only the first is returned, and without ORDER BY which row
            ' that is depends on the server.
            If dtTable.Rows.Count > 0 Then drFound = CType(dtTable.Rows(0), clsDbLotSchedule.clsDrLotSchedule)

          End Using ' dtTable

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotSchedule.GetDataRow: Error retrieving data from " & _
                                     "table ""LotSchedule"": " & ex.Message, ex)
    End Try

    ' Returns Nothing when nothing matched; a failure throws instead.
    Return drFound

  End Function ' GetDataRow

  ' ***********************************************************************************
  ' 
  ' Gets the first of any records found, using unique key.
  '
  ' ***********************************************************************************
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                          As clsDrLotSchedule

    ' Returns the first row of the same LIKE-or-equals query that GetRecordLike runs, but inside
    ' stTransaction.
    Dim drFound As clsDrLotSchedule = Nothing
    Dim lscWhere As New List(Of String)
    Dim spParam As SqlClient.SqlParameter
    Dim strSql As String = "SELECT [fldLotScheduleID], " & _
                                  "[fldLotScheduleDeliveryDate], " & _
                                  "[fldLotScheduleKillDate], " & _
                                  "[fldLotScheduleBoneDate], " & _
                                  "[fldLotScheduleClosed], " & _
                                  "[fldProducerID], " & _
                                  "[fldAgentID], " & _
                                  "[fldProcessorID], " & _
                                  "[fldLotScheduleNote], " & _
                                  "[fldLotScheduleCount], " & _
                                  "[fldLotScheduleMalePrice], " & _
                                  "[fldLotScheduleFemalePrice], " & _
                                  "[fldLotScheduleBone], " & _
                                  "[fldLotScheduleOver], " & _
                                  "[fldSpecieCode], " & _
                                  "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"

    Try

      ' - Iterate through the parameters.
      For Each spParam In aspParams

        ' - Check parameter format.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' - Add to the WHERE clause.
        If TypeOf (spParam.Value) Is String Then
          ' Example: @fldSpecieCode = "B%" selects rows whose species code starts with B, and only
          ' the first of them comes back.
          lscWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' Non-string values such as an Int64 ID still use exact equality. A single call can
          ' therefore combine a pattern on one column with an exact key on another.
          lscWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If

      Next

      ' - Create the WHERE clause and add to the SQL.
      If lscWhere.Count > 0 Then strSql &= " WHERE " & Join(lscWhere.ToArray(), " AND ")

      ' - Create the select command.
      Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

        scmSelect.CommandTimeout = 30

        ' - Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        ' - Populate dataset.
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect)

          ' - Create resulting table.
          Using dtTable As New clsDtLotSchedule

            sdaAdapter.Fill(dtTable)
            ' Rows(0) is the only row handed back; the other matching rows go with dtTable.
            If dtTable.Rows.Count > 0 Then drFound = CType(dtTable.Rows(0), clsDbLotSchedule.clsDrLotSchedule)

          End Using ' dtTable

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Uses the same message prefix as GetDataRow, so the stack trace shows this LIKE variant.
      Throw New ApplicationException("clsDbLotSchedule.GetDataRow: Error retrieving data from " & _
                                     "table ""LotSchedule"": " & ex.Message, ex)
    End Try

    Return drFound

  End Function ' GetDataRowLike

  ' ***********************************************************************************
  ' 
  ' Gets the first of any records found, using identity key.
  '
  ' ***********************************************************************************
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                    ByVal lngfldLotScheduleID As Int64) _
                          As clsDrLotSchedule

    Dim drFound As clsDrLotSchedule = Nothing
    ' Keyed on fldLotScheduleID like GetDataSet, but this query runs inside stTransaction and
    ' returns the row itself rather than a DataSet.
    Dim strSql As String = "SELECT [fldLotScheduleID], " & _
                                  "[fldLotScheduleDeliveryDate], " & _
                                  "[fldLotScheduleKillDate], " & _
                                  "[fldLotScheduleBoneDate], " & _
                                  "[fldLotScheduleClosed], " & _
                                  "[fldProducerID], " & _
                                  "[fldAgentID], " & _
                                  "[fldProcessorID], " & _
                                  "[fldLotScheduleNote], " & _
                                  "[fldLotScheduleCount], " & _
                                  "[fldLotScheduleMalePrice], " & _
                                  "[fldLotScheduleFemalePrice], " & _
                                  "[fldLotScheduleBone], " & _
                                  "[fldLotScheduleOver], " & _
                                  "[fldSpecieCode], " & _
                                  "[fldGradeFedCode] " & _
                            "FROM [LotSchedule] " & _
                            "WHERE [fldLotScheduleID] = @fldLotScheduleID"

    Try

      ' - Create the select command.
      Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

        ' Same 30-second limit. The Int64 key added below is typed BigInt by AddWithValue, and its
        ' name must stay equal to the placeholder in strSql.
        scmSelect.CommandTimeout = 30

        ' - Set parameters.
        scmSelect.Parameters.AddWithValue("@fldLotScheduleID", lngfldLotScheduleID)

        ' - Populate dataset.
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect)

          ' - Create resulting table.
          Using dtTable As New clsDtLotSchedule

            sdaAdapter.Fill(dtTable)
            ' An unknown ID leaves the table empty, so the method returns Nothing rather than
            ' raising an error.
            If dtTable.Rows.Count > 0 Then drFound = CType(dtTable.Rows(0), clsDbLotSchedule.clsDrLotSchedule)

          End Using ' dtTable

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotSchedule.GetDataRow: Error retrieving data from " & _
                                     "table ""LotSchedule"": " & ex.Message, ex)
    End Try

    ' The caller must test for Nothing before using any column of the row.
    Return drFound

  End Function ' GetDataRow

  ' ***********************************************************************************
  ' 
  ' Gets the all the data.
  ' 
  ' ***********************************************************************************
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction) _
                          As clsDtLotSchedule

    ' An unfiltered, unsorted read of the whole LotSchedule table.
    Dim strSql As String = "SELECT [fldLotScheduleID], " & _
                                  "[fldLotScheduleDeliveryDate], " & _
                                  "[fldLotScheduleKillDate], " & _
                                  "[fldLotScheduleBoneDate], " & _
                                  "[fldLotScheduleClosed], " & _
                                  "[fldProducerID], " & _
                                  "[fldAgentID], " & _
                                  "[fldProcessorID], " & _
                                  "[fldLotScheduleNote], " & _
                                  "[fldLotScheduleCount], " & _
                                  "[fldLotScheduleMalePrice], " & _
                                  "[fldLotScheduleFemalePrice], " & _
                                  "[fldLotScheduleBone], " & _
                                  "[fldLotScheduleOver], " & _
                                  "[fldSpecieCode], " & _
                                  "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"

    Try

      ' - Create the select command.
      Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

        scmSelect.CommandTimeout = 30

        ' - Populate dataset.
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect)

          ' - Create resulting table.
          Dim dtFound As New clsDtLotSchedule

          ' Fill adds every returned row to the new typed table. Zero rows gives an empty table,
          ' not Nothing.
          sdaAdapter.Fill(dtFound)
          ' The table is returned undisposed and becomes the caller's to keep.
          Return dtFound

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Errors are wrapped as in the other methods, with the original kept as InnerException.
      Throw New ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving data from " & _
                                     "table ""LotSchedule"": " & ex.Message, ex)
    End Try

  End Function ' GetDataTable

  ' ***********************************************************************************
  ' 
  ' Gets the all the data, sorted.
  '
  ' ***********************************************************************************
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlClient.SqlTransaction) _
                          As clsDtLotSchedule

    ' Ends in "ORDER BY " with no WHERE, so the whole table is read and sorted by the term
    ' appended below.
    Const strSqlNoOrderBy As String = "SELECT [fldLotScheduleID], " & _
                                             "[fldLotScheduleDeliveryDate], " & _
                                             "[fldLotScheduleKillDate], " & _
                                             "[fldLotScheduleBoneDate], " & _
                                             "[fldLotScheduleClosed], " & _
                                             "[fldProducerID], " & _
                                             "[fldAgentID], " & _
                                             "[fldProcessorID], " & _
                                             "[fldLotScheduleNote], " & _
                                             "[fldLotScheduleCount], " & _
                                             "[fldLotScheduleMalePrice], " & _
                                             "[fldLotScheduleFemalePrice], " & _
                                             "[fldLotScheduleBone], " & _
                                             "[fldLotScheduleOver], " & _
                                             "[fldSpecieCode], " & _
                                             "[fldGradeFedCode] " & _
                                      "FROM [LotSchedule] " & _
                                      "ORDER BY "

    ' The sort check works as in GetDataSetSort, so a rejected string surfaces through the Catch
    ' below.
    Try

      ' - Only column names and sort directions are allowed in the ORDER BY clause.
      If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)

      ' Column names cannot be sent as SqlParameters, so the sort term is joined into the command
      ' text. That is why it must pass the pattern test on the line before.
      Dim strSql As String = strSqlNoOrderBy & OrderByTerm(strOrderBy)

      ' - Create the select command.
      Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

        scmSelect.CommandTimeout = 30

        ' - Populate dataset.
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect)

          ' - Create resulting table.
          Dim dtFound As New clsDtLotSchedule

          sdaAdapter.Fill(dtFound)
          ' DataTable keeps rows in the order Fill adds them, so the returned table holds the
          ' server's sort order.
          Return (dtFound)

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The message prefix reads GetDataTable; the stack trace shows the sorted overload.
      Throw New ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving data from " & _
                                     "table ""LotSchedule"": " & ex.Message, ex)
    End Try

  End Function ' GetDataTableSort

  ' ***********************************************************************************
  ' 
  ' Find all the records that match the provided criteria.
  ' 
  ' ***********************************************************************************
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                          As clsDtLotSchedule

    ' The conditions built here are ANDed. Passing no parameters gives the same rows as the
    ' unfiltered GetDataTable.
    Dim lscWhere As New List(Of String)
    Dim spParam As SqlClient.SqlParameter
    Dim dtFound As clsDtLotSchedule
    Dim strSql As String = "SELECT [fldLotScheduleID], " & _
                                  "[fldLotScheduleDeliveryDate], " & _
                                  "[fldLotScheduleKillDate], " & _
                                  "[fldLotScheduleBoneDate], " & _
                                  "[fldLotScheduleClosed], " & _
                                  "[fldProducerID], " & _
                                  "[fldAgentID], " & _
                                  "[fldProcessorID], " & _
                                  "[fldLotScheduleNote], " & _
                                  "[fldLotScheduleCount], " & _
                                  "[fldLotScheduleMalePrice], " & _
                                  "[fldLotScheduleFemalePrice], " & _
                                  "[fldLotScheduleBone], " & _
                                  "[fldLotScheduleOver], " & _
                                  "[fldSpecieCode], " & _
                                  "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"

    Try

      ' - Iterate through the parameters.
      For Each spParam In aspParams
        ' The same '@' rule applies: the name minus '@' becomes the bracketed column. For example,
        ' "@fldAgentID" gives "[fldAgentID] = @fldAgentID".
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' - Add to the WHERE clause.
        lscWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

      Next

      ' - Create the WHERE clause and add to the SQL.
      If lscWhere.Count > 0 Then strSql &= " WHERE " & Join(lscWhere.ToArray, " AND ")

      ' - Create the select command.
      Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

        ' The command runs inside stTransaction, so rows written earlier in that transaction are
        ' visible to it.
        scmSelect.CommandTimeout = 30

        ' - Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        ' - Create the data adapter and DataTable.
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect)
          dtFound = New clsDtLotSchedule()

          ' - Get data.
          sdaAdapter.Fill(dtFound)
          ' Every matching row is returned, in no guaranteed order.
          Return dtFound

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The parameter-name and database failures are both wrapped with the original as
      ' InnerException.
      Throw New ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving data from table ""LotSchedule"": " & _
                                     ex.Message, ex)
    End Try

  End Function ' GetDataTable

  ' ***********************************************************************************
  ' 
  ' Find all the records that match the provided criteria, sorted.
  ' 
  ' ***********************************************************************************
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                          As clsDtLotSchedule

    Dim lscWhere As New List(Of String)
    Dim spParam As SqlClient.SqlParameter
    Dim dtFound As clsDtLotSchedule
    Dim strSql As String = "SELECT [fldLotScheduleID], " & _
                                  "[fldLotScheduleDeliveryDate], " & _
                                  "[fldLotScheduleKillDate], " & _
                                  "[fldLotScheduleBoneDate], " & _
                                  "[fldLotScheduleClosed], " & _
                                  "[fldProducerID], " & _
                                  "[fldAgentID], " & _
                                  "[fldProcessorID], " & _
                                  "[fldLotScheduleNote], " & _
                                  "[fldLotScheduleCount], " & _
                                  "[fldLotScheduleMalePrice], " & _
                                  "[fldLotScheduleFemalePrice], " & _
                                  "[fldLotScheduleBone], " & _
                                  "[fldLotScheduleOver], " & _
                                  "[fldSpecieCode], " & _
                                  "[fldGradeFedCode] " & _
                            "FROM [LotSchedule]"

    ' The WHERE clause is built before ORDER BY is appended, because SQL requires that order. Here
    ' too, Nothing or an empty sort string leaves the rows unsorted.
    Try

      ' - Iterate through the parameters.
      For Each spParam In aspParams
        ' Parameter names are checked before the sort string. When both are bad, the error
        ' reported is the parameter one.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' - Add to the WHERE clause.
        lscWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

      Next

      ' - Create the WHERE clause and add to the SQL.
      If lscWhere.Count > 0 Then strSql &= " WHERE " & Join(lscWhere.ToArray, " AND ")

      ' - Only column names and sort directions are allowed in the ORDER BY clause.
      If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)

      ' - ... and add the ORDER BY clause.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' - Create the select command.
      Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

        ' Example: @fldProcessorID = 3 with sort "fldLotScheduleKillDate" yields "... WHERE
        ' [fldProcessorID] = @fldProcessorID ORDER BY " followed by OrderByTerm's text.
        scmSelect.CommandTimeout = 30

        ' - Add parameters.
        scmSelect.Parameters.AddRange(aspParams)

        ' - Create the data adapter and DataTable.
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect)
          dtFound = New clsDtLotSchedule()

          ' - Get data.
          sdaAdapter.Fill(dtFound)
          ' The rows stay in the server's sort order inside the returned table.
          Return dtFound

        End Using ' sdaAdapter

      End Using ' scmSelect

    Catch eTE As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' A rejected sort string and a SQL error both arrive here, and InnerException tells them
      ' apart.
      Throw New ApplicationException("clsDbLotSchedule.GetDataTable: Error retrieving data from table ""LotSchedule"": " & _
                                     ex.Message, ex)
    End Try

  End Function ' GetDataTableSort

#End Region ' Shared Methods

End Class ' clsDbLotSchedule
