' Reads and deletes rows of the Kill table through ADO.NET. The Fill family builds one fixed
' SELECT of the Kill columns and may append a WHERE built from the names of caller-supplied
' SqlParameters, using equality, or LIKE for string values in the Like variants. It may also
' append an ORDER BY that is first checked against a column-list pattern, then loads the result
' into the DataSet table named "Kill". The Delete family builds the same kind of WHERE for a
' DELETE and runs it on a connection it opens itself, on the caller's open connection, or on that
' connection inside the caller's transaction. Every method wraps failures in an
' ApplicationException that keeps the original as InnerException, except thread aborts, which pass
' through unchanged.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbKill

#Region "Fill..."

  ''' <summary>
  ''' Loads every Kill row, sorted by strOrderBy, into dsDataSet's "Kill" table. strOrderBy is
  ''' concatenated into the SQL text, so it is used only after passing the pattern check below.
  ''' scConnection and stTransaction are handed to the command so the query joins whatever
  ''' transaction the caller has running on that connection.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                  ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

    Try

      ' Accepts one or more comma-separated column references, each optionally bracketed and
      ' dot-qualified and each optionally followed by ASC or DESC in any case. For example
      ' "[fldKillDate] DESC, k.fldKillNumber" passes, while "fldKillDate; x" fails at the
      ' semicolon. Nothing and the empty string both become "" and fail, because at least one word
      ' character is required.
      If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
        ' Thrown inside the Try, so the general Catch rewraps it: callers see "clsDbKill.Fill:
        ' Error retrieving data ... Invalid sort order: ..." with this exception as
        ' InnerException.
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If

      ' The same column list is repeated verbatim in each fill method, so a column only appears in
      ' a method's results once it is added to that method's copy.
      Dim strSelect As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], " & _
        "[fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], " & _
        "[fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], " & _
        "[fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], " & _
        "[fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], " & _
        "[fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], " & _
        "[fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], " & _
        "[fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], " & _
        "[fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], " & _
        "[fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], " & _
        "[fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], " & _
        "[fldKillStampAA], [fldKillGroupCode] " & _
        "FROM [Kill] " & _
        "ORDER BY " & strOrderBy

      ' Passing the transaction matters when scConnection has a pending local transaction, because
      ' SqlClient refuses to run a command on such a connection unless the command carries that
      ' transaction.
      Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        ' The timeout is in seconds; a query exceeding it raises a SqlException, which the outer
        ' Catch wraps.
        scCommand.CommandTimeout = 30
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' The adapter opens scConnection if it is closed and closes it again afterwards, and
          ' leaves an already open connection open. Rows go into the table "Kill", which is
          ' created on first use. Repeated calls append to that table rather than replace it,
          ' unless the table has a primary key, in which case matching rows are refreshed.
          sdaAdapter.Fill(dsDataSet, "Kill")
        End Using
      End Using

    Catch X As System.Threading.ThreadAbortException

      ' Rethrown unchanged so that an aborting thread is not turned into an ApplicationException
      ' by the general handler below.
      Throw

    Catch X As Exception

      ' Every other failure, including the validation exceptions thrown above, is wrapped once
      ' with the table name. X is kept as InnerException so the SqlException details stay
      ' available.
      Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & X.Message, X)

    End Try
  End Sub  'FillSort

  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                         ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      ' Same column list as in FillSort, but without ORDER BY, so the WHERE can be appended
      ' directly after FROM [Kill].
      Dim strSelect As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], " & _
        "[fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], " & _
        "[fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], " & _
        "[fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], " & _
        "[fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], " & _
        "[fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], " & _
        "[fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], " & _
        "[fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], " & _
        "[fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], " & _
        "[fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], " & _
        "[fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], " & _
        "[fldKillStampAA], [fldKillGroupCode] " & _
        "FROM [Kill]"

      For Each aspParam In aspParams
        ' A name without "@" would give text that is not a parameter placeholder, so it is
        ' rejected before any SQL runs. A Nothing entry in the array throws here, and the Catch
        ' wraps that exception.
        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        ' Trim removes "@" from both ends, so "@fldKillSex" gives "[fldKillSex] = @fldKillSex".
        ' The column name comes from the caller's parameter name and goes into the SQL text, while
        ' the value travels only as a parameter.
        lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next aspParam
      ' Joining with " AND " means every condition must hold. For @fldLotID and @fldKillSex the
      ' text becomes " WHERE [fldLotID] = @fldLotID AND [fldKillSex] = @fldKillSex".
      If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")


      Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        scCommand.CommandTimeout = 30
        ' The parameters are added unchanged after the text is built, so each placeholder in the
        ' WHERE has a matching entry in the collection. A SqlParameter can belong to only one
        ' command's collection at a time, so callers should pass fresh parameter objects on each
        ' call.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          sdaAdapter.Fill(dsDataSet, "Kill")
        End Using
      End Using

    Catch X As System.Threading.ThreadAbortException

      Throw

    Catch X As Exception

      Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & X.Message, X)

    End Try
  End Sub  'Fill

  ''' <summary>
  ''' Combines the equality filter of Fill with the validated ORDER BY of the first FillSort. The
  ''' WHERE text is appended before ORDER BY because SQL requires that order.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                             ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      Dim strSelect As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], " & _
        "[fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], " & _
        "[fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], " & _
        "[fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], " & _
        "[fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], " & _
        "[fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], " & _
        "[fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], " & _
        "[fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], " & _
        "[fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], " & _
        "[fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], " & _
        "[fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], " & _
        "[fldKillStampAA], [fldKillGroupCode] " & _
        "FROM [Kill]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next aspParam
      If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      ' This check runs after the WHERE text is built, so a badly named parameter is reported
      ' before a bad sort order.
      If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      ' For example, @fldLotID = 5 with "fldKillDate DESC" yields "... FROM [Kill] WHERE
      ' [fldLotID] = @fldLotID ORDER BY fldKillDate DESC".
      strSelect &= " ORDER BY " & strOrderBy

      Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          sdaAdapter.Fill(dsDataSet, "Kill")
        End Using
      End Using

    Catch X As System.Threading.ThreadAbortException

      Throw

    Catch X As Exception

      Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & X.Message, X)

    End Try
  End Sub  'FillSort

  ''' <summary>
  ''' Works like Fill, except that a parameter whose Value is a String is compared with LIKE. The
  ''' caller therefore supplies any wildcards in the value itself, such as "%bruise%" for
  ''' fldKillNote. Values of any other type, such as an Integer lot ID, still use "=".
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                             ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      Dim strSelect As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], " & _
        "[fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], " & _
        "[fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], " & _
        "[fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], " & _
        "[fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], " & _
        "[fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], " & _
        "[fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], " & _
        "[fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], " & _
        "[fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], " & _
        "[fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], " & _
        "[fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], " & _
        "[fldKillStampAA], [fldKillGroupCode] " & _
        "FROM [Kill]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        ' The choice depends on the runtime type of Value, not on the parameter's SqlDbType. A
        ' DBNull, SqlString or Nothing value falls to the "=" branch.
        If TypeOf aspParam.Value Is String Then
          ' A value without % or _ wildcards only finds entries that match it as a whole, so "A1"
          ' does not find "A12".
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next aspParam
      If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")


      Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        scCommand.CommandTimeout = 30
        ' Parameters are sent with their values untouched; the LIKE or "=" decision above affects
        ' only the SQL text.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          sdaAdapter.Fill(dsDataSet, "Kill")
        End Using
      End Using

    Catch X As System.Threading.ThreadAbortException

      Throw

    Catch X As Exception

      Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & X.Message, X)

    End Try
  End Sub  'FillLike

  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                                 ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                                 ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      Dim strSelect As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], " & _
        "[fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], " & _
        "[fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], " & _
        "[fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], " & _
        "[fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], " & _
        "[fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], " & _
        "[fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], " & _
        "[fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], " & _
        "[fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], " & _
        "[fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], " & _
        "[fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], " & _
        "[fldKillStampAA], [fldKillGroupCode] " & _
        "FROM [Kill]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        If TypeOf aspParam.Value Is String Then
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next aspParam
      If lstWhere.Count > 0 Then strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      strSelect &= " ORDER BY " & strOrderBy

      Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          sdaAdapter.Fill(dsDataSet, "Kill")
        End Using
      End Using

    Catch X As System.Threading.ThreadAbortException

      Throw

    Catch X As Exception

      Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & X.Message, X)

    End Try
  End Sub  'FillLikeSort

  ''' <summary>
  ''' Loads the Kill row or rows whose fldKillNumber equals the given number. The filter is fixed in
  ''' the SQL text, so no name checks are needed. A number that is not present adds nothing to the
  ''' table and raises no error.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                         ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                         ByVal lngfldKillNumber As Long)

    Try

      Dim strSelect As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], " & _
      "[fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], " & _
      "[fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], " & _
      "[fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], " & _
      "[fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], " & _
      "[fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], " & _
      "[fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], " & _
      "[fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], " & _
      "[fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], " & _
      "[fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], " & _
      "[fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], " & _
      "[fldKillStampAA], [fldKillGroupCode] " & _
        "FROM [Kill] " & _
        "WHERE [fldKillNumber] = @fldKillNumber"

      Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        scCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the Long argument, which gives a bigint parameter.
        scCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          sdaAdapter.Fill(dsDataSet, "Kill")
        End Using
      End Using

    Catch X As System.Threading.ThreadAbortException

      Throw

    Catch X As Exception

      Throw New ApplicationException("clsDbKill.Fill: Error retrieving data from table ""Kill"": " & X.Message, X)

    End Try
  End Sub  'Fill

#End Region

#Region "Delete..."

  ''' <summary>
  ''' Deletes by kill number on a connection of its own, built from
  ''' modGlobals.Connection.PcsConnectionString. The delete therefore commits on its own and is not
  ''' part of any transaction the caller holds. A number that is not present affects zero rows and
  ''' is not an error.
  ''' </summary>
  Friend Shared Sub Delete(ByVal lngfldKillNumber As Long)

    Try

      Dim strDelete As String = "DELETE FROM [Kill] " & _
      "WHERE [fldKillNumber] = @fldKillNumber"

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

        ' The connection is opened explicitly because ExecuteNonQuery, unlike the data adapter,
        ' requires an open connection.
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strDelete, scConnection)

          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
          scCommand.ExecuteNonQuery()
        End Using
        ' If ExecuteNonQuery throws, this line is skipped, but the Using block still disposes the
        ' connection and so closes it.
        scConnection.Close()
      End Using

    Catch X As System.Threading.ThreadAbortException

      Throw

    Catch X As Exception

      Throw New ApplicationException("clsDbKill.Delete: Error deleting data from table ""Kill"": " & X.Message, X)

    End Try
  End Sub  'Delete

  ''' <summary>
  ''' Deletes rows that match every parameter, on a connection of its own. With no parameters no
  ''' WHERE is added and every row of Kill is deleted.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      Dim strDelete As String = "DELETE FROM [Kill]"

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

        scConnection.Open()
        ' The name check runs after the connection is opened. A rejected name throws out of the
        ' Using, which disposes the connection before the Catch wraps the error.
        For Each aspParam In aspParams
          If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        Next aspParam
        If lstWhere.Count > 0 Then strDelete &= " WHERE " & Join(lstWhere.ToArray, " AND ")

        Using scCommand As New SqlClient.SqlCommand(strDelete, scConnection)

          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          scCommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using

    Catch X As System.Threading.ThreadAbortException

      Throw

    Catch X As Exception

      ' Uses the same wrapping as the fill methods, but with a Delete prefix, so callers can tell
      ' reads and deletes apart.
      Throw New ApplicationException("clsDbKill.Delete: Error deleting data from table ""Kill"": " & X.Message, X)

    End Try
  End Sub  'Delete

  ''' <summary>
  ''' Runs on a connection the caller has already opened and keeps open; this method neither opens
  ''' nor closes it. No transaction is given, so it cannot run while scConnection has a pending
  ''' local transaction; use the overload that takes stTransaction in that case.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldKillNumber As Long)

    Try

      Dim strDelete As String = "DELETE FROM [Kill] " & _
      "WHERE [fldKillNumber] = @fldKillNumber"

      Using scCommand As New SqlClient.SqlCommand(strDelete, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
        scCommand.ExecuteNonQuery()
      End Using

    Catch X As System.Threading.ThreadAbortException

      Throw

    Catch X As Exception

      Throw New ApplicationException("clsDbKill.Delete: Error deleting data from table ""Kill"": " & X.Message, X)

    End Try
  End Sub  'Delete

  ''' <summary>
  ''' Caller-owned-connection form of the parameter-filtered delete. The same "@" name rule applies,
  ''' and an empty parameter list leaves the DELETE without a WHERE.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      Dim strDelete As String = "DELETE FROM [Kill]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next aspParam
      If lstWhere.Count > 0 Then strDelete &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      Using scCommand As New SqlClient.SqlCommand(strDelete, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using

    Catch X As System.Threading.ThreadAbortException

      Throw

    Catch X As Exception

      Throw New ApplicationException("clsDbKill.Delete: Error deleting data from table ""Kill"": " & X.Message, X)

    End Try
  End Sub  'Delete

  ''' <summary>
  ''' Deletes one kill number inside the caller's transaction, so the row is gone for good only when
  ''' the caller commits, and a rollback restores it. scConnection must be the open connection that
  ''' stTransaction belongs to.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldKillNumber As Long)

    Try

      Dim strDelete As String = "DELETE FROM [Kill] " & _
      "WHERE [fldKillNumber] = @fldKillNumber"

      Using scCommand As New SqlClient.SqlCommand(strDelete, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
        scCommand.ExecuteNonQuery()
      End Using

    Catch X As System.Threading.ThreadAbortException

      Throw

    Catch X As Exception

      Throw New ApplicationException("clsDbKill.Delete: Error deleting data from table ""Kill"": " & X.Message, X)

    End Try
  End Sub  'Delete

  ''' <summary>
  ''' Transaction-bound form of the parameter-filtered delete. The caller's commit or rollback
  ''' decides the outcome, and the caller keeps ownership of both the connection and the
  ''' transaction.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      Dim strDelete As String = "DELETE FROM [Kill]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next aspParam
      If lstWhere.Count > 0 Then strDelete &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      Using scCommand As New SqlClient.SqlCommand(strDelete, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        ' The affected-row count returned by ExecuteNonQuery is discarded, so this method does not
        ' tell callers whether any row matched.
        scCommand.ExecuteNonQuery()
      End Using

    Catch X As System.Threading.ThreadAbortException

      Throw

    Catch X As Exception

      Throw New ApplicationException("clsDbKill.Delete: Error deleting data from table ""Kill"": " & X.Message, X)

    End Try
  End Sub  'Delete

#End Region

End Class  'clsDbKill
